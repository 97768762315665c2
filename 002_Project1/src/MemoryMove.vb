' Gathers drawing elements read from a file in a shared buffer record, Databuff1. From there each
' element is either stored in a block definition's element list or committed to the drawing memory
' of the current view. ELEMove appends the buffer to the block being defined. ShapeMove and
' ShapeMoveInsert replay a defined block's elements, scaled and offset through Change_ins, and
' hand each one to ak. ak converts units, assigns the group, stores the record and resets the
' buffer through bufshokika. ShapeInsertBlock and ELEMoveInsert copy the elements of named
' composite figures into an insert shape's list, with Counter as the running write index.
Option Strict Off
Option Explicit On
Friend Class MemoryMove
	
	''' <summary>
	''' Index of the next free slot in the current block's Elebuff. ELEMove writes there and then
	''' grows the array, so that slot always exists.
	''' </summary>
	Public Buffcount As Integer
	''' <summary>
	''' Write position shared across ELEMoveInsert calls. ShapeInsertBlock resets it to 0 so the
	''' elements of several composite figures land one after another.
	''' </summary>
	Public Counter As Integer
	''' <summary>
	''' Set by ak when the first record of a view is stored; nothing in this class clears it.
	''' </summary>
	Public First_Ele As Boolean
	
	''' <summary>
	''' Resets angle, shape ID and group ID after each record is stored. For types 5 and 6 with
	''' Inchi_Read set, points and Reserve are divided by 25.4, so an X1 of 254 becomes 10. Other
	''' fields keep their values until the next record overwrites them.
	''' </summary>
	Private Sub bufshokika()
		
		Databuff1.angle = 0
		Databuff1.UishapeID = 0
		Databuff1.uiGroupID = 0
		If Databuff1.uiType = 5 Or Databuff1.uiType = 6 Then
			If jele3(Eizumenid).Inchi_Read Then
				Databuff1.X1 = Databuff1.X1 / 25.4
				Databuff1.Y1 = Databuff1.Y1 / 25.4
				Databuff1.X2 = Databuff1.X2 / 25.4
				Databuff1.Y2 = Databuff1.Y2 / 25.4
				Databuff1.Reserve(0) = Databuff1.Reserve(0) / 25.4
				Databuff1.Reserve(1) = Databuff1.Reserve(1) / 25.4
			End If
		End If
		
	End Sub
	
	Public Sub ELEMove()
		
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).uiType = Databuff1.uiType
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).X1 = Databuff1.X1
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Y1 = Databuff1.Y1
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).X2 = Databuff1.X2
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Y2 = Databuff1.Y2
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Reserve(0) = Databuff1.Reserve(0)
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Reserve(1) = Databuff1.Reserve(1)
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).angle = Databuff1.angle
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).TextIndex = Databuff1.TextIndex
		Elename(DxfB.BlockShapeID).Elebuff(Buffcount).TextValue = Databuff1.TextValue
		' A nonzero LayerFlag replaces the record's own flag.
		If LayerFlag Then
			Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Uiflag = LayerFlag
		Else
			Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Uiflag = Databuff1.Uiflag
		End If
		Buffcount = Buffcount + 1
		' Grows the array up to index Buffcount so the next call and ShapeTOShape can use that
		' slot. A new slot gets its Reserve array when missing, because later writes index into
		' it.
		ReDim Preserve Elename(DxfB.BlockShapeID).Elebuff(Buffcount)
		If IsNothing(Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Reserve) Then Elename(DxfB.BlockShapeID).Elebuff(Buffcount).Initialize()
		bufshokika()
	End Sub
	
	Public Sub ShapeMove()
		Dim shokiba As Short
		Dim InsertshapeID As Short = DxfB.InsertshapeID
		Dim AG As Byte

		' Every element of one insert gets group Gid + 1, so the whole insert shares one group. ak
		' stores the element and resets the buffer on each pass.
		For shokiba = 0 To Elename(InsertshapeID).EleCount - 1
            Databuff1.uiType = Elename(InsertshapeID).Elebuff(shokiba).uiType
            Change_ins(shokiba, InsertshapeID)
            Databuff1.angle = Elename(InsertshapeID).Elebuff(shokiba).angle

            ' For type 3 the angle field is scaled by the X zoom along with the coordinates.
            If Databuff1.uiType = 3 Then
                Databuff1.angle = Databuff1.angle * DxfB.DxfSec.InsertZoomX
            End If

            Databuff1.TextIndex = Elename(InsertshapeID).Elebuff(shokiba).TextIndex
            Databuff1.TextValue = Elename(InsertshapeID).Elebuff(shokiba).TextValue
            Databuff1.Uiflag = Elename(InsertshapeID).Elebuff(shokiba).Uiflag

            ' A flag of 10 is replaced by the insert's UIFlag.
            If Databuff1.Uiflag = 10 Then
                Databuff1.Uiflag = DxfB.DxfSec.InsertUIFlag
            End If

            Databuff1.uiGroupID = Etmemory(Eizumenid).Gid + 1
            ak()
        Next shokiba
		' The group counter advances only when the block had elements and automatic grouping is 0
		' (AutoGroup2 in HPGL mode, AutoGroup otherwise).
		If Elename(InsertshapeID).EleCount Then
			If HPGLJIKKOU Then
				AG = jele3(Eizumenid).AutoGroup2
			Else
				AG = jele3(Eizumenid).AutoGroup
			End If
			If AG = 0 Then
				Etmemory(Eizumenid).Gid = Etmemory(Eizumenid).Gid + 1
			End If
		End If
		
	End Sub

    ''' <summary>
    ''' Same steps as ShapeMove, but reads the block given by the argument instead of
    ''' DxfB.InsertshapeID.
    ''' </summary>
    Public Sub ShapeMoveInsert(ByRef InsertshapeID As Short)
        Dim shokiba As Short
        Dim AG As Byte
        For shokiba = 0 To Elename(InsertshapeID).EleCount - 1
            Databuff1.uiType = Elename(InsertshapeID).Elebuff(shokiba).uiType
            Change_ins(shokiba, InsertshapeID)
            Databuff1.angle = Elename(InsertshapeID).Elebuff(shokiba).angle

            If Databuff1.uiType = 3 Then
                Databuff1.angle = Databuff1.angle * DxfB.DxfSec.InsertZoomX
            End If

            Databuff1.TextIndex = Elename(InsertshapeID).Elebuff(shokiba).TextIndex
            Databuff1.TextValue = Elename(InsertshapeID).Elebuff(shokiba).TextValue
            Databuff1.Uiflag = Elename(InsertshapeID).Elebuff(shokiba).Uiflag

            If Databuff1.Uiflag = 10 Then
                Databuff1.Uiflag = DxfB.DxfSec.InsertUIFlag
            End If

            Databuff1.uiGroupID = Etmemory(Eizumenid).Gid + 1
            ak()
        Next shokiba
        If Elename(InsertshapeID).EleCount Then
            If HPGLJIKKOU Then
                AG = jele3(Eizumenid).AutoGroup2
            Else
                AG = jele3(Eizumenid).AutoGroup
            End If
            If AG = 0 Then
                Etmemory(Eizumenid).Gid = Etmemory(Eizumenid).Gid + 1
            End If
        End If
    End Sub

	''' <summary>
	''' For each composite figure, searches shape IDs from BlockShapeID down to 1 and copies only
	''' the first name match, which is the highest ID. Returns the result of the last copy, or False
	''' if no figure matched.
	''' </summary>
	Public Function ShapeInsertBlock(ByRef InsertshapeID As Short) As Boolean
		Dim temptemp As Boolean
		Dim shokiba, ShapeID As Short
		
		temptemp = False
		Counter = 0
        For shokiba = 0 To Elename(InsertshapeID).CompFigureCount - 1
            For ShapeID = DxfB.BlockShapeID To 1 Step -1
                If Elename(ShapeID).Fukugouname = BlockCompFigures(Elename(InsertshapeID).CompFigureNo(shokiba)).InsertName Then
                    temptemp = ELEMoveInsert(InsertshapeID, ShapeID)
                    Exit For
                End If
            Next ShapeID

        Next shokiba
		ShapeInsertBlock = temptemp
		
	End Function

	''' <summary>
	''' Appends all of baseShapeID's elements to InsertshapeID starting at Counter, growing the
	''' array one slot at a time. EleCount becomes the cumulative Counter. The result is True
	''' whenever Counter is above 0, even if this base had no elements.
	''' </summary>
	Public Function ELEMoveInsert(ByRef InsertshapeID As Short, ByRef baseShapeID As Short) As Boolean
		
		Dim shokiba As Short
		ELEMoveInsert = False
        For shokiba = 0 To Elename(baseShapeID).EleCount - 1
            ReDim Preserve Elename(InsertshapeID).Elebuff(Counter)
            If IsNothing(Elename(InsertshapeID).Elebuff(Counter).Reserve) Then Elename(InsertshapeID).Elebuff(Counter).Initialize()

            Elename(InsertshapeID).Elebuff(Counter).uiType = Elename(baseShapeID).Elebuff(shokiba).uiType
            Elename(InsertshapeID).Elebuff(Counter).X1 = Elename(baseShapeID).Elebuff(shokiba).X1
            Elename(InsertshapeID).Elebuff(Counter).Y1 = Elename(baseShapeID).Elebuff(shokiba).Y1
            Elename(InsertshapeID).Elebuff(Counter).X2 = Elename(baseShapeID).Elebuff(shokiba).X2
            Elename(InsertshapeID).Elebuff(Counter).Y2 = Elename(baseShapeID).Elebuff(shokiba).Y2
            Elename(InsertshapeID).Elebuff(Counter).Reserve(0) = Elename(baseShapeID).Elebuff(shokiba).Reserve(0)
            Elename(InsertshapeID).Elebuff(Counter).Reserve(1) = Elename(baseShapeID).Elebuff(shokiba).Reserve(1)
            Elename(InsertshapeID).Elebuff(Counter).angle = Elename(baseShapeID).Elebuff(shokiba).angle
            Elename(InsertshapeID).Elebuff(Counter).TextIndex = Elename(baseShapeID).Elebuff(shokiba).TextIndex
            Elename(InsertshapeID).Elebuff(Counter).TextValue = Elename(baseShapeID).Elebuff(shokiba).TextValue
            Elename(InsertshapeID).Elebuff(Counter).Uiflag = Elename(baseShapeID).Elebuff(shokiba).Uiflag
            Counter = Counter + 1
        Next shokiba

        If Counter > 0 Then ELEMoveInsert = True
		
		Elename(InsertshapeID).EleCount = Counter
		
	End Function
	
	''' <summary>
	''' Maps a block element to insert coordinates as value * InsertZoomX + insert point. With zoom
	''' 2 and point (10, 5), X1 = 3 gives 16. Y values also use the X zoom.
	''' </summary>
	Private Sub Change_ins(ByRef i As Short, ByRef InsertshapeID As Short)
        ' Type 3 maps only X1 and Y1.
        If Databuff1.uiType = 3 Then
            Databuff1.X1 = Elename(InsertshapeID).Elebuff(i).X1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointX
            Databuff1.Y1 = Elename(InsertshapeID).Elebuff(i).Y1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointY
        ElseIf Databuff1.uiType = 4 Or Databuff1.uiType = 7 Then
            Databuff1.X1 = Elename(InsertshapeID).Elebuff(i).X1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointX
            Databuff1.Y1 = Elename(InsertshapeID).Elebuff(i).Y1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointY
            Databuff1.X2 = Elename(InsertshapeID).Elebuff(i).X2 * DxfB.DxfSec.InsertZoomX
            Databuff1.Y2 = Elename(InsertshapeID).Elebuff(i).Y2 * DxfB.DxfSec.InsertZoomX
        Else
            Databuff1.X1 = Elename(InsertshapeID).Elebuff(i).X1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointX
            Databuff1.Y1 = Elename(InsertshapeID).Elebuff(i).Y1 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointY
            Databuff1.X2 = Elename(InsertshapeID).Elebuff(i).X2 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointX
            Databuff1.Y2 = Elename(InsertshapeID).Elebuff(i).Y2 * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointY
            Databuff1.Reserve(0) = Elename(InsertshapeID).Elebuff(i).Reserve(0) * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointX
            Databuff1.Reserve(1) = Elename(InsertshapeID).Elebuff(i).Reserve(1) * DxfB.DxfSec.InsertZoomX + DxfB.DxfSec.InsertPointY
        End If
    End Sub

    ''' <summary>
    ''' Commits Databuff1 to the current view's memory and leaves the buffer ready for the next
    ''' element.
    ''' </summary>
    Public Sub ak()
        ' Inch input is multiplied by 25.4 before storing, except in HPGL mode.
        If (jele3(Eizumenid).Inchi_Read And Not HPGLJIKKOU) Then
            Change_Inchi()
        End If

        ' A negative flag leaves without storing and without resetting the buffer.
        If Databuff1.Uiflag < 0 Then
            Exit Sub
        End If

        Dim AG As Byte
        If HPGLJIKKOU Then
            AG = jele3(Eizumenid).AutoGroup2
        Else
            AG = jele3(Eizumenid).AutoGroup
        End If

        ' The first record of a view goes through FirstSetMimData and marks the view as read. It
        ' also calls MenueSet unless the view is 0, and starts the count at 1.
        If jele3(Eizumenid).First_Read = False Then
            First_Ele = True
            jele3(Eizumenid).First_Read = True
            If AG Then
                Databuff1.uiGroupID = Etmemory(Eizumenid).Gid + 1
            End If
            FirstSetMimData(Etmemory(Eizumenid), Databuff1)
            If Not Eizumenid = 0 Then MenueSet()
            iReadcount = 1
        Else
            ' With auto grouping on, the group ID becomes Gid + 1 whatever the caller set.
            If AG Then
                Databuff1.uiGroupID = Etmemory(Eizumenid).Gid + 1
            End If
            SetMimData(Etmemory(Eizumenid), Databuff1)
            ' The count stops short of Integer.MaxValue. At MaxValue - 1 the sum is no longer
            ' smaller, so CounterOverErr is set and the count restarts at 0.
            If 1 + iReadcount < Integer.MaxValue Then
                iReadcount = 1 + iReadcount
            Else
                CounterOverErr = True
                iReadcount = 0
            End If
        End If
        bufshokika()
    End Sub
	
	''' <summary>
	''' Scales by 25.4 only the fields each type uses: X1, Y1 and angle for type 3, X1 and Y1 for
	''' type 7, and all points and Reserve otherwise. The check reads view 0's Inchi_Read flag.
	''' </summary>
	Private Sub Change_Inchi()
		If jele3(0).Inchi_Read Then
            If Databuff1.uiType = 3 Then
                Databuff1.X1 = Databuff1.X1 * 25.4
                Databuff1.Y1 = Databuff1.Y1 * 25.4
                Databuff1.angle = Databuff1.angle * 25.4
            ElseIf Databuff1.uiType = 7 Then
                Databuff1.X1 = Databuff1.X1 * 25.4
                Databuff1.Y1 = Databuff1.Y1 * 25.4
            Else
                Databuff1.X1 = Databuff1.X1 * 25.4
                Databuff1.Y1 = Databuff1.Y1 * 25.4
                Databuff1.X2 = Databuff1.X2 * 25.4
                Databuff1.Y2 = Databuff1.Y2 * 25.4
                Databuff1.Reserve(0) = Databuff1.Reserve(0) * 25.4
                Databuff1.Reserve(1) = Databuff1.Reserve(1) * 25.4
            End If
        End If
    End Sub
	
	''' <summary>
	''' Relabels elements of the current block whose UishapeID equals the insert's shape ID with the
	''' block's own ID. The loop includes index Buffcount, the spare slot that ELEMove keeps
	''' allocated.
	''' </summary>
	Public Sub ShapeTOShape()
		Dim shokiba As Short
		
		For shokiba = 0 To Buffcount
            If (Elename(DxfB.BlockShapeID).Elebuff(shokiba).UishapeID = DxfB.DxfSec.InsertshapeID) Then
                Elename(DxfB.BlockShapeID).Elebuff(shokiba).UishapeID = DxfB.BlockShapeID
            End If
        Next shokiba
		
	End Sub

    ''' <summary>
    ''' Resets the shared read count.
    ''' </summary>
    Public Sub New()
        iReadcount = 0
        Dim pp(0) As Object
    End Sub

End Class
