' Lets the user arrange the selected drawing groups as repeated copies over the work sheet, and
' then applies that layout to the drawing data. On load the form measures the sheet and the
' selection's bounding box. It works out how many copies fit in a row and how many repetitions fit
' across, and it collects the groups to be arranged into the shared SeekCatchGroup list. Each row
' of settings lives in T_HaichiJouken from index 1 up, and the text boxes show the row at
' iLine_index; their TextChanged handlers write values back into that row and clamp counts against
' the computed maxima. Leaving the first tab draws a scaled preview, and the execute button
' records an undo point before Haichi_Exe moves the originals and copies them; closing the form
' empties the shared selection lists again.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class HaichiSettei
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' One row of layout settings. OfsetX and OfsetY place the row's first copy, Span is the gap
	''' between successive copies (stacked along Y by Haichi_Exe and the preview), Kosuu is the
	''' requested number of copies and MaxKosuu is the most that fit, as computed by MaxCopyValue.
	''' </summary>
	Private Structure HaichiJouken
		Dim OfsetX As Single
		Dim OfsetY As Single
		Dim Span As Single
		Dim Kosuu As Short
		Dim MaxKosuu As Short
	End Structure
	'追加(2002.2.13)
	Dim Shuuryou As Boolean 'boolean
	
	'配置要素の基本構造
	Dim T_HaichiJouken() As HaichiJouken
	
	'配置先の横方向向きかの判定
	Dim Drect As Boolean 'boolean
	
	'値の状態保持
	Dim Spanx As Single
	''' <summary>
	''' Number of repetitions of the whole row set across X; the text handler and the step buttons
	''' keep it within 0..iMaxfukusha_kai.
	''' </summary>
	Dim iFukusha_kai As Short
	''' <summary>
	''' Most repetitions that fit across the sheet width, set by MaxcopyCount.
	''' </summary>
	Dim iMaxfukusha_kai As Short
	''' <summary>
	''' Sum of all rows' Kosuu times iFukusha_kai, as computed by MaxSuuryouCount; it is the upper
	''' bound for Suuryou.
	''' </summary>
	Dim iMaxSuuryou As Integer
	''' <summary>
	''' Requested total number of copies; 0 means no limit, because the execution and preview loops
	''' stop early only when their counter equals it.
	''' </summary>
	Dim Suuryou As Integer
	
	''' <summary>
	''' Index of the row shown in the text boxes; rows start at 1 and slot 0 of T_HaichiJouken is
	''' left unused by the handlers.
	''' </summary>
	Dim iLine_index As Short
	
	''' <summary>
	''' Sheet width and height in drawing units, taken from the drawing's own work area when it has
	''' one, otherwise from the user sheet size.
	''' </summary>
	Dim sWarkX As Single
	Dim sWarkY As Single
	
	''' <summary>
	''' Drawing units per preview unit; dividing the sheet size by it gives the preview box size.
	''' </summary>
	Dim ritu As Single
	
	''' <summary>
	''' Bounding box of the selection from MaxKukei; Haichi_Exe replaces minix and miniy with the
	''' first placed row's offsets after its first move.
	''' </summary>
	Dim maxx As Single
	Dim maxy As Single
	Dim minix As Single
	Dim miniy As Single
	
	''' <summary>
	''' Width and height of that bounding box, the footprint of one copy in every fit calculation.
	''' </summary>
	Dim EleMax_HL As Single
	Dim EleMax_VR As Single
	
	Dim iMaxCpyKai As Short
	
	Dim LocalMemorySpace As Integer
	
	' 2016'07'26   FID対応
	Private Lineobj As Microsoft.VisualBasic.PowerPacks.LineShape
	
	Private HMcount As Short
	''' <summary>
	''' Tab selected before the latest change, so the change handler can tell when the first tab was
	''' left.
	''' </summary>
	Private PreviousTab As Short
	
	''' <summary>
	''' Set when a text box gains focus through a mouse press, so the following MouseDown selects
	''' all the text once more instead of leaving only a caret.
	''' </summary>
	Dim bClickAllSelectFlag_fukusha_count1 As Boolean
	Dim bClickAllSelectFlag_fukusha_count2 As Boolean
	Dim bClickAllSelectFlag_ofset_x As Boolean
	Dim bClickAllSelectFlag_ofset_y As Boolean
	Dim bClickAllSelectFlag_span_x As Boolean
	Dim bClickAllSelectFlag_span_xy As Boolean
	Dim bClickAllSelectFlag_Tsuuryou As Boolean
	
	'選択された要素の一時記憶データブロックへの転送
	Private Sub DataMoveBuff()
		
		Call M_main.GerBage()
		
		'すべて指定の場合の初期設定
		Edit_m.SeekCount = 0
		' Start from an empty selection; slot 0 of each list stays unused and entries are appended
		' from index 1.
		ReDim Edit_m.SeekCatchdata(0)
		Edit_m.SeekCountGroup = 0
		ReDim Edit_m.SeekCatchGroup(0)
		
		Dim idp As IntPtr
		Dim etm As debug_m.M_MinData
		Dim gtm As debug_m.M_GroupData
		
		Dim wkis As IntPtr
		Dim gcc As Integer
		Dim memptr As IntPtr
		' Walk the drawing's group chain from its first group through Lpafter; the loop is bounded
		' by the group count and also stops at a zero pointer.
		memptr = debug_m.Etmemory(debug_m.Eizumenid).Sog
		For gcc = 0 To debug_m.Etmemory(debug_m.Eizumenid).Gid
			If memptr.Equals(IntPtr.Zero) Then
				Exit For
			End If
			Call debug_m.GetGroup2(gtm, memptr)
			' A group with no first element is passed over; otherwise that first element decides
			' the layer test and whether the group may be arranged.
			wkis = gtm.Lpstart
			If IntPtr.Equals(wkis, IntPtr.Zero) Then
				memptr = gtm.Lpafter
			Else
				debug_m.GetMim2(etm, wkis)
				
				'-----指定レイヤ以外で有るかチェック(2008.10.01)-----
				If Not LayerDataEdit.checkLayerShow(etm.uiLayerID, debug_m.layerTableData(debug_m.Eizumenid)) Then
					memptr = gtm.Lpafter
					GoTo skipLoop
				End If
				
				' Only grouped elements can be arranged: a first element with group ID 0 aborts
				' the whole dialog and empties the collected list.
				If etm.uiGroupID <> 0 Then
					' Grow the array by one slot and append; with one group already stored UBound
					' is 1, so the next one goes to index 2.
					SeekCountGroup = UBound(SeekCatchGroup) + 1
					ReDim Preserve SeekCatchGroup(SeekCountGroup)
					SeekCatchGroup(SeekCountGroup) = memptr
				Else
					MsgBox(My.Resources.str1286, MsgBoxStyle.Exclamation)
					SeekCountGroup = 0
					ReDim SeekCatchGroup(0)
					Me.Close()
					Exit Sub
				End If
				memptr = gtm.Lpafter
			End If
