''' <summary>
''' Zooms the drawing window and passes other edits on to its own EditData instance. Edit_point1
''' stores the first pointer position in DataEdit, with Y flipped to count up from the bottom edge.
''' Edit_point2 must come after it: equal points count as a click that zooms by Zoomparam, and
''' unequal points as a drag rectangle whose size sets the factor. It then moves the origin of
''' jele3(Eizumenid), redraws through Zoom_x_2 and rescales the stored offsets by the same factor.
''' New, Edit_point2 and Catch_Shokika copy Mode and the global EditMode into each other.
''' </summary>
Friend Class ViewWin
	
	''' <summary>
	''' Created in New; it keeps the first point (D1x, D1y) from Edit_point1 until Edit_point2 reads
	''' it.
	''' </summary>
	Dim DataEdit As Project1.EditData
	Private iEditType As Short
	''' <summary>
	''' Zoom factor for Edit_point2, where values below 1 and above 1 take separate branches and
	''' exactly 1 changes nothing.
	''' </summary>
	Public Zoomparam As Single
	Public Flag As Short  'ｲﾍﾞﾝﾄﾊﾞｯﾌｧ用
	Private CMode As Boolean
	
	'---------------------------------------------------------------------------
	Public Mode As String
	
	Public Sub Constracta()
		
		Call DataEdit.Constracta()
		
	End Sub
	
	'基点設定
	Public Sub ParamSet()
		
		' The dialog is modal, so Dispose runs only after the user closes it; kitenset stays
		' disabled for that showing.
		DataSetKiten.Controls("kitenset").Enabled = False
		DataSetKiten.ShowDialog()
		DataSetKiten.Dispose()
		
	End Sub
	
	
	
	'------------------------------------------------------------------------------
	'処理：起点指定時に動くガイドの描画
	'パラメータ：X      座標
	'Y　　座標
	'------------------------------------------------------------------------------
	Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
		
	End Sub
	
	
	'------------------------------------------------------------------------------
	'拡大時座標の取得
	'------------------------------------------------------------------------------
	Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
		
		DataEdit.D1x = DownX
		' Subtracting DownY from the height in millimetres flips the axis: a 200 mm tall window
		' and DownY 50 give D1y 150. DownX is stored as given.
		DataEdit.D1y = VB6Compatibility.FromPixelsY(UNewfig(debug_m.Eizumenid).ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY
		
	End Sub
	
	'------------------------------------------------------------------------------
	'拡大時座標の取得
	'------------------------------------------------------------------------------
	Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)
		
		Dim ZoomRitu As Single
		Dim Rd As Single
		Dim Rup As Single
		Dim Lm As Single
		Dim Tm As Single
		Dim Mouse_x, Mouse_y As Single
		Dim Mouse_eventargsx As Single
		Dim Mouse_eventargsy As Single
		
		' Click position relative to the current origin, with Y flipped the same way but using the
		' height of EDrawObj.
		Mouse_eventargsx = DownX - jele3(debug_m.Eizumenid).Kitenx
		Mouse_eventargsy = VB6Compatibility.FromPixelsY(Draw_m.EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY - jele3(debug_m.Eizumenid).Kiteny
		
		Lm = VB6Compatibility.FromPixelsX(Draw_m.EDrawObj.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters) / 2
		Tm = VB6Compatibility.FromPixelsY(Draw_m.EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) / 2
		Mouse_x = DownX
		Mouse_y = VB6Compatibility.FromPixelsY(Draw_m.EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY
		
		ZoomRitu = Zoomparam
		
		If ZoomRitu < 1 Then
			
			' When SsRitu is below 0.02, the zoom is refused with a message and the window is
			' cleared.
			If SsRitu < 0.02 Then
				MsgBox(My.Resources.str1165)
				Using g As Graphics = Draw_m.EDrawObj.CreateGraphics
					g.Clear(Color.White)
				End Using
			Else
				
				'Mouse_x, Mouse_y => クリックされたx,y座標
				'Lm,Tm => 中央座標
				
				If DataEdit.D1x = Mouse_x And DataEdit.D1y = Mouse_y Then
					jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx / ZoomRitu - Mouse_x * (1 / ZoomRitu - 1)
					jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny / ZoomRitu - Mouse_y * (1 / ZoomRitu - 1)
				Else
					
					Dim S_lm As Single
					Dim S_tm As Single
					
					S_lm = DataEdit.D1x - Mouse_x
					S_tm = DataEdit.D1y - Mouse_y
					
					' Rd and Rup are the rectangle's midpoint; D1x 100 and Mouse_x 60 give S_lm 40
					' and Rd 80.
					Rd = S_lm / 2 + Mouse_x
					Rup = S_tm / 2 + Mouse_y
					
					' Lm and Tm now hold the midpoint's offset from the window centre.
					Lm = Rd - Lm
					Tm = Rup - Tm
					
					Dim SXpx, SYpx As Single
					SXpx = Math.Abs(S_lm)
					SYpx = Math.Abs(S_tm)
					
					ZoomRitu = RituSettei(SXpx, SYpx)
					
					' A factor below 0.05 falls back to 0.5, applied about the second point as for
					' a click.
					If ZoomRitu < 0.05 Then
						ZoomRitu = 0.5
						jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx / ZoomRitu - Mouse_x * (1 / ZoomRitu - 1)
						jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny / ZoomRitu - Mouse_y * (1 / ZoomRitu - 1)
					Else
						
						' D1x - S_lm/2 equals the midpoint Rd, so the origin is scaled about the
						' midpoint and then shifted by that midpoint's offset from the centre.
						jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx / ZoomRitu - (DataEdit.D1x - S_lm / 2) * (1 / ZoomRitu - 1) - Lm
						jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny / ZoomRitu - (DataEdit.D1y - S_tm / 2) * (1 / ZoomRitu - 1) - Tm
						
					End If
				End If
				
				Mode = EditMode
				
				Draw_m.EDrawObjGraphic.Clear(Color.White)
				
				' Receives the final factor, including either fallback.
				Call Zoom_x_2(ZoomRitu)
				
				' Element 0's WK_HL and WK_VR follow the same factor; the test only skips the
				' division when both are already zero.
				If jele3(0).WK_HL <> 0 Or jele3(0).WK_VR <> 0 Then
					
					jele3(0).WK_HL = jele3(0).WK_HL / ZoomRitu
					jele3(0).WK_VR = jele3(0).WK_VR / ZoomRitu
					
				End If
				
				If Draw_m.EDrawObj.ECatchHoseiX <> 0 Or Draw_m.EDrawObj.ECatchHoseiY <> 0 Then
					Draw_m.EDrawObj.ECatchHoseiX = Draw_m.EDrawObj.ECatchHoseiX / ZoomRitu
					Draw_m.EDrawObj.ECatchHoseiY = Draw_m.EDrawObj.ECatchHoseiY / ZoomRitu
				End If
			End If
		ElseIf ZoomRitu > 1 Then
			' Upper counterpart of the 0.02 limit, with its own message.
			If SsRitu > 300 Then
				
				MsgBox(My.Resources.str1406)
				Using g As Graphics = Draw_m.EDrawObj.CreateGraphics
					g.Clear(Color.White)
				End Using
			Else
				
				If DataEdit.D1x = Mouse_x And DataEdit.D1y = Mouse_y Then
					' Dividing by 1/(1-1/Z) is the same as multiplying by 1-1/Z, so a factor of 2
					' and a click 40 right of the origin move Kitenx by 20.
					jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx + Mouse_eventargsx / (1 / (1 - 1 / ZoomRitu))
					jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny + Mouse_eventargsy / (1 / (1 - 1 / ZoomRitu))
				Else
					'中央座標から次に選択される座標までの差を求める
					Dim S_Lm As Single
					Dim S_Tm As Single
					Dim SXpx As Single
					Dim SYpx As Single
					
					S_Lm = DataEdit.D1x - Mouse_x
					S_Tm = DataEdit.D1y - Mouse_y
					
					Rd = S_Lm / 2 + Mouse_x
					Rup = S_Tm / 2 + Mouse_y
					
					'中央座標を求める
					Lm = Rd - Lm + 10
					Tm = Rup - Tm - 10
					
					SXpx = Math.Abs(S_Lm)
					SYpx = Math.Abs(S_Tm)
					
					ZoomRitu = RituSettei(SXpx, SYpx)
					ZoomRitu = 1 / ZoomRitu
					
					' A factor above 20 falls back to 1.5, applied about the clicked point.
					If ZoomRitu > 20 Then
						ZoomRitu = 1.5
						jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx + Mouse_eventargsx / (1 / (1 - 1 / ZoomRitu))
						jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny + Mouse_eventargsy / (1 / (1 - 1 / ZoomRitu))
					Else
						
						jele3(debug_m.Eizumenid).Kitenx = jele3(debug_m.Eizumenid).Kitenx + Mouse_eventargsx / (1 / (1 - 1 / ZoomRitu)) - Lm
						jele3(debug_m.Eizumenid).Kiteny = jele3(debug_m.Eizumenid).Kiteny + Mouse_eventargsy / (1 / (1 - 1 / ZoomRitu)) - Tm
						
					End If
				End If
				
				Mode = EditMode
				
				Draw_m.EDrawObjGraphic.Clear(Color.White)
				
				Call Zoom_x_2(ZoomRitu)
				
				If jele3(0).WK_HL <> 0 Or jele3(0).WK_VR <> 0 Then
					
					jele3(0).WK_HL = jele3(0).WK_HL / ZoomRitu
					jele3(0).WK_VR = jele3(0).WK_VR / ZoomRitu
					
				End If
				
				If Draw_m.EDrawObj.ECatchHoseiX <> 0 Or Draw_m.EDrawObj.ECatchHoseiY <> 0 Then
					Draw_m.EDrawObj.ECatchHoseiX = Draw_m.EDrawObj.ECatchHoseiX / ZoomRitu
					Draw_m.EDrawObj.ECatchHoseiY = Draw_m.EDrawObj.ECatchHoseiY / ZoomRitu
				End If
			End If
		End If
		
	End Sub
	
	Public Property EditType() As Short
		Get
		End Get
		Set(ByVal Value As Short)
		End Set
	End Property
	
	'------------------------------------------------------------------------------
	'切り開始時カーソルを復活する
	'------------------------------------------------------------------------------
	Public Sub Catch_Shokika()
		
		' The old cursor is disposed before the SCREEN icon replaces it.
		MDIForm1.tempMouseIcon.Dispose()
		MDIForm1.tempMouseIcon = IconCursor(My.Resources.SCREEN)
		
		' The current object moves from the drawing object to E_DataEdit, which leaves the drawing
		' object without one.
		E_DataEdit = Draw_m.EDrawObj.ECurrentOBJ
		Draw_m.EDrawObj.ECurrentOBJ = Nothing
		Draw_m.EDrawObj.H_flag = Flag
		EditMode = Mode
		' Flag 2 or 4 restores the cross cursor, and Flag 10 refreshes the comments only while an
		' edit mode is set; Flag is then reset to 0, so each stored value is handled once.
		If Flag = 4 Or Flag = 2 Then
			Draw_m.EDrawObj.Cursor = Cursors.Cross
		ElseIf Flag = 10 Then
			
			If EditMode <> "" Then
				KomentReNew(2)
				E_DataEdit.komentout(16)
			End If
		End If
		Flag = 0
		
	End Sub
	
	Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)
		
		DataEdit.SeekBox_draw(X, Y)
		
	End Sub
	
	Public Sub New()
		MyBase.New()
		DataEdit = New EditData()
		Mode = EditMode
	End Sub
	
End Class
