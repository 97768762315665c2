' Rotates selected elements and groups about the sheet origin kept in jele3(0). The angle comes
' from the pointer's direction relative to the base point, snapped to quarter-pi steps when Shift
' is held, or from a preset kaitenrad when ZahyouSet is True. In mode K, Edit_point1 calls
' Edit_Exe, which records undo, redraws the selection, calls Drag_Draw with the final angle and
' hands the stored selection to CalcRotate. Every exit from Edit_Exe except a failed
' SeekData_Memory clears the mode, the angle and the selection arrays. In other modes the click
' goes to EditData as a base-point copy.
Option Strict Off
Option Explicit On
Friend Class EditKaiten
	
	Private DataEdit As New EditData
	
	''' <summary>
	''' Rotation angle in radians; Edit_Exe resets it to 0 after use.
	''' </summary>
	Public kaitenrad As Single
	
	Public CopyFlag As Boolean
	''' <summary>
	''' When True, the angle is taken from kaitenrad as set instead of from the pointer.
	''' </summary>
	Public ZahyouSet As Boolean
	
	Public Sub Constracta()
		
		DataEdit.Constracta()
		
	End Sub
	
	Public Sub ParamSet()
		DataEdit.ParamSet()
	End Sub
	
	''' <summary>
	''' Rotates the two corners of E_Mindata.Bounds about (WK_HL, WK_VR). Each corner is turned into
	''' a distance and an Atan angle, kaitenrad is added, and the corner is converted back with Cos
	''' and Sin.
	''' </summary>
	Private Sub BoundkaitenChange(ByRef kaitenrad As Double)
		
		
		Dim X1, Y1, X2, Y2 As Single
		Dim OLL As Single, RRD As Double
		Dim XR, YR As Double
		Dim TanL, TanR As Double
		With E_Mindata.Bounds
			
			X1 = .rectLeft
			Y1 = .Top
			X2 = .rectRight
			Y2 = .Bottom
			
			OLL = System.Math.Sqrt((X1 - jele3(0).WK_HL) ^ 2 + (Y1 - jele3(0).WK_VR) ^ 2)
			RRD = System.Math.Sqrt((X2 - jele3(0).WK_HL) ^ 2 + (Y2 - jele3(0).WK_VR) ^ 2)
			
			TanL = (Y1 - jele3(0).WK_VR) / (X1 - jele3(0).WK_HL)
			TanR = (Y2 - jele3(0).WK_VR) / (X2 - jele3(0).WK_HL)
			TanL = System.Math.Atan(TanL)
			TanR = System.Math.Atan(TanR)
			XR = System.Math.Cos(TanL + kaitenrad)
			X1 = XR * OLL + jele3(0).WK_HL
			YR = System.Math.Sin(TanL + kaitenrad)
			Y1 = YR * OLL + jele3(0).WK_VR
			
			XR = System.Math.Cos(TanR + kaitenrad)
			X2 = XR * RRD + jele3(0).WK_HL
			YR = System.Math.Sin(TanR + kaitenrad)
			Y2 = YR * RRD + jele3(0).WK_VR
			
			' The rotated corners are re-sorted so rectLeft holds the smaller X and Top the larger
			' Y, keeping the bottom-up rectangle form.
			If X1 < X2 Then
				.rectLeft = X1
				.rectRight = X2
			Else
				.rectLeft = X2
				.rectRight = X1
			End If
			
			If Y1 < Y2 Then
				.Top = Y2
				.Bottom = Y1
			Else
				.Top = Y1
				.Bottom = Y2
			End If
			
		End With
		
	End Sub
	
	Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
		
		Dim scl As Double
		Dim i As Integer
		Dim y1 As Integer
		Dim j As Integer
		Dim k As Integer
		
		
		' Same Err gate as in the scaling edit: a negative code is raised again as error 5, and
		' code 1 skips drawing.
		Select Case Err.Number
			Case Is < 0
				Error 5
			Case 0
			Case 1
				Exit Sub
		End Select
		
		If ZahyouSet = False Then
			Dim dX, dY As Single
			dX = X - jele3(Eizumenid).Kitenx - jele3(0).WK_HL
			dY = Y - jele3(Eizumenid).Kiteny - jele3(0).WK_VR
			scl = CreateRad(dX, dY)
			If Shift Then
				' Shift snaps to the nearest multiple of 0.7853982 (pi/4): e.g. 1.0 rad gives
				' 1.273, CShort rounds it to 1, result 0.785. CShort rounds halves to even.
				scl = CShort(scl * 1000 / 785.3982F) * 0.7853982F
			End If
		Else
			scl = kaitenrad
		End If
		
		For i = 1 To SeekCount Step 1
			E_Groupdata.OfsetX = 0
			E_Groupdata.OfsetY = 0
			Call GetMim2(E_Mindata, SeekCatchdata(i))
			E_FirstAdress = E_Mindata.Lpstart
			For y1 = 1 To E_Mindata.uiCount Step 1
				Dataread2.Kaiten(Eizumenid, SsRitu, scl)
			Next 
		Next 
		
		For j = 1 To SeekCountGroup Step 1
			GetGroup2(E_Groupdata, SeekCatchGroup(j))
			' Seeding Lpafter with the group's start lets the member loop follow the chain with
			' one GetMim2 call per member.
			E_Mindata.Lpafter = E_Groupdata.Lpstart
			For k = 1 To E_Groupdata.uiCount Step 1
				Call GetMim2(E_Mindata, E_Mindata.Lpafter)
				E_FirstAdress = E_Mindata.Lpstart
				For y1 = 1 To E_Mindata.uiCount Step 1
					Dataread2.Kaiten(Eizumenid, SsRitu, scl)
				Next 
			Next 
		Next 
		
	End Sub
	
	Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
		
		
		EDrawObj.FormSaveCheck = True
		
		' Mode K applies the rotation with Y flipped to bottom-up millimetres; Shift is passed on
		' for snapping.
		If EditMode = "K" Then
			Edit_Exe(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY, Shift)
		Else
			DataEdit.CopyBaseKiten(DownX, DownY, My.Resources.str1021)
		End If
		
	End Sub
	
	''' <summary>
	''' Computes the final angle, redraws the current selection with a white pen, draws it at the
	''' new angle, then stores and rotates the selection through CalcRotate.
	''' </summary>
	Private Sub Edit_Exe(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
		
		Dim P As IntPtr
		Dim P2 As IntPtr
		Dim i As Short
		Dim ii As Short
		Dim j As Short
		Dim k As Short
		Dim kk As Short
		Dim ch1 As Integer
		Dim dX, dY As Single
		
		
		On Error GoTo ErrorHandler1
		UndoLayerFlag = False
		UndoSet(2)
		
		If ZahyouSet = False Then
			dX = X - jele3(Eizumenid).Kitenx - jele3(0).WK_HL
			dY = Y - jele3(Eizumenid).Kiteny - jele3(0).WK_VR
			kaitenrad = CreateRad(dX, dY)
			If Shift Then
				kaitenrad = CShort(kaitenrad * 1000 / 785.3982F) * 0.7853982F
			End If
		End If
		
		UNewfig(Eizumenid).drawPen.Color = System.Drawing.Color.White
		' ch1 tallies the singles, their elements, twice the group count, the group members and
		' the members' elements.
		ch1 = SeekCount
		For i = 1 To SeekCount Step 1
			E_Groupdata.OfsetX = 0
			E_Groupdata.OfsetY = 0
			Call GetMim2(E_Mindata, SeekCatchdata(i))
			P = E_Mindata.Lpstart
			ch1 = ch1 + E_Mindata.uiCount
			For ii = 1 To E_Mindata.uiCount Step 1
				Call GetEle2(Databuff1, P)
				Dataread2.Mread4(Eizumenid, SsRitu)
				P = Databuff1.Lpafter
			Next 
		Next 
		ch1 = SeekCountGroup * 2 + ch1
		For j = 1 To SeekCountGroup Step 1
			GetGroup2(E_Groupdata, SeekCatchGroup(j))
			P2 = E_Groupdata.Lpstart
			ch1 = ch1 + E_Groupdata.uiCount
			For k = 1 To E_Groupdata.uiCount Step 1
				Call GetMim2(E_Mindata, P2)
				P = E_Mindata.Lpstart
				P2 = E_Mindata.Lpafter
				ch1 = ch1 + E_Mindata.uiCount
				For kk = 1 To E_Mindata.uiCount Step 1
					Call GetEle2(Databuff1, P)
					Dataread2.Mread4(Eizumenid, SsRitu)
					P = Databuff1.Lpafter
				Next 
			Next 
		Next 
		UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor
		E_Groupdata.OfsetX = 0
		E_Groupdata.OfsetY = 0
		
		' Drag_Draw either reuses kaitenrad or recomputes the same angle from X, Y and Shift, so
		' the drawn result matches what CalcRotate receives.
		Drag_Draw(X, Y, Shift)
		
		' If the selection cannot be stored, the method returns here without the cleanup below, so
		' EditMode and the selection stay in place.
		If DataEdit.SeekData_Memory() = False Then
			Exit Sub
		End If
		
		' The pivot passed is the origin multiplied by SsRitu, the same scaled origin Kaitendata
		' uses.
		CalcRotate(Etmemory(Eizumenid), DataEdit.M_Hdc, DataEdit.G_Hdc, (SeekCount), (SeekCountGroup), jele3(0).WK_HL * SsRitu, jele3(0).WK_VR * SsRitu, kaitenrad)
		
		EditMode = ""
		
		kaitenrad = 0
		
		' ReDim to 0 leaves a single empty slot, clearing the selection for the next edit.
		ReDim SeekCatchdata(0)
		ReDim SeekCatchGroup(0)
		
		Call Catch_Shokika()
		Exit Sub
		
		
' The error path repeats the normal cleanup, so a failed rotation leaves no mode, angle or
' selection behind.
ErrorHandler1: 
		EditMode = ""
		
		kaitenrad = 0
		
		ReDim SeekCatchdata(0)
		ReDim SeekCatchGroup(0)
		
		Call Catch_Shokika()
		
	End Sub
	
	''' <summary>
	''' Rotates both points of Databuff1 about the scaled origin. If CreateRad gives angle a for a
	''' point at distance r, the point becomes origin + r*(cos(a+kaitenrad), sin(a+kaitenrad)), so
	''' its distance from the origin is kept and only its direction changes.
	''' </summary>
	Private Sub Kaitendata(ByRef zumenid As Short, ByRef kaitenrad As Double)
		
		Dim xx1 As Single, yy1 As Double, xx2, yy2 As Single
		Dim AA1, AA2 As Double
		Dim cc1, cc2 As Double
		Dim A1, B1 As Single
		Dim X1, Y1, X2, Y2 As Single
		
		With Databuff1
			X1 = .X1
			Y1 = .Y1
			X2 = .X2
			Y2 = .Y2
			
			A1 = X1 - jele3(0).WK_HL * SsRitu
			B1 = Y1 - jele3(0).WK_VR * SsRitu
			xx2 = X2 - jele3(0).WK_HL * SsRitu
			yy2 = Y2 - jele3(0).WK_VR * SsRitu
			
			xx1 = System.Math.Sqrt(A1 ^ 2 + B1 ^ 2)
			yy1 = System.Math.Sqrt(xx2 ^ 2 + yy2 ^ 2)
			
			AA1 = CreateRad(A1, B1)
			AA2 = CreateRad(xx2, yy2)
			
			cc1 = System.Math.Cos(AA1 + kaitenrad)
			.X1 = cc1 * xx1 + jele3(0).WK_HL * SsRitu
			cc1 = System.Math.Sin(AA1 + kaitenrad)
			.Y1 = cc1 * xx1 + jele3(0).WK_VR * SsRitu
			
			cc2 = System.Math.Cos(AA2 + kaitenrad)
			.X2 = cc2 * yy1 + jele3(0).WK_HL * SsRitu
			cc2 = System.Math.Sin(AA2 + kaitenrad)
			.Y2 = cc2 * yy1 + jele3(0).WK_VR * SsRitu
			
		End With
		
	End Sub
	
	Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)
		
	End Sub
	
	Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)
		
	End Sub
	
	Public Sub Catch_Shokika()
		
		DataEdit.Catch_Shokika()
		
	End Sub
End Class