skipLoop:
		Next
		
		'すべて指定の場合の初期設定
		If SeekCountGroup = 0 Then
			MsgBox(My.Resources.str1081, MsgBoxStyle.Exclamation)
			Me.Close()
		Else
		End If
		
	End Sub
	
	'配列の要素列の個別データチェンジ
	Private Sub EleDataChange(ByRef Hx As Single, ByRef Hy As Single)
		
		'座標変換
		If (DXF_m.Databuff1.uiType = 3) Then
			' For types 3, 4 and 7 only the first point is shifted; any other type also moves its
			' second point and the two Reserve values by the same offset.
			DXF_m.Databuff1.X1 = DXF_m.Databuff1.X1 + Hx
			DXF_m.Databuff1.Y1 = DXF_m.Databuff1.Y1 + Hy
		ElseIf DXF_m.Databuff1.uiType = 4 Or DXF_m.Databuff1.uiType = 7 Then
			DXF_m.Databuff1.X1 = DXF_m.Databuff1.X1 + Hx
			DXF_m.Databuff1.Y1 = DXF_m.Databuff1.Y1 + Hy
		Else
			DXF_m.Databuff1.X1 = DXF_m.Databuff1.X1 + Hx
			DXF_m.Databuff1.Y1 = DXF_m.Databuff1.Y1 + Hy
			
			DXF_m.Databuff1.X2 = DXF_m.Databuff1.X2 + Hx
			DXF_m.Databuff1.Y2 = DXF_m.Databuff1.Y2 + Hy
			
			'-----任意領域ではリザーブ変数に円弧データを再度代入してやる必要があります（１７．１０．３１）-------------------
			DXF_m.Databuff1.Reserve(0) = DXF_m.Databuff1.Reserve(0) + Hx
			DXF_m.Databuff1.Reserve(1) = DXF_m.Databuff1.Reserve(1) + Hy
		End If
		
	End Sub
	
	'配列の実行
	Private Sub Haichi_Exe()
		
		' Cumulative X shift of the current repetition; it starts at 0 and grows after each pass
		' over all rows.
		Dim Offset As Single
		Dim ofsetx As Single
		Dim ofsety As Single
		
		Dim lgCounter As Integer
		
		' 2016'08'05
		Dim SeekCatchobj As IntPtr
		
		' The move and copy calls are covered too, so any runtime error reaches the same message
		' and undo path.
		On Error GoTo MemoryExit
		
		If Edit_m.E_DataEdit.SeekData_Memory = False Then Exit Sub
		
		'全要素数（個数＊繰り返し回数）のカウントと拡張領域用メモリスペースの最大値を決定する
		Dim gcount As Integer
		Dim LopCount As Integer
		Dim HaichiSum, Fsum, i, j As Integer
		' Count placements exactly as the main loop makes them: repetitions times the sum of row
		' counts. For example, 3 repetitions of rows with 2 and 4 copies give 18.
		gcount = 0
		For LopCount = 1 To iFukusha_kai
			For Fsum = 1 To UBound(T_HaichiJouken)
				For j = 0 To (T_HaichiJouken(Fsum).Kosuu) - 1
					gcount = gcount + 1
				Next j
			Next Fsum
		Next LopCount
		' A non-zero Suuryou caps the count, and each placement handles every selected group, so
		' the total is multiplied by the group count.
		If Suuryou <> 0 And gcount > Suuryou Then gcount = Suuryou
		gcount = gcount * SeekCountGroup
		'グループメモリ不足チェック
		Dim OverFlg As Boolean
		Dim MaxOver As Boolean
		
		'拡張メモリスペースチェック
		If MemoryDataEdit.CheckDataMemorySizeOver(gcount * Runtime.InteropServices.Marshal.SizeOf(GetType(debug_m.M_GroupData)), OverFlg, MaxOver) Then
			If MaxOver = True Then
				If OverFlg = True Then
					MsgBox(My.Resources.str1333)
				Else
					MsgBox(My.Resources.str1080)
				End If
				Exit Sub
			End If
		Else
			MsgBox(My.Resources.str1333)
			Exit Sub
		End If
		
		'要素数のカウント
		If MemoryDataEdit.CheckGroupCountOver(gcount, OverFlg, MaxOver) Then
			If MaxOver = True Then
				If OverFlg = True Then
					MsgBox(My.Resources.str1333)
				Else
					MsgBox(My.Resources.str1080)
				End If
				Exit Sub
			End If
		Else
			MsgBox(My.Resources.str1333)
			Exit Sub
		End If
		
		' lgCounter counts placements, not groups; the very first placement moves the originals
		' and every later one makes copies.
		lgCounter = 0
		For LopCount = 1 To iFukusha_kai
			For Fsum = 1 To UBound(T_HaichiJouken)
				For j = 0 To (T_HaichiJouken(Fsum).Kosuu) - 1
					' Worked position: row OfsetX 10, minix 0 and Offset 55 give X 65; row OfsetY
					' 0, height 20 and Span 5 give Y 50 for the third copy (j=2).
					ofsetx = T_HaichiJouken(Fsum).OfsetX - minix + Offset
					ofsety = T_HaichiJouken(Fsum).OfsetY + (EleMax_VR + T_HaichiJouken(Fsum).Span) * j - miniy
					' Every selected group is placed with the same offset; a zero pointer in the
					' list is skipped.
					For HaichiSum = 1 To SeekCountGroup
						'選択要素が有る場合のみ
						SeekCatchobj = Edit_m.SeekCatchGroup(HaichiSum)
						If IntPtr.Equals(SeekCatchobj, IntPtr.Zero) Then
							GoTo skipLoop
						End If
						
						Dim gm As debug_m.M_GroupData
						
						debug_m.GetGroup2(gm, SeekCatchobj)
						
						'２回目以降の処理はコピー
						If lgCounter = 0 Then
							' Any move or copy failure jumps to the error block, which reverts
							' through the undo point recorded by Command1_Click.
							If MemoryDataEdit.moveGroupPos(SeekCatchobj, ofsetx, ofsety) = False Then GoTo MemoryExit
						Else
							Dim cpyobj As IntPtr
							If MemoryDataEdit.GroupPtrLinkCopy(SeekCatchobj, ofsetx, ofsety, cpyobj) = False Then GoTo MemoryExit
						End If
