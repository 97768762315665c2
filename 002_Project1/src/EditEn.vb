' Scales selected figure elements and groups about the sheet origin held in jele3(0). The ratio
' comes from how far the pointer lies from the base point, or from a preset Enritu. Edit_point1
' dispatches the click: in mode "K" it runs Edit_Exe, which rewrites each selected record's bounds
' and element coordinates in place through the shared E_Mindata, E_Groupdata and Databuff1 buffers
' and then resets through Catch_Shokika. In other modes the click goes to EditData. Drag_Draw
' hands the same kind of ratio to Dataread2.Mread_EN for each selected element and writes no
' records back. ENBoundChange and EnDataChange read E_Groupdata offsets, so those must be set
' before they run.
Option Strict Off
Option Explicit On
Friend Class EditEn
	
	''' <summary>
	''' Holds the shared edit state; EditType reads and writes through it, and Constracta and
	''' Catch_Shokika forward to it.
	''' </summary>
	Private DataEdit As New EditData
	
	Private iEditType As Short
	
	''' <summary>
	''' Scale ratio used by Edit_Exe; zero means no scaling, and Catch_Shokika resets it to 0.
	''' </summary>
	Private rEnritu As Single
	''' <summary>
	''' When True, Edit_Exe keeps the preset Enritu instead of deriving it from the click position.
	''' </summary>
	Public ZahyouSet As Boolean
	
	Public Sub Constracta()
		
		DataEdit.Constracta()
		
	End Sub
	
	''' <summary>
	''' Opens the base-point dialog when no edit mode is set, otherwise the scaling dialog; each
	''' form is disposed after its modal close.
	''' </summary>
	Public Sub ParamSet()
		
		If EditMode = "" Then
			DataSetKiten.ShowDialog()
			DataSetKiten.Dispose()
		Else
			DataSetEN.ShowDialog()
			DataSetEN.Dispose()
		End If
		
		Exit Sub
		
	End Sub
	
	
	Public Property Enritu() As Single
		Get
			
			Enritu = rEnritu
			
		End Get
		Set(ByVal Value As Single)
			
			rEnritu = Value
			
		End Set
	End Property
	
	
	Public Property EditType() As Short
		Get
			
			EditType = DataEdit.EditType
			
		End Get
		Set(ByVal Value As Short)
			
			DataEdit.EditType = Value
			
		End Set
	End Property
	
	Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
		
		Dim scl As Single
		Dim i As Integer
		Dim y1 As Integer
		Dim j As Integer
		Dim k As Integer
		
		
		' Leftover Err state decides entry: a negative code is raised again as error 5, code 1
		' skips the draw, and 0 or any other value continues.
		Select Case Err.Number
			Case Is < 0
				Error 5
			Case 0
			Case 1
				Exit Sub
		End Select
		
		' The ratio is a tenth of the horizontal distance from the base point to the pointer, e.g.
		' X=50, Kitenx=10, WK_HL=20 gives |20|/10 = 2.
		scl = System.Math.Abs((X - jele3(Eizumenid).Kitenx - jele3(0).WK_HL) / 10)
		
		' A zero ratio would collapse every shape, so nothing is drawn.
		If scl = 0 Then
			Exit Sub
		End If
		jele3(0).Kitenx = (X - jele3(0).WK_HL) * scl
		jele3(0).Kiteny = jele3(Eizumenid).Kiteny
		
		
		
		For i = 1 To SeekCount Step 1
			E_Groupdata.OfsetX = 0
			E_Groupdata.OfsetY = 0
			Call GetMim2(E_Mindata, SeekCatchdata(i))
			E_FirstAdress = E_Mindata.Lpstart
			' No element address is passed to Mread_EN; between records only E_FirstAdress, set
			' just above, changes.
			For y1 = 1 To E_Mindata.uiCount Step 1
				Dataread2.Mread_EN(Eizumenid, scl)
			Next 
		Next 
		
		For j = 1 To SeekCountGroup Step 1
			GetGroup2(E_Groupdata, SeekCatchGroup(j))
			' Seeding Lpafter with the group's first address lets the loop below walk the member
			' chain with one GetMim2 call per member.
			E_Mindata.Lpafter = E_Groupdata.Lpstart
			For k = 1 To E_Groupdata.uiCount Step 1
				Call GetMim2(E_Mindata, E_Mindata.Lpafter)
				E_FirstAdress = E_Mindata.Lpstart
				For y1 = 1 To E_Mindata.uiCount Step 1
					Dataread2.Mread_EN(Eizumenid, scl)
				Next 
			Next 
		Next 
		
	End Sub
	
	Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
		
		
		EDrawObj.FormSaveCheck = True
		
		' In mode K the click is applied, with Y flipped from screen-down to bottom-up millimetres
		' by subtracting it from the client height.
		If EditMode = "K" Then
			Edit_Exe(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY)
		Else
			DataEdit.CopyBaseKiten(DownX, DownY, My.Resources.str1006)
		End If
		
	End Sub
	
	Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)
		
		
	End Sub
	
	Public Sub Catch_Shokika()
		
		Enritu = 0
		
		DataEdit.Catch_Shokika()
		
	End Sub
	
	''' <summary>
	''' Records an undo step, fixes the ratio, then rescales singles and groups; every path,
	''' including an error, reaches Catch_Shokika, which clears Enritu.
	''' </summary>
	Private Sub Edit_Exe(ByRef X As Single, ByRef Y As Single)
		
		Dim P As IntPtr
		Dim P2 As IntPtr
		Dim i As Short
		Dim ii As Short
		Dim j As Short
		Dim k As Short
		Dim kk As Short
		Dim m As Short
		Dim mm As Short
		
		
		On Error GoTo ErrorHandler1
		UndoLayerFlag = False
		UndoSet(2)
		
		If ZahyouSet = False Then
			Enritu = System.Math.Abs((X - jele3(Eizumenid).Kitenx - jele3(0).WK_HL) / 10)
		End If
		
		' A zero ratio skips all rewriting but still reaches the reset below.
		If Enritu > 0 Then
			
			UNewfig(Eizumenid).drawPen.Color = System.Drawing.Color.White
			For i = 1 To SeekCount Step 1
				E_Groupdata.OfsetX = 0
				E_Groupdata.OfsetY = 0
				Call GetMim2(E_Mindata, SeekCatchdata(i))
				P = E_Mindata.Lpstart
				
				' Bounds are scaled and saved before the elements, using the zero offsets set
				' above.
				ENBoundChange(Enritu, E_Mindata.Bounds)
				Call SetMim2(SeekCatchdata(i), E_Mindata)
				
				For ii = 1 To E_Mindata.uiCount Step 1
					Call GetEle2(Databuff1, P)
					Dataread2.Mread4(Eizumenid, SsRitu)
					EnDataChange(Enritu)
					Call SetEle2(P, Databuff1)
					P = Databuff1.Lpafter
				Next 
			Next 
			
			' This pass hands each group member's elements to Mread4 while the pen is still white;
			' their coordinates change only in the next pass.
			For j = 1 To SeekCountGroup Step 1
				GetGroup2(E_Groupdata, SeekCatchGroup(j))
				P2 = E_Groupdata.Lpstart
				For kk = 1 To E_Groupdata.uiCount Step 1
					Call GetMim2(E_Mindata, P2)
					P = E_Mindata.Lpstart
					P2 = E_Mindata.Lpafter
					For mm = 1 To E_Mindata.uiCount Step 1
						Call GetEle2(Databuff1, P)
						Dataread2.Mread4(Eizumenid, SsRitu)
						P = Databuff1.Lpafter
					Next 
				Next 
			Next 
			
			For k = 1 To SeekCountGroup Step 1
				
				GetGroup2(E_Groupdata2, SeekCatchGroup(k))
				E_Groupdata.OfsetX = 0
				E_Groupdata.OfsetY = 0
				
				' The group's own bounds are scaled with zero offsets; E_Groupdata is then re-read
				' after the save, so its stored offsets apply to the members' bounds and elements.
				ENBoundChange(Enritu, E_Groupdata2.Bounds)
				Call SetGroup2(SeekCatchGroup(k), E_Groupdata2)
				
				GetGroup2(E_Groupdata, SeekCatchGroup(k))
				
				P = E_Groupdata2.Lpstart
				For m = 1 To E_Groupdata2.uiCount Step 1
					Call GetMim2(E_Mindata, P)
					
					ENBoundChange(Enritu, E_Mindata.Bounds)
					Call SetMim2(P, E_Mindata)
					
					P = E_Mindata.Lpafter
					P2 = E_Mindata.Lpstart
					For mm = 1 To E_Mindata.uiCount Step 1
						Call GetEle2(Databuff1, P2)
						
						EnDataChange(Enritu)
						Call SetEle2(P2, Databuff1)
						P2 = Databuff1.Lpafter
					Next 
				Next 
				
			Next 
			
			UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor
			
		End If
		
		
