' Moves the selected single items and groups by the distance from a base point to a clicked point.
' Edit_point1 either records the base point through EditData or, in mode "K", runs Edit_Exe with
' the click's Y flipped to a bottom-up axis. Edit_Exe shifts a single item's bounds and every
' element in it, but moves a group only by changing its bounds and offsets. MoveShokika then
' redraws the selection dotted and resets the edit state.
Imports System.Runtime.InteropServices

Friend Class EditMove
    Private DataEdit As New EditData
    Private iEditType As Short
    ''' <summary>
    ''' Draws the selection with a dotted pen and restores the solid style, then clears EditMode,
    ''' the seek state and the shared E_DataEdit.
    ''' </summary>
    Private Sub MoveShokika()
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Dot
        DataEdit.SeekDataDraw(Eizumenid)
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
        EditMode = ""
        Shokika1()
        ReleaseEditData()
        E_DataEdit = New EditData
    End Sub

    Public Sub ParamSet()
        DataEdit.ParamSet()
    End Sub

    Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)

        DataEdit.Drag_Draw(X, Y, Shift)
    End Sub
    Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
        If EditMode = "K" Then
            ' Y is converted to millimetres measured up from the bottom of the drawing area: the
            ' client height in mm minus DownY.
            Edit_Exe(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY)
        Else
            DataEdit.CopyBaseKiten(DownX, DownY, My.Resources.str1013)
        End If
    End Sub

    Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)
        If EditMode = "S" Then
            EditMode = ""
            E_DataEdit = New EditData
        End If
    End Sub

    Public Property EditType() As Short
        Get
            EditType = DataEdit.EditType
        End Get
        Set(ByVal Value As Short)
            DataEdit.EditType = Value
        End Set
    End Property
    Public Sub Catch_Shokika()
        DataEdit.Catch_Shokika()
    End Sub

    Private Sub Edit_Exe(ByRef X As Single, ByRef Y As Single)
        Dim lp As IntPtr
        Dim i, j As Short
        Dim kp As IntPtr
        Dim sx, sy As Single

        UndoLayerFlag = False

        UndoSet(2)
        ' The displacement from the base point is scaled by SsRitu: X 120, WK_HL 20, Kitenx 50 and
        ' SsRitu 1 give sx = 50.
        sx = (X - jele3(0).WK_HL - jele3(Eizumenid).Kitenx) * SsRitu
        sy = (Y - jele3(0).WK_VR - jele3(Eizumenid).Kiteny) * SsRitu
        ' With EShift set to 1, the move is locked to the larger axis: sx 50 and sy −10 leave sx
        ' at 50 and set sy to 0.
        If EShift = 1 Then
            If Math.Abs(sx) < Math.Abs(sy) Then
                sx = 0
            Else
                sy = 0
            End If
        End If

        kp = Etmemory(Eizumenid).Noa

        UNewfig(Eizumenid).drawPen.Color = Color.White
        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0
        For i = 1 To SeekCount
            GetMim2(E_Mindata, SeekCatchdata(i))
            lp = E_Mindata.Lpstart
            ' An item's bounds are shifted and stored before its elements, and each element is
            ' drawn by Mread4 before EleDataChange moves it.
            MimBoundChange(sx, sy)
            SetMim(SeekCatchdata(i), E_Mindata, Marshal.SizeOf(GetType(M_MinData)))
            For j = 1 To E_Mindata.uiCount
                GetEle2(Databuff1, lp)
                Dataread2.Mread4(Eizumenid, SsRitu)
                EleDataChange(sx, sy)
                SetEle(lp, Databuff1, Marshal.SizeOf(GetType(DataElement)))
                lp = Databuff1.Lpafter
            Next
        Next

        For i = 1 To SeekCountGroup

            GetGroup2(E_Groupdata, SeekCatchGroup(i))

            For j = 1 To E_Groupdata.uiCount
                '読み込んだブロックの図形を書く
                'データの数だけ繰り返し
                DataEdit.DrawTargetMin(E_Groupdata.Lpstart, Eizumenid)
                E_Groupdata.Lpstart = E_FirstAdress
            Next
        Next
        For i = 1 To SeekCountGroup

            GetGroup2(E_Groupdata, SeekCatchGroup(i))
            'グループの移動
            E_Groupdata.Bounds.rectLeft = E_Groupdata.Bounds.rectLeft + sx
            E_Groupdata.Bounds.rectRight = E_Groupdata.Bounds.rectRight + sx
            E_Groupdata.Bounds.Top = E_Groupdata.Bounds.Top + sy
            E_Groupdata.Bounds.Bottom = E_Groupdata.Bounds.Bottom + sy
            ' Group members keep their stored coordinates; the move is carried by OfsetX and
            ' OfsetY alone.
            E_Groupdata.OfsetX = E_Groupdata.OfsetX + sx
            E_Groupdata.OfsetY = E_Groupdata.OfsetY + sy
            'エリアに書き込み！！！
            SetGroup(SeekCatchGroup(i), E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))
        Next
        UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor
        ' Mode "S" is set just before MoveShokika, which clears it again to an empty string.
        EditMode = "S"
        MoveShokika()

    End Sub

    Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)

    End Sub


End Class