skipLoop:
					Next HaichiSum
					'個数のMaxXY の設定:次の配列列を描画するための配列の計算
					'１回目の描画終了時にMinX,MinYを保持
					If lgCounter = 0 Then
						minix = T_HaichiJouken(Fsum).OfsetX
						miniy = T_HaichiJouken(Fsum).OfsetY
						maxx = T_HaichiJouken(Fsum).OfsetX + EleMax_HL
						maxy = T_HaichiJouken(Fsum).OfsetY + EleMax_VR
					End If
					
					' Stop once the requested total is reached; with Suuryou 0 the counter,
					' already 1 after the first placement, never matches, so every placement runs.
					lgCounter = lgCounter + 1
					If Not lgCounter = Suuryou Then
					Else
						Exit Sub
					End If
				Next j
			Next Fsum
			'次の列の配列の開始位置
			If UBound(T_HaichiJouken) > 1 Then
				Offset = Offset + T_HaichiJouken(UBound(T_HaichiJouken)).OfsetX + EleMax_HL + Spanx - T_HaichiJouken(1).OfsetX
			Else
				Offset = Offset + EleMax_HL + Spanx
			End If
		Next LopCount
		
		Exit Sub
' dataMaxCountOverErr chooses the message; UndoOnly(2) then reverts to the state saved by
' UndoSet(2) before execution.
MemoryExit: 
		If MemoryDataEdit.dataMaxCountOverErr Then
			MsgBox(My.Resources.str1080)
		Else
			MsgBox(My.Resources.str1333)
		End If
		
		Call UndoOnly(2)
	End Sub
	
	'配列の実行
	Private Sub HaichiPreview(ByRef ritu As Single)
		Dim i As Integer
		Dim iCount As Integer
		Dim Fsum As Integer
		Dim Offset As Single
		Dim LopCount As Integer
		Dim pri_flg As Integer
		Dim HaichiSum As Short
		
		Dim i_EDrawObj As Object
		Dim i_SsRitu As Single
		
		Dim i_EDrawPicture As Object
		
		
		' Any error jumps to the restore block, so the drawing target and the scale are put back.
		On Error GoTo syuryo
		
		' Drawing is redirected to the preview box and SsRitu is set to the preview ratio; both
		' originals are saved here and restored at the end.
		i_EDrawObj = EDrawObj
		EDrawObj = Prebox
		SetObjectGraphics(EDrawObj)
		
		i_SsRitu = SsRitu
		SsRitu = ritu
		
		For LopCount = 1 To iFukusha_kai
			For Fsum = 1 To UBound(T_HaichiJouken)
				For pri_flg = 0 To (T_HaichiJouken(Fsum).Kosuu) - 1
					iCount = iCount + 1
					'復写要素の座標値設定文
					jele3(0).Kitenx = (T_HaichiJouken(Fsum).OfsetX - minix + Offset) / SsRitu
					jele3(0).Kiteny = (T_HaichiJouken(Fsum).OfsetY + (EleMax_VR + T_HaichiJouken(Fsum).Span) * pri_flg - miniy) / SsRitu
					'選択要素が有る場合のみ
					Edit_m.E_DataEdit.SeekDataDraw(0)
					' Stop after Suuryou copies; with Suuryou 0 iCount never equals it.
					If iCount = Suuryou Then
						GoTo syuryo
					End If
				Next pri_flg
				pri_flg = 1
			Next Fsum
			
			'次の列の配列の開始位置
			If UBound(T_HaichiJouken) > 1 Then
				Offset = Offset + T_HaichiJouken(UBound(T_HaichiJouken)).OfsetX + EleMax_HL + Spanx - T_HaichiJouken(1).OfsetX
			Else
				Offset = Offset + EleMax_HL + Spanx
			End If
		Next LopCount
