' Leave, check-state, selection and radio handlers on the CondSet form validate the milling, V-cut
' and flute fields and write them into the grdCondSet row of the current condition. Each numeric
' Leave handler follows the same path: it finds the row with FindCondSetID(lCondNo) and builds a
' fallback from the stored cell or the default. It then narrows full-width input, truncates the
' number to the field's decimal scale, clamps it to the field's bounds and copies the text back
' into the grid cell. Limits come from NowCondSetParam, or for flute pressure and Z position from
' CFGFileData tool settings. The radio handlers do nothing while CondSetDialogLoad is False.
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form
#Region "イベント＆コントロール"
	
	''' <summary>
	''' Validates the milling finish offset on focus loss and stores it in the grid. Non-numeric
	''' text reverts to the fallback, and numeric text is truncated and then clamped to the allowed
	''' range.
	''' </summary>
	Private Sub MillingFinishOffsetText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingFinishOffset_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		' Row index of the current condition lCondNo in grdCondSet; every grid read and write
		' below uses it.
		CondSetID = FindCondSetID(lCondNo)

		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_mFinishOffset_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.MillingFinishOffset.DefaultParam
		MaxParam = NowCondSetParam.MillingFinishOffset.MaxParam
		MinParam = NowCondSetParam.MillingFinishOffset.MinParam
		' An empty cell falls back to the default, converted to a string by the implicit
		' assignment.
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		' A stored value outside the bounds is also replaced by the default, so the fallback used
		' for rejected input is the stored value only when it is in range.
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = MillingFinishOffset_Text.Text
		If AppLang = "JP" Then
			' Full-width digits and signs are narrowed so that IsNumeric and CSng see half-width
			' characters when input is typed with a Japanese IME.
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		' Text that IsNumeric rejects (letters, or an empty box) restores the fallback, and the
		' grid gets that same text.
		If IsNumeric(KEY) = False Then
			MillingFinishOffset_Text.Text = Chk_str
			grdCondSet(grdCondSet_mFinishOffset_Column.Index, CondSetID).Value = MillingFinishOffset_Text.Text
		Else
			' DecimalPoint acts as a scale factor. With 100, input 1.237 becomes 123.7, Int gives
			' 123, and dividing gives 1.23.
			DecimalPoint = NowCondSetParam.MillingFinishOffset.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			' Int rounds down, not toward zero, so with scale 100 the input -1.237 becomes -124
			' and ends as -1.24.
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			MillingFinishOffset_Text.Text = KEY
			' The range check runs on the truncated value. On failure, flag picks the bound to
			' show: True writes MaxParam, False writes MinParam.
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					MillingFinishOffset_Text.Text = CStr(MaxParam)
				Else
					MillingFinishOffset_Text.Text = CStr(MinParam)
				End If
			End If
			' The grid always receives the box text after truncation and clamping, so the box and
			' the cell hold the same string.
			grdCondSet(grdCondSet_mFinishOffset_Column.Index, CondSetID).Value = MillingFinishOffset_Text.Text
		End If
	End Sub
	
	''' <summary>
	''' Does the same fallback, narrowing, truncation and clamping as the finish offset handler,
	''' using the hatch spacing limits and grid column.
	''' </summary>
	Private Sub MillingHatchSpaceText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingHatchSpace_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)

		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_mHatchSpace_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.MillingHatchSpace.DefaultParam
		MaxParam = NowCondSetParam.MillingHatchSpace.MaxParam
		MinParam = NowCondSetParam.MillingHatchSpace.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = MillingHatchSpace_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			MillingHatchSpace_Text.Text = Chk_str
			grdCondSet(grdCondSet_mHatchSpace_Column.Index, CondSetID).Value = MillingHatchSpace_Text.Text
		Else
			DecimalPoint = NowCondSetParam.MillingHatchSpace.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			MillingHatchSpace_Text.Text = KEY
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					MillingHatchSpace_Text.Text = CStr(MaxParam)
				Else
					MillingHatchSpace_Text.Text = CStr(MinParam)
				End If
			End If
			grdCondSet(grdCondSet_mHatchSpace_Column.Index, CondSetID).Value = MillingHatchSpace_Text.Text
		End If
	End Sub
	
	''' <summary>
	''' Stores the hatch-remain check box in the grid as 1 when checked and 0 when unchecked. It
	''' does nothing when no grid row matches the current condition.
	''' </summary>
	Private Sub MillingHatchRemai_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillingHatchRemain_Check.CheckStateChanged
		Dim CondSetID As Short
		Dim DrawHatchRemai As Short
		
		CondSetID = FindCondSetID(lCondNo)
		If CondSetID = -1 Then
			Exit Sub
		End If
		
		If MillingHatchRemain_Check.Checked Then
			DrawHatchRemai = 1
		Else
			DrawHatchRemai = 0
		End If
		
		grdCondSet(grdCondSet_mHatchRemain_Column.Index, CondSetID).Value = DrawHatchRemai
	End Sub
	
	''' <summary>
	''' Saves the chosen hatch type as its list index and switches the preview picture and the
	''' enabled state of the hatch-remain box.
	''' </summary>
	Private Sub MillingHatchType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingHatchType_ComboBox.SelectedIndexChanged
		Dim KEY As String
		Dim CondSetID As Short
		
		' While MillingHatchType_ChangeFlag is False, one selection event is swallowed and the
		' flag is set to True. Code that sets the flag False therefore suppresses exactly the next
		' change.
		If MillingHatchType_ChangeFlag = False Then
			MillingHatchType_ChangeFlag = True
			Exit Sub
		End If
		
		CondSetID = FindCondSetID(lCondNo)
		If CondSetID = -1 Then
			Exit Sub
		End If

		KEY = grdCondSet(grdCondSet_mHatchType_Column.Index, CondSetID).Value
		' Nothing happens when the combo text already equals the stored cell value.
		If MillingHatchType_ComboBox.Text = KEY Then
			Exit Sub
		End If
		' Index -1 means no selection, which is what SetMillingHatchType_ComboBox leaves, so
		' clearing the list never writes to the grid.
		If MillingHatchType_ComboBox.SelectedIndex = -1 Then
			Exit Sub
		End If
		
		' The first item (index 0) shows the hatching picture and disables hatch-remain. Any other
		' index enables hatch-remain and shows the contour picture.
		If MillingHatchType_ComboBox.SelectedIndex = 0 Then
			MillingHatchRemain_Check.Enabled = False
			MillingHatching_PictureBox.Visible = True
			MillingContour_PictureBox.Visible = False
		Else
			MillingHatchRemain_Check.Enabled = True
			MillingHatching_PictureBox.Visible = False
			MillingContour_PictureBox.Visible = True
		End If
		
		' The grid keeps the numeric index, so the item order added in
		' SetMillingHatchType_ComboBox decides what each stored value means.
		grdCondSet(grdCondSet_mHatchType_Column.Index, CondSetID).Value = MillingHatchType_ComboBox.SelectedIndex
		
	End Sub

	''' <summary>
	''' Refills the hatch-type list with two resource strings in a fixed order. Index 0 and 1 are
	''' the values the selection handler stores.
	''' </summary>
	Public Sub SetMillingHatchType_ComboBox()
		MillingHatchType_ComboBox.Items.Clear()
		
		MillingHatchType_ComboBox.Items.Add(My.Resources.str1425)
		MillingHatchType_ComboBox.Items.Add(My.Resources.str1426)
		
		' Leaves nothing selected. Any SelectedIndexChanged this raises is stopped in the handler
		' by the change flag or by its -1 check.
		MillingHatchType_ComboBox.SelectedIndex = -1
		
	End Sub
	
	
	''' <summary>
	''' Validates the V-cut fold width with the shared pattern against the VCutFoldW limits and grid
	''' column.
	''' </summary>
	Private Sub bClickAllSelectFlag_VCutFoldWText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldW_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_vFoldW_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.VCutFoldW.DefaultParam
		MaxParam = NowCondSetParam.VCutFoldW.MaxParam
		MinParam = NowCondSetParam.VCutFoldW.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = VCutFoldW_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			' In this branch only the text box reverts to the fallback; the grid cell is not
			' rewritten.
			VCutFoldW_Text.Text = Chk_str
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.VCutFoldW.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			VCutFoldW_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					VCutFoldW_Text.Text = CStr(MaxParam)
				Else
					VCutFoldW_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			grdCondSet(grdCondSet_vFoldW_Column.Index, CondSetID).Value = VCutFoldW_Text.Text
			
		End If
	End Sub
	
	''' <summary>
	''' Validates the single-side Z uncut value and then shows the plus or minus picture to match
	''' its sign.
	''' </summary>
	Private Sub bClickAllSelectFlag_VCutZUncutSingle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutSingle_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_vZUncutSingle_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.VCutZUncutSingle.DefaultParam
		MaxParam = NowCondSetParam.VCutZUncutSingle.MaxParam
		MinParam = NowCondSetParam.VCutZUncutSingle.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = VCutZUncutSingle_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			VCutZUncutSingle_Text.Text = Chk_str
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.VCutZUncutSingle.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			VCutZUncutSingle_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					VCutZUncutSingle_Text.Text = CStr(MaxParam)
				Else
					VCutZUncutSingle_Text.Text = CStr(MinParam)
				End If
			End If
			
			grdCondSet(grdCondSet_vZUncutSingle_Column.Index, CondSetID).Value = VCutZUncutSingle_Text.Text
			
			' The text is converted to a number for the comparison. Zero counts as non-negative,
			' so 0 shows the plus picture and -0.5 shows the minus picture.
			If VCutZUncutSingle_Text.Text >= 0 Then
				VCutSingleSetting_Plus_PictureBox.Visible = True
				VCutSingleSetting_Minus_PictureBox.Visible = False
			Else
				VCutSingleSetting_Plus_PictureBox.Visible = False
				VCutSingleSetting_Minus_PictureBox.Visible = True
			End If
			
		End If
	End Sub
	
	''' <summary>
	''' Double-side counterpart of the single-side handler: the same validation, then the
	''' double-side sign pictures.
	''' </summary>
	Private Sub bClickAllSelectFlag_VCutZUncutDouble_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutDouble_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_vZUncutDouble_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.VCutZUncutDouble.DefaultParam
		MaxParam = NowCondSetParam.VCutZUncutDouble.MaxParam
		MinParam = NowCondSetParam.VCutZUncutDouble.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = VCutZUncutDouble_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			VCutZUncutDouble_Text.Text = Chk_str
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.VCutZUncutDouble.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			VCutZUncutDouble_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					VCutZUncutDouble_Text.Text = CStr(MaxParam)
				Else
					VCutZUncutDouble_Text.Text = CStr(MinParam)
				End If
			End If
			
			grdCondSet(grdCondSet_vZUncutDouble_Column.Index, CondSetID).Value = VCutZUncutDouble_Text.Text
			
			' Uses the same sign rule as the single-side case: values of zero and above show the
			' plus picture.
			If VCutZUncutDouble_Text.Text >= 0 Then
				VCutDoubleSetting_Plus_PictureBox.Visible = True
				VCutDoubleSetting_Minus_PictureBox.Visible = False
			Else
				VCutDoubleSetting_Plus_PictureBox.Visible = False
				VCutDoubleSetting_Minus_PictureBox.Visible = True
			End If
			
		End If
	End Sub
	
	''' <summary>
	''' Validates the single-side fold width with the shared pattern against the VCutFoldWSingle
	''' limits and grid column.
	''' </summary>
	Private Sub bClickAllSelectFlag_VCutFoldWSingle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldWSingle_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_vFoldWSingle_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.VCutFoldWSingle.DefaultParam
		MaxParam = NowCondSetParam.VCutFoldWSingle.MaxParam
		MinParam = NowCondSetParam.VCutFoldWSingle.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = VCutFoldWSingle_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			VCutFoldWSingle_Text.Text = Chk_str
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.VCutFoldWSingle.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			VCutFoldWSingle_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					VCutFoldWSingle_Text.Text = CStr(MaxParam)
				Else
					VCutFoldWSingle_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			grdCondSet(grdCondSet_vFoldWSingle_Column.Index, CondSetID).Value = VCutFoldWSingle_Text.Text
			
		End If
	End Sub
	
	''' <summary>
	''' Records automatic mode (0) for the single-side fold direction column when the Auto radio
	''' becomes checked.
	''' </summary>
	Private Sub VCutFoldSingle_Auto_Radio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldSingle_Auto_Radio.CheckedChanged
		Dim CondSetID As Short
		
		' Changes made while the dialog is still loading do not write to the grid.
		If CondSetDialogLoad = False Then
			Exit Sub
		End If
		
		' The handler also fires when the button becomes unchecked, and only the checked
		' transition acts. eventSender.Checked is resolved late-bound.
		If eventSender.Checked Then
			' Sets both radios explicitly. Unchecking the partner raises its handler, which does
			' nothing because its Checked is False.
			VCutFoldSingle_Auto_Radio.Checked = True
			VCutFoldSingle_Manual_Radio.Checked = False
			
			CondSetID = FindCondSetID(lCondNo)
			If CondSetID = -1 Then
				Exit Sub
			End If
			
			grdCondSet(grdCondSet_vCutFoldSingleWay_Column.Index, CondSetID).Value = 0
		End If
	End Sub
	
	''' <summary>
	''' Records manual mode (1) for the single-side fold direction column when the Manual radio
	''' becomes checked.
	''' </summary>
	Private Sub VCutFoldSingle_Manual_Radio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldSingle_Manual_Radio.CheckedChanged
		Dim CondSetID As Short
		
		If CondSetDialogLoad = False Then
			Exit Sub
		End If
		
		If eventSender.Checked Then
			VCutFoldSingle_Auto_Radio.Checked = False
			VCutFoldSingle_Manual_Radio.Checked = True
			
			CondSetID = FindCondSetID(lCondNo)
			If CondSetID = -1 Then
				Exit Sub
			End If
			
			grdCondSet(grdCondSet_vCutFoldSingleWay_Column.Index, CondSetID).Value = 1
		End If
	End Sub
	
	''' <summary>
	''' Records automatic mode (0) for the double-side fold direction column, with the same load
	''' gate and checked-only rule.
	''' </summary>
	Private Sub VCutFoldDouble_Auto_Radio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldDouble_Auto_Radio.CheckedChanged
		Dim CondSetID As Short
		
		If CondSetDialogLoad = False Then
			Exit Sub
		End If
		
		If eventSender.Checked Then
			VCutFoldDouble_Auto_Radio.Checked = True
			VCutFoldDouble_Manual_Radio.Checked = False
			
			CondSetID = FindCondSetID(lCondNo)
			If CondSetID = -1 Then
				Exit Sub
			End If
			
			grdCondSet(grdCondSet_vCutFoldDoubleWay_Column.Index, CondSetID).Value = 0
		End If
	End Sub
	
	''' <summary>
	''' Records manual mode (1) for the double-side fold direction column, with the same load gate
	''' and checked-only rule.
	''' </summary>
	Private Sub VCutFoldDouble_Manual_Radio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldDouble_Manual_Radio.CheckedChanged
		Dim CondSetID As Short
		
		If CondSetDialogLoad = False Then
			Exit Sub
		End If
		
		If eventSender.Checked Then
			VCutFoldDouble_Auto_Radio.Checked = False
			VCutFoldDouble_Manual_Radio.Checked = True
			
			CondSetID = FindCondSetID(lCondNo)
			If CondSetID = -1 Then
				Exit Sub
			End If
			
			grdCondSet(grdCondSet_vCutFoldDoubleWay_Column.Index, CondSetID).Value = 1
		End If
	End Sub
	
	''' <summary>
	''' Validates the V-cut angle with the shared pattern against the VCutTheta limits and grid
	''' column.
	''' </summary>
	Private Sub bClickAllSelectFlag_VCutTheta_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutTheta_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_vTheta_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.VCutTheta.DefaultParam
		MaxParam = NowCondSetParam.VCutTheta.MaxParam
		MinParam = NowCondSetParam.VCutTheta.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = VCutTheta_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			VCutTheta_Text.Text = Chk_str
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.VCutTheta.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			VCutTheta_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					VCutTheta_Text.Text = CStr(MaxParam)
				Else
					VCutTheta_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			grdCondSet(grdCondSet_vTheta_Column.Index, CondSetID).Value = VCutTheta_Text.Text
			
		End If
	End Sub
	
	''' <summary>
	''' Validates flute pressure against limits from the tool configuration instead of
	''' NowCondSetParam, and writes the result to the grid.
	''' </summary>
	Private Sub FlutePressText_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FlutePress_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		Dim baseData As Short
		
		CondSetID = FindCondSetID(lCondNo)
		
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_FlutePressure_Column.Index, CondSetID).Value
		' Looks up the tool index from the name in BaseTool_Combo before the branch. Only the
		' ToolNameSelect branch uses it.
		baseData = getToolDataIndexFromName(BaseTool_Combo.Text)
		
		' When tool names are not selectable, the base tool's pressure limits, default and scale
		' apply. Otherwise the entry for the chosen tool supplies them.
		If CFGFileData.Tool.ToolNameSelect = False Then
			DefaultParam = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam
			MaxParam = CFGFileData.Tool.BaseToolParam.PressParam.MaxParam
			MinParam = CFGFileData.Tool.BaseToolParam.PressParam.MinParam
			DecimalPoint = CFGFileData.Tool.BaseToolParam.PressParam.DecimalPoint
		Else
			DefaultParam = CFGFileData.Tool.ToolData(baseData).PressParam.DefaultParam
			MaxParam = CFGFileData.Tool.ToolData(baseData).PressParam.MaxParam
			MinParam = CFGFileData.Tool.ToolData(baseData).PressParam.MinParam
			DecimalPoint = CFGFileData.Tool.ToolData(baseData).PressParam.DecimalPoint
		End If
		
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = FlutePress_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			FlutePress_Text.Text = Chk_str
			grdCondSet(grdCondSet_FlutePressure_Column.Index, CondSetID).Value = FlutePress_Text.Text
		Else
			'小数点有効数字処理
			DecimalParam = CSng(KEY)
			' DecimalPoint here comes from the tool configuration branch above, not from
			' NowCondSetParam.
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			FlutePress_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					FlutePress_Text.Text = CStr(MaxParam)
				Else
					FlutePress_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			grdCondSet(grdCondSet_FlutePressure_Column.Index, CondSetID).Value = FlutePress_Text.Text
		End If
	End Sub
	
	''' <summary>
	''' Validates the flute Z position. The text box shows a view value, while the grid stores a
	''' value converted with the work thickness read from the same row.
	''' </summary>
	Private Sub FluteZPosText_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FluteZPos_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam, DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		Dim baseData As Short
		
		CondSetID = FindCondSetID(lCondNo)
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_FluteZpos_Column.Index, CondSetID).Value
		Dim tVal As Single
		' The work thickness from the current row is the third argument to both conversions
		' between view and save values.
		tVal = grdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, CondSetID).Value

		If CFGFileData.Tool.ToolNameSelect = False Then
			DefaultParam = CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam
			' Bounds are taken crosswise from the configuration: ZPosParam.MinParam becomes
			' MaxParam and ZPosParam.MaxParam becomes MinParam. The same crossing appears in the
			' tool-specific branch.
			MaxParam = CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam
			MinParam = CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam
			DecimalPoint = CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint
		Else
			baseData = getToolDataIndexFromName(BaseTool_Combo.Text)
			DefaultParam = CFGFileData.Tool.ToolData(baseData).ZPosParam.DefaultParam
			MaxParam = CFGFileData.Tool.ToolData(baseData).ZPosParam.MinParam
			MinParam = CFGFileData.Tool.ToolData(baseData).ZPosParam.MaxParam
			DecimalPoint = CFGFileData.Tool.ToolData(baseData).ZPosParam.DecimalPoint
		End If
		
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = FluteZPos_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		' Non-numeric input shows the fallback, which is the stored cell value or the default, and
		' writes that text straight back to the grid without conversion.
		If IsNumeric(KEY) = False Then
			FluteZPos_Text.Text = Chk_str
			grdCondSet(grdCondSet_FluteZpos_Column.Index, CondSetID).Value = FluteZPos_Text.Text
		Else
			'小数点有効数字処理
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			FluteZPos_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					FluteZPos_Text.Text = CStr(MaxParam)
					
				Else
					FluteZPos_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			Dim zval As Single
			' Converts the truncated KEY to its saved form in zval. KEY is the value before the
			' first clamp, not any bound that clamp put in the text box.
			GetZPosSaveParamFromZPosViewParam(zval, CSng(Val(KEY)), tVal)
			' A second range check on the saved form. On failure, the bound is converted in place
			' to its view form and shown, so MaxParam or MinParam then holds a view value.
			If checkParam(zval, MaxParam, MinParam, flag) = False Then
				If flag = True Then
					GetZPosViewParamFromZPosSaveParam(MaxParam, MaxParam, tVal)
					FluteZPos_Text.Text = CStr(MaxParam)
				Else
					GetZPosViewParamFromZPosSaveParam(MinParam, MinParam, tVal)
					FluteZPos_Text.Text = CStr(MinParam)
				End If
			End If
			
			' The stored value is recomputed from whatever text the box finally shows, so the grid
			' cell matches the displayed value after every clamp.
			GetZPosSaveParamFromZPosViewParam(zval, CSng(Val(FluteZPos_Text.Text)), tVal)
			grdCondSet(grdCondSet_FluteZpos_Column.Index, CondSetID).Value = zval

		End If
	End Sub
	
	''' <summary>
	''' Validates the flute angle with the shared pattern against the FluteDeg limits in
	''' NowCondSetParam, writing to the grid on both the fallback and the numeric path.
	''' </summary>
	Private Sub FluteDegText_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles FluteDeg_Text.Leave
		Dim KEY, Chk_str As String
		Dim MaxParam, MinParam As Single
		Dim DefaultParam As Single
		Dim DecimalParam As Single
		Dim DecimalPoint As Short
		Dim CondSetID As Short
		
		CondSetID = FindCondSetID(lCondNo)
		
		'座標文字列チェック
		Chk_str = grdCondSet(grdCondSet_FluteDeg_Column.Index, CondSetID).Value
		DefaultParam = NowCondSetParam.FluteDeg.DefaultParam
		MaxParam = NowCondSetParam.FluteDeg.MaxParam
		MinParam = NowCondSetParam.FluteDeg.MinParam
		If Chk_str Is Nothing Then
			Chk_str = DefaultParam
		End If
		Dim flag As Boolean
		If checkParam(CSng(Val(Chk_str)), MaxParam, MinParam, flag) = False Then
			Chk_str = DefaultParam
		End If
		
		KEY = FluteDeg_Text.Text
		If AppLang = "JP" Then
			KEY = StrConv(KEY, VbStrConv.Narrow)
		End If
		
		If IsNumeric(KEY) = False Then
			FluteDeg_Text.Text = Chk_str
			grdCondSet(grdCondSet_FluteDeg_Column.Index, CondSetID).Value = FluteDeg_Text.Text
		Else
			'小数点有効数字処理
			DecimalPoint = NowCondSetParam.FluteDeg.DecimalPoint
			DecimalParam = CSng(KEY)
			DecimalParam = DecimalParam * DecimalPoint
			DecimalParam = Int(DecimalParam)
			DecimalParam = DecimalParam / DecimalPoint
			KEY = DecimalParam.ToString
			
			FluteDeg_Text.Text = KEY
			'範囲チェック
			If checkParam(CSng(Val(KEY)), MaxParam, MinParam, flag) = False Then
				If flag = True Then
					FluteDeg_Text.Text = CStr(MaxParam)
				Else
					FluteDeg_Text.Text = CStr(MinParam)
				End If
			End If
			
			'テーブル保存
			grdCondSet(grdCondSet_FluteDeg_Column.Index, CondSetID).Value = FluteDeg_Text.Text
			
		End If
	End Sub
	
#End Region
End Class
