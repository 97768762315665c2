''' <summary>
''' Lets the user set a new order for the elements of the caught group by clicking them one by one.
''' SetPointerIni first queues the group's elements on non-output layers in SetPointerMimbuff and
''' SetPointerData and records how many there are in NocutDatacount. Edit_point1 then adds the
''' element under each click. Once SetPointerCount reaches the group size and the user confirms,
''' Edit_Exe writes the buffered records into the group's slots in buffer order.
''' </summary>
Friend Class SetPointer
	
	Dim DataEdit As EditData
	Dim iEditType As Short
	Dim SetPointerMimbuff() As M_MinData
	Dim NocutDatacount As Integer
	Sub Constracta()
		DataEdit.Constracta()
	End Sub
	
	Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
	End Sub
	
	Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
		
		' The click is turned into drawing units by removing the origin offset, flipping Y against
		' the client height in millimetres and scaling by SsRitu.
		SelDownx = (DownX - jele3(Eizumenid).Kitenx) * SsRitu
        SelDowny = CSng((VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY - jele3(Eizumenid).Kiteny) * SsRitu)
		
		GetGroup2(E_Groupdata, SeekCatchGroup(1))
		
		Dim Count1, iCount, jCount As Short
		Dim FirstAdress As IntPtr
        Dim LeftAdress, RightAdress, Ue, shita As Single
		
		Count1 = E_Groupdata.uiCount
		FirstAdress = E_Groupdata.Lpstart
		GetMim2(E_Mindata, FirstAdress)
		
        LeftAdress = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX
        RightAdress = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
        Ue = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
        shita = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY
		
		For jCount = 1 To Count1
			' A width near zero means a vertical line, which is hit when X is within SelectGosa
			' and Y lies strictly between bottom and top. The next branch treats a zero height as
			' a horizontal line in the same way.
			If Math.Abs(RightAdress - LeftAdress) < 0.01 Then
				If Math.Abs(SelDownx - LeftAdress) < SelectGosa Then
					If Ue > SelDowny And shita < SelDowny Then
						If ChPointerDataCheck(FirstAdress) Then
							ReDim Preserve SetPointerMimbuff(SetPointerCount)
							SetPointerMimbuff(SetPointerCount) = E_Mindata
							E_FirstAdress = E_Mindata.Lpstart
							For iCount = 1 To E_Mindata.uiCount
								Dataread2.Mread1(Eizumenid, SsRitu)
							Next 
							Exit For
						End If
					End If
				End If
			ElseIf Math.Abs(Ue - shita) < 0.01 Then 
				If Math.Abs(SelDowny - shita) < SelectGosa Then
					If RightAdress > SelDownx And SelDownx > LeftAdress Then
						If ChPointerDataCheck(FirstAdress) Then
							ReDim Preserve SetPointerMimbuff(SetPointerCount)
							SetPointerMimbuff(SetPointerCount) = E_Mindata
							E_FirstAdress = E_Mindata.Lpstart
							For iCount = 1 To E_Mindata.uiCount
								Dataread2.Mread1(Eizumenid, SsRitu)
							Next 
							Exit For
						End If
					End If
				End If
			Else 
				' Other shapes are hit inside their bounds widened by SelectGosa on each side, and
				' only if SMimSelect also returns a non-zero pointer.
				If RightAdress + SelectGosa > SelDownx And SelDownx > LeftAdress - SelectGosa Then
					If Ue + SelectGosa > SelDowny And SelDowny > shita - SelectGosa Then
						If SMimSelect(E_Mindata) <> IntPtr.Zero Then
							If ChPointerDataCheck(FirstAdress) Then
								ReDim Preserve SetPointerMimbuff(SetPointerCount)
								SetPointerMimbuff(SetPointerCount) = E_Mindata
								E_FirstAdress = E_Mindata.Lpstart
								For iCount = 1 To E_Mindata.uiCount
									Dataread2.Mread1(Eizumenid, SsRitu)
								Next 
								Exit For
							End If
						End If
					End If
				End If
			End If
			
			FirstAdress = E_Mindata.Lpafter
			GetMim2(E_Mindata, FirstAdress)
            LeftAdress = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX
            RightAdress = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
            Ue = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
            shita = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY
		Next 
		
		' Every element is buffered once the count equals the group size. No discards the
		' selection and Yes applies the new order.
		If SetPointerCount = Count1 Then
            Select Case CShort(MsgBox(My.Resources.str1160, MsgBoxStyle.YesNo, Nothing))
                Case MsgBoxResult.No
                    Catch_Shokika()
                Case MsgBoxResult.Yes
                    Edit_Exe()
            End Select
        End If

    End Sub
	
	Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)
	End Sub
	
	Sub Catch_Shokika()
		
		SetPointerCount = 0
		ReDim Preserve SetPointerData(0)
		DataEdit.Catch_Shokika()
		
	End Sub
	
	Private Sub Edit_Exe()
		
       Dim Count1, iCount As Short
		Dim FaceCount As IntPtr
		Dim NextAdress, BackAdress, NexeAdress, BackLayerAdress As IntPtr
		Dim RealCount As Integer
		
		UndoLayerFlag = False
		
		' An undo snapshot is taken before any record is overwritten.
		Call UndoSet(CShort(2))
		
		GetGroup2(E_Groupdata, SeekCatchGroup(1))
		
		Count1 = E_Groupdata.uiCount
		FaceCount = E_Groupdata.Lpstart
		
		For iCount = 1 To Count1
			GetMim2(E_Mindata, FaceCount)
            ' Example with 5 elements, 2 of them non-output in slots 1 and 2: iCount 1 to 3 gives
            ' RealCount 3 to 5, and the reset at 5 follows. Then iCount 4 and 5 give RealCount 1
            ' and 2, so the clicked elements come first and the non-output ones move to the end.
            If NocutDatacount <> 0 Then
                RealCount = iCount + NocutDatacount
            Else
                RealCount = RealCount + 1

            End If

			
			' The link pointers are saved from the slot's current record and put back on the
			' copied record, so the chain stays intact and only the contents move.
			NextAdress = E_Mindata.Lpafter
			BackAdress = E_Mindata.LpBefore
			NexeAdress = E_Mindata.lpLayerNext
			BackLayerAdress = E_Mindata.lpLayerPrev
			E_Mindata = SetPointerMimbuff(RealCount)
			E_Mindata.OrderChanged = 1
			E_Mindata.Lpafter = NextAdress
			E_Mindata.LpBefore = BackAdress
			E_Mindata.lpLayerNext = NexeAdress
			E_Mindata.lpLayerPrev = BackLayerAdress
			SetMim(FaceCount, E_Mindata, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_MinData)))
			
			If RealCount = Count1 Then
				RealCount = 0
                NocutDatacount = 0
			End If
            FaceCount = NextAdress
		Next 
		
		Catch_Shokika()
		Exit Sub
		
	End Sub
	
	Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)
	End Sub
	
	Function SetPointerIni() As Boolean
        SetPointerIni = False
        Dim Count1, iCount, jCount As Integer
		Dim CatchAdress As IntPtr
		
		GetGroup2(E_Groupdata, SeekCatchGroup(1))
		
		CatchAdress = E_Groupdata.Lpstart
		For Count1 = 1 To E_Groupdata.uiCount
			GetMim2(E_Mindata, CatchAdress)
			GetEle2(Databuff1, E_Mindata.Lpstart)
			
			' Elements on non-output layers are queued first and need no click. Any element on an
			' output layer makes the function return True.
			If Not CheckLayerOutputFromLayerID(CInt(E_Mindata.uiLayerID), layerTableData(Eizumenid)) Then
				E_FirstAdress = E_Mindata.Lpstart
				For jCount = 1 To E_Mindata.uiCount
					Call Dataread2.Mread1(Eizumenid, SsRitu)
				Next 
				
				' Each entry is appended after the last used slot, so slot 0 stays unused and the
				' first entry lands at index 1.
				SetPointerCount = UBound(SetPointerMimbuff) + 1
				ReDim Preserve SetPointerMimbuff(SetPointerCount)
				ReDim Preserve SetPointerData(SetPointerCount)
				SetPointerData(SetPointerCount) = CatchAdress
				SetPointerMimbuff(SetPointerCount) = E_Mindata
             Else
                SetPointerIni = True
			End If
			CatchAdress = E_Mindata.Lpafter
		Next 
		NocutDatacount = SetPointerCount
		
	End Function
	
	Sub New()
		MyBase.New()
		DataEdit = New EditData
		' Both arrays start with one slot so that UBound works in SetPointerIni.
		ReDim SetPointerData(0)
		SetPointerCount = 0
		ReDim SetPointerMimbuff(0)
	End Sub
End Class