syuryo: 
		
		EDrawObj = i_EDrawObj
		SetObjectGraphics(EDrawObj)
		SsRitu = i_SsRitu
		' Reset the offset left in jele3(0) by the loop.
		jele3(0).Kitenx = 0
		jele3(0).Kiteny = 0
		
	End Sub
	
	'最大コピー数を計算します（2002/01/01）
	Private Function MaxcopyCount() As Boolean
		Dim MaxEleCount As Integer
		Dim buffXref As Single
		Dim buffYref As Single
		Dim HaikkkoCount As Integer
		
		buffXref = EleMax_HL
		buffYref = EleMax_VR
		
		MaxcopyCount = True
		
		' A near-zero extent is treated as 1, so a flat selection does not divide by zero.
		If buffXref <= 0.001 Then buffXref = 1
		If buffYref <= 0.001 Then buffYref = 1
		
		'要素数のカウント
		MaxEleCount = UBound(T_HaichiJouken)
		' Subtracting 0.499 before CInt makes its rounding act roughly like truncation. Example:
		' sheet 210, Spanx 10, first OfsetX 0 and width 40 give 220/50 = 4.4; minus 0.499 is
		' 3.901, which rounds to 4.
		HaikkkoCount = CInt(((sWarkX + Spanx - T_HaichiJouken(1).OfsetX) / (buffXref + Spanx)) - 0.499) '配列可能数（開始要素0ｵﾌｾｯﾄ）
		' Check that the last repetition's right edge stays on the sheet. In the example 40 + 0 +
		' 50×3 = 190 ≤ 210, so 4 repetitions fit; otherwise the count is one fewer.
		If CShort(buffXref + T_HaichiJouken(1).OfsetX + (buffXref + Spanx) * (HaikkkoCount - 1)) <= sWarkX Then
			iMaxfukusha_kai = HaikkkoCount
		Else
			iMaxfukusha_kai = HaikkkoCount - 1
		End If
		' Only the first row's count decides the return value; later rows can only lower
		' iMaxfukusha_kai.
		If iMaxfukusha_kai <= 0 Then MaxcopyCount = False
		
		Dim sum As Integer
		For sum = 2 To MaxEleCount
			' For later rows the pitch also includes that row's offset from the first row. With
			' OfsetX 30 in the example, the pitch is 40+30+10 = 80 and 220/80 = 2.75 gives 2; the
			' end at 40+30+80 = 150 fits, so the maximum drops to 2.
			HaikkkoCount = CInt((sWarkX + Spanx - T_HaichiJouken(1).OfsetX) / (buffXref + T_HaichiJouken(sum).OfsetX - T_HaichiJouken(1).OfsetX + Spanx) - 0.499) '配列可能数（開始要素ｵﾌｾｯﾄ）
			If CShort(buffXref + T_HaichiJouken(sum).OfsetX + ((buffXref + T_HaichiJouken(sum).OfsetX - T_HaichiJouken(1).OfsetX + Spanx) * (HaikkkoCount - 1))) > sWarkX Then
				HaikkkoCount = HaikkkoCount - 1
			End If
			If iMaxfukusha_kai > HaikkkoCount Then
				iMaxfukusha_kai = HaikkkoCount
			End If
		Next sum
		
		Max_fc2.Text = CStr(iMaxfukusha_kai) & My.Resources.str0485
		
		Exit Function
		
	End Function
	
	'最大コピー数の設定をする/1 列のコピー数
	Private Function MaxCopyValue() As Boolean
		'boolean
		Dim buffXref As Single
		Dim buffYref As Single
		
		' An error, such as a result too large for Short, shows a message and returns False.
		On Error GoTo MaxCopyValueErr
		
		MaxCopyValue = False
		
		buffXref = EleMax_HL
		buffYref = EleMax_VR
		If buffXref <= 0.001 Then buffXref = 1
		If buffYref <= 0.001 Then buffYref = 1
		'縦の参照点で最大コピー数の再計算
		If Drect = True Then
			'X 方向に配置（横方向）
			T_HaichiJouken(iLine_index).MaxKosuu = CShort((sWarkX - T_HaichiJouken(iLine_index).OfsetX) / (buffXref + T_HaichiJouken(iLine_index).Span) - 0.499) '配列可能数（開始要素0ｵﾌｾｯﾄ）
		Else
			'Y 方向に配置 縦方向
			T_HaichiJouken(iLine_index).MaxKosuu = CShort((sWarkY - T_HaichiJouken(iLine_index).OfsetY + T_HaichiJouken(iLine_index).Span) / (buffYref + T_HaichiJouken(iLine_index).Span) - 0.499) '配列可能数（開始要素ｵﾌｾｯﾄ）
		End If
		' Worked vertical case: sheet height 297, OfsetY 0, Span 5 and height 40 give 302/45 =
		' 6.71; minus 0.499 this rounds to 6. Six copies take 6×40 + 5×5 = 265, and a seventh
		' would pass 297. True is returned only when at least one copy fits.
		If T_HaichiJouken(iLine_index).MaxKosuu > 0 Then
			Max_fc1.Text = CStr(T_HaichiJouken(iLine_index).MaxKosuu) & My.Resources.str0480
			MaxCopyValue = True
			Exit Function
		End If
		Exit Function
		
MaxCopyValueErr: 
		MsgBox(My.Resources.str1082)
		Exit Function
	End Function
	
	'最大X,Y　値の検出（配列基本図の大きさと個数を取得する）
	Private Sub MaxKukei()
		
		Dim Fl As debug_m.FloatRect
		
		getBoundingBox(True, False, True, Fl)
		
		' Bottom goes to miniy and Top to maxy, so Y grows upward; the differences give the
		' selection's width and height.
		minix = Fl.rectLeft
		miniy = Fl.Bottom
		maxx = Fl.rectRight
		maxy = Fl.Top
		
		EleMax_HL = maxx - minix
		EleMax_VR = maxy - miniy
	End Sub
	
	'全数量の計算
	Private Sub MaxSuuryouCount()
		
		On Error GoTo freeError
		
		Dim FsumKosuu As Integer
		Dim Fsum As Integer
		
		' Total = sum of row counts × repetitions; for example, rows of 2 and 4 with 3 repetitions
		' give 18. An error skips the update silently.
		FsumKosuu = 0
		For Fsum = 1 To UBound(T_HaichiJouken)
			FsumKosuu = T_HaichiJouken(Fsum).Kosuu + FsumKosuu
		Next Fsum
		iMaxSuuryou = FsumKosuu * iFukusha_kai
		LSuuryou.Text = CStr(iMaxSuuryou) & My.Resources.str0480
		
		Exit Sub
		