' Both labels are also reached by falling through from the normal path, so the reset runs every
' time.
ErrorHandler1: 
Catch_Proccess: 
		
		Catch_Shokika()
		
	End Sub
	
	''' <summary>
	''' Scales a rectangle about the origin (WK_HL*SsRitu, WK_VR*SsRitu) after adding the current
	''' group offset: each edge becomes Enritu*(edge - origin) + origin, e.g. ratio 2, origin 10,
	''' edge 15 gives 20. The offset stays in the stored result.
	''' </summary>
	Private Sub ENBoundChange(ByRef Enritu As Single, ByRef EBounds As FloatRect)
		
		Dim xx1, yy1, xx2, yy2 As Double
		
		Dim X1, Y1, X2, Y2 As Single
		
		X1 = EBounds.rectLeft + E_Groupdata.OfsetX
		Y1 = EBounds.Top + E_Groupdata.OfsetY
		X2 = EBounds.rectRight + E_Groupdata.OfsetX
		Y2 = EBounds.Bottom + E_Groupdata.OfsetY
		
		xx1 = X1 - jele3(0).WK_HL * SsRitu
		yy1 = Y1 - jele3(0).WK_VR * SsRitu
		xx2 = X2 - jele3(0).WK_HL * SsRitu
		yy2 = Y2 - jele3(0).WK_VR * SsRitu
		
		
		EBounds.rectLeft = Enritu * xx1 + jele3(0).WK_HL * SsRitu
		EBounds.Top = Enritu * yy1 + jele3(0).WK_VR * SsRitu
		EBounds.rectRight = Enritu * xx2 + jele3(0).WK_HL * SsRitu
		EBounds.Bottom = Enritu * yy2 + jele3(0).WK_VR * SsRitu
		
		
	End Sub
	
	''' <summary>
	''' Applies the same origin-based scaling to the element in Databuff1. For types 4 and 7 the
	''' second point takes no offset and is only multiplied by the ratio, so it scales as a size
	''' rather than a position; type 3 also has its angle multiplied.
	''' </summary>
	Private Sub EnDataChange(ByRef Enritu As Single)
		
		Dim xx1, yy1, xx2, yy2 As Double
		
		Dim X1, Y1, X2, Y2 As Single
		
		With Databuff1
			X1 = .X1 + E_Groupdata.OfsetX
			Y1 = .Y1 + E_Groupdata.OfsetY
			If .uiType = 4 Or .uiType = 7 Then
				X2 = .X2
				Y2 = .Y2
			Else
				X2 = .X2 + E_Groupdata.OfsetX
				Y2 = .Y2 + E_Groupdata.OfsetY
			End If
			
			xx1 = X1 - jele3(0).WK_HL * SsRitu
			yy1 = Y1 - jele3(0).WK_VR * SsRitu
			xx2 = X2 - jele3(0).WK_HL * SsRitu
			yy2 = Y2 - jele3(0).WK_VR * SsRitu
			
			.X1 = Enritu * xx1 + jele3(0).WK_HL * SsRitu
			.Y1 = Enritu * yy1 + jele3(0).WK_VR * SsRitu
			If .uiType = 4 Or .uiType = 7 Then
				.X2 = .X2 * Enritu
				.Y2 = .Y2 * Enritu
			Else
				.X2 = Enritu * xx2 + jele3(0).WK_HL * SsRitu
				.Y2 = Enritu * yy2 + jele3(0).WK_VR * SsRitu
			End If
			
			If .uiType = 3 Then
				.angle = .angle * Enritu
			End If
			
		End With
		
	End Sub
	
	Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)
		
	End Sub
End Class