freeError: 
		
	End Sub
	
	'最大値の設定
	Private Function MaxWrite() As Boolean
		'1 列のコピー数を計算します
		MaxWrite = False
		' MaxcopyCount runs only when the current row has room for a copy; its own result is
		' ignored, so True means only that the row check passed.
		If MaxCopyValue = True Then
			Call MaxcopyCount() 'boolean/値セットは常に正）
			MaxWrite = True
		End If
	End Function
	
	' テキストボックスがフォーカスを得た時のテキストボックスカラーの変更　追加 '
	Private Sub Tenmetu(ByVal TLine As String, ByRef h As Boolean)
		'boolean
		
		Dim i As Integer
		Dim col As Integer
		
		On Error GoTo L17
		
		' Red marks the boxes of the focused input and black restores them on leave; the colour
		' goes through an OLE value and back, and an unknown key changes nothing.
		If h = True Then
			col = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)
		Else
			col = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
		End If
		
		Select Case TLine
			Case "ofsetx"
				For i = 0 To Eofsety.Count() - 1
					Eofsety(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "ofsety"
				For i = 0 To Eofsetx.Count() - 1
					Eofsetx(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "kankaku"
				For i = 0 To Ekankaku.Count() - 1
					Ekankaku(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "kankakux"
				For i = 0 To EKx.Count() - 1
					EKx(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "kosuu"
				For i = 0 To Ekosuu.Count() - 1
					Ekosuu(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "kaisuu"
				For i = 0 To Ekaisuu.Count() - 1
					Ekaisuu(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "suuryou"
				For i = 0 To suu.Count() - 1
					suu(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case "sousaku"
				For i = 0 To Esousaku.Count() - 1
					Esousaku(CShort(i)).BorderColor = System.Drawing.ColorTranslator.FromOle(col)
				Next i
			Case Else
				
		End Select
		
L17: 
		
	End Sub
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		'配列の実行
		UndoLayerFlag = False
		' The undo point must exist before Haichi_Exe, whose failure path reverts to it; the
		' dialog then closes with OK whether or not the layout succeeded.
		Call UndoSet(2)
		Call Haichi_Exe()
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		' Clears the help text left by the last focused input box.
		Text1.Text = ""
	End Sub
	
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		Text1.Text = ""
	End Sub
	
	'追加(2002.2.13)
	
	
	Private Sub HaichiSettei_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Load hides the form and sets Shuuryou when nothing fits; the form is closed here, once
		' it is activated.
		If Shuuryou = True Then
			Me.Close()
		End If
	End Sub
	
	Private Sub HaichiSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Text = My.Resources.str0470
		_SSTab1_TabPage1.Text = My.Resources.str0484
		_SSTab1_TabPage0.Text = My.Resources.str0471
		drect_label2.Text = My.Resources.str0472
		Command4.Text = My.Resources.str0473
		Command2.Text = My.Resources.str0474
		Label2.Text = My.Resources.str0475
		Label13.Text = My.Resources.str0476
		Label6.Text = My.Resources.str0477
		Label1.Text = My.Resources.str0478
		Label3.Text = My.Resources.str0478
		Label9.Text = My.Resources.str0478
		Max_fc1.Text = My.Resources.str0480
		LSuuryou.Text = My.Resources.str0480
		Label8.Text = My.Resources.str0479
		Max_fc2.Text = My.Resources.str0485
		Label7.Text = My.Resources.str0481
		Label10.Text = My.Resources.str0482
		Label15.Text = My.Resources.str0483
		Command3.Text = My.Resources.str0307
		
		'選択インデックスの初期化
		iLine_index = 1
		' Editing starts at row 1; the ReDim further down creates slots 0 and 1 for it.
		LineIndex.Text = CShort(iLine_index)
		
		'参照値の回復
		
		PreviousTab = CShort(SSTab1.SelectedIndex)
		
		
		ActiveControl = ofset_x
		
		bClickAllSelectFlag_fukusha_count1 = False
		bClickAllSelectFlag_fukusha_count2 = False
		bClickAllSelectFlag_ofset_x = False
		bClickAllSelectFlag_ofset_y = False
		bClickAllSelectFlag_span_x = False
		bClickAllSelectFlag_span_xy = False
		bClickAllSelectFlag_Tsuuryou = False
		
		'T_HaichiJouken の初期化
		ReDim T_HaichiJouken(iLine_index)
		
		'図形初期化
		'最大コピー数算出の為、配列の存在座標が必要
		
		'用紙の大きさをグローバル変数に セット
		' 2016'08'03
		If jele3(Eizumenid).WK_Flag <> 0 Then
			' A drawing with its own work area uses that size; otherwise the user sheet size
			' applies.
			sWarkX = jele3(Eizumenid).WK_HL
			sWarkY = jele3(Eizumenid).WK_VR
		Else
			sWarkX = ErUserWidth
			sWarkY = ErUserHeight
		End If
		
		'テキストにサイズを書き込む
		
		ritu = sWarkX / VB6Compatibility.FromPixelsX(Picture2.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters)
		
		' Use the larger of the width and height ratios so the whole sheet fits the preview. For
		' example, a 297×210 sheet in a 100×80 mm box gives 2.97 and 2.625, so ritu is 2.97 and
		' the preview is 100 by about 70.7.
		If ritu < sWarkY / VB6Compatibility.FromPixelsY(Picture2.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) Then
			ritu = sWarkY / VB6Compatibility.FromPixelsY(Picture2.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)
		End If
		
		Prebox.SetBounds(0, 0, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y) 'X,Y 座標の設定ではCanResize フラグを 倒す必要がある
		Prebox.Height = VB6Compatibility.ToPixelsY(sWarkY / ritu, VB6Compatibility.ScaleMode.Millimeters)
		Prebox.Width = VB6Compatibility.ToPixelsX(sWarkX / ritu, VB6Compatibility.ScaleMode.Millimeters)
		
		warksize.Text = CStr(sWarkX) & "x" & CStr(sWarkY)
		MaxKukei() '最大図形の大きさ計算
		' Round the displayed size to two decimals; for example, a width of 12.3456 becomes 1235
		' and shows as 12.35.
		Dim ii As Integer = CInt(EleMax_HL * 100)
		Dim jj As Integer = CInt(EleMax_VR * 100)
		
		'図形サイズの標示
		zukeisize.Text = CDbl(ii / 100) & "x" & CDbl(jj / 100)
		
		
		'最大値の設定
		If MaxWrite = False Then
			MsgBox(My.Resources.str1083)
			Shuuryou = True
			Me.Hide()
			Exit Sub
		End If
		
		'１列のコピー数が１以下の場合の処理
		If T_HaichiJouken(iLine_index).MaxKosuu = 0 Or iMaxfukusha_kai = 0 Then
			MsgBox(My.Resources.str1083)
			Shuuryou = True
			Me.Hide()
			Exit Sub
		End If
		With T_HaichiJouken(iLine_index)
			Shuuryou = False
			' Writing these boxes fires their TextChanged handlers, which parse the values back
			' into row 1, iFukusha_kai, Spanx and Suuryou and recompute the limits.
			ofset_x.Text = CStr(.OfsetX)
			ofset_y.Text = CStr(.OfsetY)
			span_xy.Text = CStr(.Span)
			fukusha_count1.Text = CStr(1)
			span_x.Text = CStr(0)
			fukusha_count2.Text = CStr(1)
			Tsuuryou.Text = CStr(0)
		End With
		
		FormMove((Me))
		
		'編集データの選択（すべて選択で初期化）
		Call DataMoveBuff()
	End Sub
	
	Private Sub HaichiSettei_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		'選択要素ポインターの初期化
		
		'すべて指定の場合の初期設定
		SeekCount = 0
		' Empty the shared lists filled by DataMoveBuff, so the collected groups do not stay
		' selected after the dialog.
		ReDim SeekCatchdata(0)
		SeekCountGroup = 0
		ReDim SeekCatchGroup(0)
		
	End Sub
	
	
	
	Private Sub fukusha_count1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count1.TextChanged
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		'データの読み取り
		'個数
		If Not Short.TryParse(fukusha_count1.Text, T_HaichiJouken(iLine_index).Kosuu) Then
			' Unparsable text clears the box, which re-enters this handler with an empty string
			' and leaves the count at 0.
			fukusha_count1.Text = ""
			T_HaichiJouken(iLine_index).Kosuu = 0
		Else
			
			' Clamp to the row's maximum and refresh the total; writing the clamped value back
			' re-enters this handler with an in-range number.
			If T_HaichiJouken(iLine_index).Kosuu > T_HaichiJouken(iLine_index).MaxKosuu Then
				T_HaichiJouken(iLine_index).Kosuu = T_HaichiJouken(iLine_index).MaxKosuu
				'全数量セット
				MaxSuuryouCount()
				MsgBox(My.Resources.str1084)
				fukusha_count1.Text = CStr(T_HaichiJouken(iLine_index).Kosuu)
			Else
				'全数量セット
				MaxSuuryouCount()
			End If
		End If
	End Sub
	
	Private Sub fukusha_count1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count1.Enter
		fukusha_count1.SelectAll()
		
		' MouseButtons is non-zero when focus came from a mouse press; that press's MouseDown
		' would drop the selection, so the flag lets MouseDown select all once more.
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_fukusha_count1 = True
		
		Text1.Text = My.Resources.str1085
		Tenmetu("kosuu", True)
	End Sub
	
	Private Sub fukusha_count1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fukusha_count1.MouseDown
		
		If bClickAllSelectFlag_fukusha_count1 Then
			fukusha_count1.SelectAll()
			bClickAllSelectFlag_fukusha_count1 = False
		End If
		
	End Sub
	
	Private Sub fukusha_count1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count1.Leave
		Tenmetu("kosuu", False)
	End Sub
	
	
	
	Private Sub fukusha_count2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count2.TextChanged
		
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		If Not Short.TryParse(fukusha_count2.Text, iFukusha_kai) Then
			fukusha_count2.Text = ""
			iFukusha_kai = 0
		Else
			
			' Same clamp as for the per-row count, here against iMaxfukusha_kai.
			If iFukusha_kai > iMaxfukusha_kai Then
				iFukusha_kai = iMaxfukusha_kai
				'全数量セット
				MaxSuuryouCount()
				MsgBox(My.Resources.str1084)
				fukusha_count2.Text = CStr(iFukusha_kai)
			Else
				'全数量セット
				MaxSuuryouCount()
			End If
		End If
	End Sub
	
	Private Sub fukusha_count2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count2.Enter
		fukusha_count2.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_fukusha_count2 = True
		
		Text1.Text = My.Resources.str1086
		Tenmetu("kaisuu", True)
	End Sub
	
	Private Sub fukusha_count2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fukusha_count2.MouseDown
		
		If bClickAllSelectFlag_fukusha_count2 Then
			fukusha_count2.SelectAll()
			bClickAllSelectFlag_fukusha_count2 = False
		End If
		
	End Sub
	
	Private Sub fukusha_count2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fukusha_count2.Leave
		Tenmetu("kaisuu", False)
	End Sub
	
	Private Sub ofset_x_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_x.TextChanged
		
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		Try
			' A lone minus sign is left alone so that a negative value can be typed.
			If ofset_x.Text = "-" Then
				Exit Sub
			End If
			
			'データの読み取り
			'オフセット
			If Not Single.TryParse(ofset_x.Text, T_HaichiJouken(iLine_index).OfsetX) Then
				T_HaichiJouken(iLine_index).OfsetX = 0
				Exit Sub
			Else
				
				'最大コピー計算
				If MaxcopyCount() = False Then
					ofset_x.Text = ""
					T_HaichiJouken(iLine_index).OfsetX = 0
					Call MaxcopyCount()
				End If
				' Keep the repetition count within 0 and the new maximum; writing the box re-runs
				' its handler.
				If iFukusha_kai > iMaxfukusha_kai Then
					iFukusha_kai = iMaxfukusha_kai
					fukusha_count2.Text = CStr(iMaxfukusha_kai)
				ElseIf iFukusha_kai < 0 Then 
					iFukusha_kai = 0
					fukusha_count2.Text = CStr(0)
				End If
			End If
		Catch ex As Exception
			T_HaichiJouken(iLine_index).OfsetX = 0
		End Try
	End Sub
	
	Private Sub ofset_x_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_x.Enter
		ofset_x.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_ofset_x = True
		
		Text1.Text = My.Resources.str1087
		Tenmetu("ofsetx", True)
	End Sub
	
	Private Sub ofset_x_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ofset_x.MouseDown
		
		If bClickAllSelectFlag_ofset_x Then
			ofset_x.SelectAll()
			bClickAllSelectFlag_ofset_x = False
		End If
		
	End Sub
	
	Private Sub ofset_x_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_x.Leave
		Dim Nofsetx As Single
		Tenmetu("ofsetx", False)
		' Text that still does not parse, such as an empty box or "-", is replaced by 0, which
		' fires TextChanged with a valid value.
		If Not Single.TryParse(ofset_x.Text, Nofsetx) Then
			ofset_x.Text = "0"
		End If
	End Sub
	
	Private Sub ofset_y_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_y.TextChanged
		
		'拡張要素編集（図形）処理
		Dim c As Short
		
		Try
			'データの読み取り
			'オフセット
			If ofset_y.Text = "-" Then
				Exit Sub
			End If
			
			If Not Single.TryParse(ofset_y.Text, T_HaichiJouken(iLine_index).OfsetY) Then
				T_HaichiJouken(iLine_index).OfsetY = 0
				Exit Sub
			Else
				'最大コピー計算
				If MaxCopyValue = False Then
					ofset_y.Text = ""
					T_HaichiJouken(iLine_index).OfsetY = 0
					Call MaxCopyValue()
				End If
				If T_HaichiJouken(iLine_index).Kosuu > T_HaichiJouken(iLine_index).MaxKosuu Then
					T_HaichiJouken(iLine_index).Kosuu = T_HaichiJouken(iLine_index).MaxKosuu
					fukusha_count1.Text = CStr(T_HaichiJouken(iLine_index).MaxKosuu)
				ElseIf T_HaichiJouken(iLine_index).Kosuu < 0 Then 
					T_HaichiJouken(iLine_index).Kosuu = 0
					fukusha_count1.Text = CStr(0)
				End If
			End If
		Catch ex As Exception
			T_HaichiJouken(iLine_index).OfsetY = 0
		End Try
	End Sub
	
	Private Sub ofset_y_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_y.Enter
		ofset_y.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_ofset_y = True
		
		Text1.Text = My.Resources.str1088
		Tenmetu("ofsety", True)
	End Sub
	
	Private Sub ofset_y_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ofset_y.MouseDown
		
		If bClickAllSelectFlag_ofset_y Then
			ofset_y.SelectAll()
			bClickAllSelectFlag_ofset_y = False
		End If
		
	End Sub
	
	Private Sub ofset_y_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ofset_y.Leave
		Dim Nofsety As Single
		
		Tenmetu("ofsety", False)
		
		If Not Single.TryParse(ofset_y.Text, Nofsety) Then
			ofset_y.Text = "0"
		End If
	End Sub
	
	Private Sub span_x_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_x.TextChanged
		
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		Try
			'データの読み取り
			'オフセット
			If span_x.Text = "" Then
				span_x.Text = ""
			End If
			
			' Spanx is the gap between repetitions; changing it recomputes iMaxfukusha_kai and
			' lowers iFukusha_kai if needed.
			If Not Single.TryParse(span_x.Text, Spanx) Then
				Spanx = 0
				Exit Sub
			Else
				
				'最大コピー計算
				MaxcopyCount()
				If iFukusha_kai > iMaxfukusha_kai Then
					iFukusha_kai = iMaxfukusha_kai
					fukusha_count2.Text = CStr(iMaxfukusha_kai)
				End If
			End If
		Catch ex As Exception
			Spanx = 0
		End Try
	End Sub
	
	Private Sub span_x_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_x.Enter
		span_x.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_span_x = True
		
		Text1.Text = My.Resources.str1089
		Tenmetu("kankakux", True)
	End Sub
	
	Private Sub span_x_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles span_x.MouseDown
		
		If bClickAllSelectFlag_span_x Then
			span_x.SelectAll()
			bClickAllSelectFlag_span_x = False
		End If
		
	End Sub
	
	Private Sub span_x_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_x.Leave
		Dim Nspanx As Single
		Tenmetu("kankakux", False)
		If Not Single.TryParse(span_x.Text, Nspanx) Then
			span_x.Text = "0"
		End If
	End Sub
	
	Private Sub span_xy_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_xy.TextChanged
		
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		Try
			'データの読み取り
			'オフセット
			If Not Single.TryParse(span_xy.Text, T_HaichiJouken(iLine_index).Span) Then
				T_HaichiJouken(iLine_index).Span = 0
				Exit Sub
			Else
				
				'最大コピー計算
				MaxCopyValue()
				If T_HaichiJouken(iLine_index).Kosuu > T_HaichiJouken(iLine_index).MaxKosuu Then
					T_HaichiJouken(iLine_index).Kosuu = T_HaichiJouken(iLine_index).MaxKosuu
					fukusha_count1.Text = CStr(T_HaichiJouken(iLine_index).MaxKosuu)
				End If
			End If
		Catch ex As Exception
			T_HaichiJouken(iLine_index).Span = 0
		End Try
	End Sub
	
	Private Sub span_xy_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_xy.Enter
		span_xy.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_span_xy = True
		
		Text1.Text = My.Resources.str1090
		Tenmetu("kankaku", True)
	End Sub
	
	Private Sub span_xy_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles span_xy.MouseDown
		
		If bClickAllSelectFlag_span_xy Then
			span_xy.SelectAll()
			bClickAllSelectFlag_span_xy = False
		End If
		
	End Sub
	
	Private Sub span_xy_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles span_xy.Leave
		Dim Nspan_xy As Single
		Tenmetu("kankaku", False)
		If Not Single.TryParse(span_xy.Text, Nspan_xy) Then
			span_xy.Text = "0" 'オフセットの設定
		End If
	End Sub
	
	Private Sub DownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton1.Click
		
		Dim c As Short
		Dim flag As Boolean
		
		flag = True
		' Save the shown values into the current row before moving; TryParse stores 0 for text it
		' cannot read.
		If iLine_index <= 1 Then flag = False
		If flag = True Then
			With T_HaichiJouken(iLine_index)
				Single.TryParse(ofset_x.Text, .OfsetX)
				Single.TryParse(ofset_y.Text, .OfsetY)
				Single.TryParse(span_xy.Text, .Span)
				Short.TryParse(fukusha_count1.Text, .Kosuu)
			End With
			iLine_index = iLine_index - 1
			LineIndex.Text = CShort(iLine_index)
			With T_HaichiJouken(iLine_index)
				' Loading the boxes fires their handlers, which write the same values back into
				' the newly selected row.
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		End If
		' Refresh both maxima for the row now shown and redisplay the repetition count.
		Call MaxWrite()
		fukusha_count2.Text = CStr(iFukusha_kai)
	End Sub
	
	Private Sub UpButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton1.Click
		
		Dim c As Short
		Dim flag As Boolean
		
		flag = True
		' Movement stops at the last row.
		If iLine_index >= UBound(T_HaichiJouken) Then flag = False
		If flag = True Then
			With T_HaichiJouken(iLine_index)
				Single.TryParse(ofset_x.Text, .OfsetX)
				Single.TryParse(ofset_y.Text, .OfsetY)
				Single.TryParse(span_xy.Text, .Span)
				Short.TryParse(fukusha_count1.Text, .Kosuu)
			End With
			iLine_index = iLine_index + 1
			LineIndex.Text = CShort(iLine_index)
			With T_HaichiJouken(iLine_index)
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		End If
		Call MaxWrite()
		fukusha_count2.Text = CStr(iFukusha_kai)
	End Sub
	
	Private Sub DownButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton2.Click
		With T_HaichiJouken(iLine_index)
			If .Kosuu <= 0 Then
				Exit Sub
			Else
				' Writing the box runs its TextChanged handler, which stores and clamps the value
				' and refreshes the total.
				.Kosuu = .Kosuu - 1
				fukusha_count1.Text = CStr(.Kosuu)
			End If
		End With
	End Sub
	
	Private Sub UpButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton2.Click
		Dim iKosuu As Integer
		' The number in the box is compared with MaxKosuu, while the stored count is the one
		' incremented.
		If Not Short.TryParse(fukusha_count1.Text, iKosuu) Then iKosuu = 0
		With T_HaichiJouken(iLine_index)
			If iKosuu >= .MaxKosuu Then
				Exit Sub
			Else
				.Kosuu = .Kosuu + 1
				fukusha_count1.Text = CStr(.Kosuu)
			End If
		End With
	End Sub
	
	Private Sub DownButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton3.Click
		' Repetitions step within 0..iMaxfukusha_kai; the box handler then refreshes the total.
		If iFukusha_kai <= 0 Then
			Exit Sub
		Else
			iFukusha_kai = iFukusha_kai - 1
			fukusha_count2.Text = CStr(iFukusha_kai)
		End If
	End Sub
	
	Private Sub UpButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton3.Click
		If iFukusha_kai >= iMaxfukusha_kai Then
			Exit Sub
		Else
			iFukusha_kai = iFukusha_kai + 1
			fukusha_count2.Text = CStr(iFukusha_kai)
		End If
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Dim c As Integer
		Dim flag As Boolean
		
		' The last remaining row cannot be deleted.
		If UBound(T_HaichiJouken) = 1 Then
			Exit Sub
		End If
		
		' Deleting the bottom row moves the edit position up to the new last row.
		If UBound(T_HaichiJouken) = iLine_index Then
			'一番下の行を削除する (配列インデックスをひとつ前にする)
			ReDim Preserve T_HaichiJouken(UBound(T_HaichiJouken) - 1)
			iLine_index = iLine_index - 1
			'データを読込む
			With T_HaichiJouken(iLine_index)
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		Else
			' Otherwise the later rows shift up one slot, so the same index now shows the row that
			' followed; for example, deleting row 2 of rows 1..3 leaves the old row 3 at index 2.
			For c = iLine_index To UBound(T_HaichiJouken) - 1
				'index の下にある列を一つ繰り上げ
				T_HaichiJouken(c) = T_HaichiJouken(c + 1)
			Next c
			ReDim Preserve T_HaichiJouken(UBound(T_HaichiJouken) - 1)
			With T_HaichiJouken(iLine_index)
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		End If
		LineIndex.Text = CShort(iLine_index)
	End Sub
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		Text1.Text = My.Resources.str1091
		Tenmetu("sousaku", True)
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		Tenmetu("sousaku", False)
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		Dim c As Short
		Dim flag As Short
		Dim fu As Short
		Dim ca As Short
		
		With T_HaichiJouken(iLine_index)
			' Save the current row first, since the boxes are about to show the new one.
			Single.TryParse(ofset_x.Text, .OfsetX)
			Single.TryParse(ofset_y.Text, .OfsetY)
			Single.TryParse(span_xy.Text, .Span)
			Short.TryParse(fukusha_count1.Text, .Kosuu)
		End With
		
		'配列の拡大
		ReDim Preserve T_HaichiJouken(UBound(T_HaichiJouken) + 1)
		
		' The new empty row goes right after the current one. Example: with rows 1..3 and row 1
		' current, the array grows to 4, rows 3 and 2 move to 4 and 3, and row 2 is cleared.
		flag = UBound(T_HaichiJouken)
		iLine_index = iLine_index + 1
		If flag = iLine_index Then
			With T_HaichiJouken(iLine_index)
				.OfsetX = 0
				T_HaichiJouken(iLine_index).OfsetY = 0
				T_HaichiJouken(iLine_index).Span = 0
				.Kosuu = 0
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		Else
			For c = flag To iLine_index + 1 Step -1
				T_HaichiJouken(c) = T_HaichiJouken(c - 1)
			Next c
			With T_HaichiJouken(iLine_index)
				.OfsetX = 0
				.OfsetY = 0
				.Span = 0
				.Kosuu = 0
				ofset_x.Text = CStr(.OfsetX)
				ofset_y.Text = CStr(.OfsetY)
				span_xy.Text = CStr(.Span)
				fukusha_count1.Text = CStr(.Kosuu)
			End With
		End If
		' MaxKosuu is not cleared above, so the MaxCopyValue call below recomputes it for the new
		' row.
		LineIndex.Text = CShort(iLine_index)
		
		'最大コピー数の設定
		MaxCopyValue() '1 列のコピー値を計算する
	End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		Text1.Text = My.Resources.str1092
		Tenmetu("sousaku", True)
	End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		Tenmetu("sousaku", False)
	End Sub
	
	Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
		
		' Leaving the first tab redraws the preview on a fresh bitmap sized to the box, after
		' disposing of the old one.
		If PreviousTab = 0 Then
			If IsNothing(Prebox.Image) = False Then
				Prebox.Image.Dispose()
			End If
			Prebox.Image = New Bitmap(Prebox.Width, Prebox.Height)
			Prebox.Visible = True
			
			HaichiPreview(ritu)
		End If
		
		'参照値の回復
		
		PreviousTab = CShort(SSTab1.SelectedIndex)
	End Sub
	
	Private Sub Tsuuryou_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tsuuryou.TextChanged
		
		'拡張要素編集（図形）処理
		
		Dim c As Short
		
		'データの読み取り
		'流通数
		If Tsuuryou.Text = "" Then
			' An empty box means no total limit.
			Suuryou = 0
		Else
			If Not Short.TryParse(Tsuuryou.Text, Suuryou) Then
				Tsuuryou.Text = CStr(0)
				Suuryou = 0
				Exit Sub
			End If
		End If
		
		' Clamp to iMaxSuuryou as last computed by MaxSuuryouCount; writing the value back re-runs
		' this handler.
		If Suuryou > iMaxSuuryou Then
			Suuryou = iMaxSuuryou
			MsgBox(My.Resources.str1084)
			Tsuuryou.Text = CStr(Suuryou)
		Else
		End If
		
	End Sub
	
	Private Sub Tsuuryou_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tsuuryou.Enter
		Tsuuryou.SelectAll()
		
		If System.Windows.Forms.Control.MouseButtons Then bClickAllSelectFlag_Tsuuryou = True
		
		Text1.Text = My.Resources.str1093
		Tenmetu("suuryou", True)
	End Sub
	
	Private Sub Tsuuryou_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tsuuryou.MouseDown
		
		If bClickAllSelectFlag_Tsuuryou Then
			Tsuuryou.SelectAll()
			bClickAllSelectFlag_Tsuuryou = False
		End If
		
	End Sub
	
	Private Sub Tsuuryou_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Tsuuryou.Leave
		Tenmetu("suuryou", False)
	End Sub
End Class
