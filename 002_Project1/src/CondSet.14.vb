' Handlers on the CondSet form check what the user types or picks for the current cutting
' condition and write it into that condition's GrdCondSet row, while lookup functions translate
' between the IDs stored in the grids and the names shown in combo boxes. Each handler first finds
' the row for lCondNo with FindCondSetID and exits on -1. Limits come from CFGFileData, from a
' named tool's data or from the base tool parameters. Speeds are shown in plotter units but stored
' in mm, so every read and write passes through the ChangeSpeedUnit conversions. The ChangeFlag
' fields let one programmatic selection change pass without being handled.
Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' Runs when the flute speed box loses focus. The speed is truncated in display units,
	''' range-checked in mm, and clamped to the nearer limit. The grid always receives the mm form
	''' of whatever the box finally shows.
	''' </summary>
	Private Sub FluteSpeed_Text_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FluteSpeed_Text.Leave
		Dim CutCondition As String
		
		Dim CutCondSetID As Short
		CutCondSetID = FindCondSetID(lCondNo)
		If CutCondSetID = -1 Then Exit Sub
		
		Dim Temp As String
		' Temp holds the stored value in mm and becomes the fallback shown when the typed text is
		' not a number.
		Temp = GrdCondSet(grdCondSet_FluteSpeed_Column.Index, CutCondSetID).Value
		Dim DefaultParam, MaxParam, MinParam As Single
		Dim ChangeFlag As Boolean
		Dim DecimalPoint As Short
		
		Dim ToolNo As Short
		ToolNo = getToolDataIndexFromName(BaseTool_Combo.Text)
		
		' With tool names selectable and a named tool in BaseTool_Combo, limits come from that
		' tool. Otherwise the base tool parameters apply.
		If Not (CFGFileData.Tool.ToolNameSelect) OrElse ToolNo = -1 Then
			DefaultParam = CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam
			MaxParam = CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam
			MinParam = CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam
			DecimalPoint = CFGFileData.Tool.BaseToolParam.SpeedParam.DecimalPoint
		Else
			DefaultParam = CFGFileData.Tool.ToolData(ToolNo).SpeedParam.DefaultParam
			MaxParam = CFGFileData.Tool.ToolData(ToolNo).SpeedParam.MaxParam
			MinParam = CFGFileData.Tool.ToolData(ToolNo).SpeedParam.MinParam
			DecimalPoint = CFGFileData.Tool.ToolData(ToolNo).SpeedParam.DecimalPoint
		End If
		
		If Temp Is Nothing Then
			' A missing stored value falls back to the default, in mm like the stored value.
			Temp = DefaultParam
		End If
		
		' A False result from checkParam is treated as out of range, so a stored value outside the
		' limits is replaced by the default before it can be used as a fallback.
		If Not (checkParam(Val(Temp), MaxParam, MinParam, ChangeFlag)) Then
			Temp = DefaultParam
		End If
		
		CutCondition = FluteSpeed_Text.Text
		' With the Japanese UI, full-width characters are narrowed first so that full-width digits
		' pass IsNumeric and CSng.
		If AppLang = "JP" Then
			CutCondition = StrConv(CutCondition, VbStrConv.Narrow)
		End If
		
		If Not IsNumeric(CutCondition) Then
			' Non-numeric input restores the fallback, converted to plotter units for display, and
			' writes that fallback back to the grid. A missing or out-of-range stored value is
			' therefore replaced by the default.
			FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(CSng(Temp))
			GrdCondSet(grdCondSet_FluteSpeed_Column.Index, CutCondSetID).Value = CSng(Temp)
		Else
			
			Dim lTempData As Single
			lTempData = CSng(CutCondition)
			' DecimalPoint is a scale factor, so this multiply, floor and divide truncates to its
			' precision rather than rounding. For example, with DecimalPoint 10, an input of 12.37
			' becomes 123.7, then 123, then 12.3.
			lTempData = lTempData * DecimalPoint
			lTempData = Math.Floor(lTempData)
			lTempData = lTempData / DecimalPoint
			
			CutCondition = lTempData.ToString
			FluteSpeed_Text.Text = CutCondition
			' The range check runs on the mm value because MaxParam and MinParam are in mm, while
			' the box keeps the truncated plotter-unit text.
			CutCondition = ChangeSpeedUnit_PlotterUnitTomm(Val(CutCondition))
			
			
			If Not (checkParam(Val(CutCondition), MaxParam, MinParam, ChangeFlag)) Then
				' ChangeFlag tells which limit was crossed: True clamps to MaxParam and False
				' clamps to MinParam. Both are converted back to plotter units for display.
				If ChangeFlag = True Then
					FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(MaxParam)
				Else
					FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(MinParam)
				End If
			End If
			
			' The grid value is converted from the final box text, so a clamped value is stored as
			' the limit itself.
			GrdCondSet(grdCondSet_FluteSpeed_Column.Index, CutCondSetID).Value = ChangeSpeedUnit_PlotterUnitTomm(FluteSpeed_Text.Text)
		End If
	End Sub
	
	''' <summary>
	''' Work thickness follows the same truncate and clamp steps as flute speed, but with no unit
	''' conversion and with limits taken from NowCondSetParam instead of the tool configuration.
	''' </summary>
	Private Sub WorkThicknessText_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles WorkThickness_Text.Leave
		Dim CutCondition As String
		
		Dim CutCondSetID As Short
		CutCondSetID = FindCondSetID(lCondNo)
		If CutCondSetID = -1 Then Exit Sub
		
		Dim Temp As String
		Temp = GrdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, CutCondSetID).Value
		Dim DefaultParam, MaxParam, MinParam As Single
		Dim ChangeFlag As Boolean
		Dim DecimalPoint As Short
		
		DefaultParam = NowCondSetParam.WorkThickness.DefaultParam
		MaxParam = NowCondSetParam.WorkThickness.MaxParam
		MinParam = NowCondSetParam.WorkThickness.MinParam
		
		If Temp Is Nothing Then
			Temp = DefaultParam
		End If
		
		If Not (checkParam(Val(Temp), MaxParam, MinParam, ChangeFlag)) Then
			Temp = DefaultParam
		End If
		
		CutCondition = WorkThickness_Text.Text
		If AppLang = "JP" Then
			CutCondition = StrConv(CutCondition, VbStrConv.Narrow)
		End If
		
		' Non-numeric input only restores the box. The grid and the Z position parameters are left
		' unchanged in this branch.
		If Not IsNumeric(CutCondition) Then
			WorkThickness_Text.Text = Temp
		Else
			
			DecimalPoint = NowCondSetParam.WorkThickness.DecimalPoint
			Dim lTempData As Single
			lTempData = CSng(CutCondition)
			lTempData = lTempData * DecimalPoint
			lTempData = Math.Floor(lTempData)
			lTempData = lTempData / DecimalPoint
			
			CutCondition = lTempData.ToString
			WorkThickness_Text.Text = CutCondition
			
			If Not (checkParam(Val(CutCondition), MaxParam, MinParam, ChangeFlag)) Then
				If ChangeFlag = True Then
					WorkThickness_Text.Text = MaxParam
				Else
					WorkThickness_Text.Text = MinParam
				End If
			End If
			
			GrdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, CutCondSetID).Value = WorkThickness_Text.Text
			' ReSetZPosParam is called after the grid is updated, with the thickness as finally
			' shown, so a clamped value is the one passed on.
			ReSetZPosParam(Val(WorkThickness_Text.Text))
		End If
	End Sub
	
	''' <summary>
	''' Rebuilds the condition name combo from grdCutConditionName in row order, leaving out rows
	''' whose name is empty. It returns False only when the grid does not exist, and leaves the
	''' combo untouched in that case.
	''' </summary>
	Private Function SetCombo_CutConditionName() As Boolean
		
		SetCombo_CutConditionName = False
		If grdCutConditionName Is Nothing Then Exit Function
		
		Dim index As Integer
		Dim maxIndex As Integer
		
		CutConditionComboBox.Items.Clear()
		maxIndex = grdCutConditionName.Rows.Count - 1
		For index = 0 To maxIndex
			If grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value <> "" Then
				CutConditionComboBox.Items.Add(grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value)
			End If
		Next 
		
		SetCombo_CutConditionName = True
	End Function
	
	Private Sub CutConditionComboBox_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CutConditionComboBox.SelectedIndexChanged
		' A False flag marks a selection change made by code. That one event is swallowed and the
		' flag is rearmed, so the next change is handled.
		If CutConditionComboBox_ChangeFlag = False Then
			CutConditionComboBox_ChangeFlag = True
			Exit Sub
		End If
		
		Dim selectIndex As Integer
		selectIndex = CutConditionComboBox.SelectedIndex
		
		' Selecting the condition that is already current does nothing.
		If selectIndex = getCutConditionComboBoxIDFromCutConditionID(lCondNo) Then Exit Sub
		
		If selectIndex = -1 Then Exit Sub
		
		Dim Row As Short
		' The last grid row is the dummy line. It is removed before the blank check and re-added
		' by AddConditionDummyLine afterwards, which keeps it last.
		Row = Conditions_DataGrid.Rows.Count - 1
		Conditions_DataGrid.Rows.RemoveAt(Row)
		If CheckCutConditionBlangk() = False Then
			' The flag is cleared before the selection is set back, so the event raised by that
			' reset exits at the top of this handler instead of switching conditions.
			CutConditionComboBox_ChangeFlag = False
			CutConditionComboBox.SelectedIndex = getCutConditionComboBoxIDFromCutConditionID(lCondNo)
			AddConditionDummyLine()
			Exit Sub
		End If
		
		' The new current condition ID is looked up by the selected name, and CutConditionSet is
		' called only after lCondNo has changed.
		lCondNo = getCutConditionIDFromName(CutConditionComboBox.Items(CutConditionComboBox.SelectedIndex))
		CutConditionSet()
		AddConditionDummyLine()
	End Sub
	
	''' <summary>
	''' Stores the unit chosen for the minimum diameter tool as a 1-based unit ID, then rebuilds the
	''' tool list for that unit.
	''' </summary>
	Private Sub MinDiameterToolUnit_ComboBox_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MinDiameterToolUnit_ComboBox.SelectedIndexChanged
		If MinDiameterToolUnit_ChangeFlag = False Then
			MinDiameterToolUnit_ChangeFlag = True
			Exit Sub
		End If
		
		
		Dim CutCondSetID As Short
		
		CutCondSetID = FindCondSetID(lCondNo)
		If CutCondSetID = -1 Then Exit Sub
		
		Dim Temp As String
		Temp = GrdCondSet(grdCondSet_MINUnit_Column.Index, CutCondSetID).Value
		' When the combo already shows the stored unit, nothing is written and the tool list is
		' kept. This covers a combo that was just filled from the grid.
		If MinDiameterToolUnit_ComboBox.Text = getUnitNameFromID(Temp) Then Exit Sub
		
		' With no unit selected, the stored unit is kept. The enable setter is still run with
		' False and then True, as on the normal path.
		If MinDiameterToolUnit_ComboBox.SelectedIndex = -1 Then
			MinDiameter_ParamEnabledSet((False))
			MinDiameter_ParamEnabledSet((True))
			Exit Sub
		End If
		
		GrdCondSet(grdCondSet_MINUnit_Column.Index, CutCondSetID).Value = getUnitIDFromName(MinDiameterToolUnit_ComboBox.Text)
		
		SetMinDiameterTool_ComboBox()
		MinDiameter_ParamEnabledSet((False))
		MinDiameter_ParamEnabledSet((True))
	End Sub
	
	''' <summary>
	''' Fills the minimum diameter tool combo. With unit selection on, it lists the tool names of
	''' the selected unit from UnitUse_ToolNameList. Otherwise it lists every configured tool name
	''' when name selection is on. Tool numbers 1 to MaxToolNo are then appended when number
	''' selection is on.
	''' </summary>
	Sub SetMinDiameterTool_ComboBox()
		Dim index As Integer
		
		MinDiameterTool_ComboBox.Items.Clear()
		
		If CFGFileData.Tool.UnitSelect = True Then
			' With unit selection on and no unit chosen, the method exits before the tool numbers
			' are added, so the combo stays empty.
			If MinDiameterToolUnit_ComboBox.SelectedIndex = -1 Then Exit Sub
			For index = 0 To UnitUse_ToolNameList(MinDiameterToolUnit_ComboBox.SelectedIndex).Count - 1
				MinDiameterTool_ComboBox.Items.Add(UnitUse_ToolNameList(MinDiameterToolUnit_ComboBox.SelectedIndex).Item(index))
			Next 
		Else
			If CFGFileData.Tool.ToolNameSelect = True Then
				For index = 0 To CFGFileData.Tool.NumberOfTool - 1
					MinDiameterTool_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(index).NAME))
				Next 
			End If
		End If
		
		If CFGFileData.Tool.ToolNumberSelect = True Then
			For index = 1 To CFGFileData.Tool.MaxToolNo
				MinDiameterTool_ComboBox.Items.Add(index.ToString)
			Next 
		End If
		
		' The list starts with nothing selected, so the user has to pick a tool.
		MinDiameterTool_ComboBox.SelectedIndex = -1
	End Sub
	
	''' <summary>
	''' Stores the chosen minimum diameter tool ID and sets the press label from the tool's
	''' PressTypeG flag. A name that is not a configured tool, such as a tool number, uses the base
	''' tool's flag. It then fills in default output parameters.
	''' </summary>
	Private Sub MinDiameterTool_ComboBox_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MinDiameterTool_ComboBox.SelectedIndexChanged
		If MinDiameterTool_ChangeFlag = False Then
			MinDiameterTool_ChangeFlag = True
			Exit Sub
		End If
		
		
		Dim CutCondSetID As Short
		
		CutCondSetID = FindCondSetID(lCondNo)
		If CutCondSetID = -1 Then Exit Sub
		
		Dim Temp As String
		Temp = GrdCondSet(grdCondSet_MINTOOL_Column.Index, CutCondSetID).Value
		' Matching text means the stored tool is already shown, so no change is written.
		If MinDiameterTool_ComboBox.Text = getToolNameFromID(Temp) Then Exit Sub
		
		If MinDiameterTool_ComboBox.SelectedIndex = -1 Then
			MinDiameter_ParamEnabledSet((False))
			MinDiameter_ParamEnabledSet((True))
			Exit Sub
		End If
		
		' The stored ID is the tool number for numeric text, or the tool's Name resource ID for a
		' named tool, as returned by getToolIDFromName.
		GrdCondSet(grdCondSet_MINTOOL_Column.Index, CutCondSetID).Value = getToolIDFromName(MinDiameterTool_ComboBox.Text)
		
		Dim ToolNo As Short
		ToolNo = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
		
		If Not (ToolNo = -1) Then
			If CFGFileData.Tool.ToolData(ToolNo).PressTypeG Then
				MinDiameterPress_Label.Text = My.Resources.str0323
				MinDiameterPressUnit_Label.Visible = True
			Else
				MinDiameterPress_Label.Text = My.Resources.str0336
				MinDiameterPressUnit_Label.Visible = False
			End If
		Else
			If CFGFileData.Tool.BaseToolParam.PressTypeG Then
				MinDiameterPress_Label.Text = My.Resources.str0323
				MinDiameterPressUnit_Label.Visible = True
			Else
				MinDiameterPress_Label.Text = My.Resources.str0336
				MinDiameterPressUnit_Label.Visible = False
			End If
		End If
		
		MinDiameter_ParamEnabledSet((False))
		MinDiameter_ParamEnabledSet((True))
		MinDiameterOutputParamDefaultSet()
	End Sub
	
	''' <summary>
	''' For each parameter the selected tool enables (blade, press, Z position, speed, Z speed), it
	''' replaces an empty or out-of-range box with the configured default. It then writes every
	''' minimum diameter parameter into the current GrdCondSet row.
	''' </summary>
	Private Sub MinDiameterOutputParamDefaultSet()
		Dim ToolNo As Short
		Dim ParamChangeFlag As Boolean
		
		ToolNo = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
		
		' A configured tool name uses its own ToolData limits. A numeric tool number, allowed only
		' with number selection on, uses BaseToolParam limits. Any other text leaves the boxes as
		' they are.
		If Not (ToolNo = -1) Then
			If CFGFileData.Tool.ToolData(ToolNo).BladeSet = True Then
				If MinDiameterBlade_Combo.SelectedIndex = -1 Then
					' With blades enabled and none chosen, the first blade in the list is
					' selected.
					MinDiameterBlade_Combo.SelectedIndex = 0
				End If
			End If
			
			If CFGFileData.Tool.ToolData(ToolNo).PressSet = True Then
				ParamChangeFlag = False
				' The test is true only when Text is Nothing. Nothing, an empty box, or a value
				' outside the limits each trigger the reset to the default.
				If (Not MinDiameterPress_Text.Text Is Nothing) = False Then
					ParamChangeFlag = True
				ElseIf MinDiameterPress_Text.Text = "" Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterPress_Text.Text) > CFGFileData.Tool.ToolData(ToolNo).PressParam.MaxParam Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterPress_Text.Text) < CFGFileData.Tool.ToolData(ToolNo).PressParam.MinParam Then 
					ParamChangeFlag = True
				End If
				If ParamChangeFlag = True Then
					MinDiameterPress_Text.Text = CFGFileData.Tool.ToolData(ToolNo).PressParam.DefaultParam.ToString
				End If
			End If
			
			If CFGFileData.Tool.ToolData(ToolNo).ZPosSet = True Then
				ParamChangeFlag = False
				If (Not MinDiameterZPos_Text.Text Is Nothing) = False Then
					ParamChangeFlag = True
				ElseIf MinDiameterZPos_Text.Text = "" Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterZPos_Text.Text) > CFGFileData.Tool.ToolData(ToolNo).ZPosParam.MaxParam Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterZPos_Text.Text) < CFGFileData.Tool.ToolData(ToolNo).ZPosParam.MinParam Then 
					ParamChangeFlag = True
				End If
				If ParamChangeFlag = True Then
					MinDiameterZPos_Text.Text = CFGFileData.Tool.ToolData(ToolNo).ZPosParam.DefaultParam.ToString
				End If
			End If
			
			If CFGFileData.Tool.ToolData(ToolNo).SpeedSet = True Then
				ParamChangeFlag = False
				If (Not MinDiameterSpeed_Text.Text Is Nothing) = False Then
					ParamChangeFlag = True
				ElseIf MinDiameterSpeed_Text.Text = "" Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterSpeed_Text.Text) > ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(ToolNo).SpeedParam.MaxParam) Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterSpeed_Text.Text) < ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(ToolNo).SpeedParam.MinParam) Then 
					ParamChangeFlag = True
				End If
				If ParamChangeFlag = True Then
					MinDiameterSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(ToolNo).SpeedParam.DefaultParam).ToString
				End If
			End If
			
			If CFGFileData.Tool.ToolData(ToolNo).ZSpeedSet = True Then
				ParamChangeFlag = False
				If (Not MinDiameterZSpeed_Text.Text Is Nothing) = False Then
					ParamChangeFlag = True
				ElseIf MinDiameterZSpeed_Text.Text = "" Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterZSpeed_Text.Text) > CFGFileData.Tool.ToolData(ToolNo).ZSpeedParam.MaxParam Then 
					ParamChangeFlag = True
				ElseIf Val(MinDiameterZSpeed_Text.Text) < CFGFileData.Tool.ToolData(ToolNo).ZSpeedParam.MinParam Then 
					ParamChangeFlag = True
				End If
				If ParamChangeFlag = True Then
					MinDiameterZSpeed_Text.Text = CFGFileData.Tool.ToolData(ToolNo).ZSpeedParam.DefaultParam.ToString
				End If
			End If
		ElseIf CFGFileData.Tool.ToolNumberSelect Then 
			If IsNumeric(MinDiameterTool_ComboBox.Text) = True Then
				If CFGFileData.Tool.BaseToolParam.PressSet = True Then
					ParamChangeFlag = False
					If (Not MinDiameterPress_Text.Text Is Nothing) = False Then
						ParamChangeFlag = True
					ElseIf MinDiameterPress_Text.Text = "" Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterPress_Text.Text) > CFGFileData.Tool.BaseToolParam.PressParam.MaxParam Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterPress_Text.Text) < CFGFileData.Tool.BaseToolParam.PressParam.MinParam Then 
						ParamChangeFlag = True
					End If
					If ParamChangeFlag = True Then
						MinDiameterPress_Text.Text = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam.ToString
					End If
				End If
				
				If CFGFileData.Tool.BaseToolParam.ZPosSet = True Then
					ParamChangeFlag = False
					If (Not MinDiameterZPos_Text.Text Is Nothing) = False Then
						ParamChangeFlag = True
					ElseIf MinDiameterZPos_Text.Text = "" Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterZPos_Text.Text) > CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterZPos_Text.Text) < CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam Then 
						ParamChangeFlag = True
					End If
					If ParamChangeFlag = True Then
						MinDiameterZPos_Text.Text = CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam.ToString
					End If
				End If
				
				If CFGFileData.Tool.BaseToolParam.SpeedSet = True Then
					ParamChangeFlag = False
					If (Not MinDiameterSpeed_Text.Text Is Nothing) = False Then
						ParamChangeFlag = True
					ElseIf MinDiameterSpeed_Text.Text = "" Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterSpeed_Text.Text) > ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam) Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterSpeed_Text.Text) < ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam) Then 
						ParamChangeFlag = True
					End If
					If ParamChangeFlag = True Then
						MinDiameterSpeed_Text.Text =ChangeSpeedUnit_mmToPlotterUnit( CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam).ToString
					End If
				End If
				
				If CFGFileData.Tool.BaseToolParam.ZSpeedSet = True Then
					ParamChangeFlag = False
					If (Not MinDiameterZSpeed_Text.Text Is Nothing) = False Then
						ParamChangeFlag = True
					ElseIf MinDiameterZSpeed_Text.Text = "" Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterZSpeed_Text.Text) > CFGFileData.Tool.BaseToolParam.ZSpeedParam.MaxParam Then 
						ParamChangeFlag = True
					ElseIf Val(MinDiameterZSpeed_Text.Text) < CFGFileData.Tool.BaseToolParam.ZSpeedParam.MinParam Then 
						ParamChangeFlag = True
					End If
					If ParamChangeFlag = True Then
						MinDiameterZSpeed_Text.Text = CFGFileData.Tool.BaseToolParam.ZSpeedParam.DefaultParam.ToString
					End If
				End If
			End If
		End If
		
		
		Dim CutCondSetID As Short
		
		CutCondSetID = FindCondSetID(lCondNo)
		' The row is written from the boxes whether or not they were reset above. The blade is
		' stored by ID, and the press is stored as its raw text.
		GrdCondSet(grdCondSet_MINRCUTTERID_Column.Index, CutCondSetID).Value = getBladeIDFromName(MinDiameterBlade_Combo.Text)
		
		GrdCondSet(grdCondSet_MINPRESS_Column.Index, CutCondSetID).Value = MinDiameterPress_Text.Text
		
		
		Dim CutPosition As Single
		Dim WorkThickness As Single
		
		' An empty box counts as 0 for both the Z position and the thickness, so Single.Parse is
		' not given empty text.
		If MinDiameterZPos_Text.Text = "" Then
			CutPosition = 0
		Else
			CutPosition = Single.Parse(MinDiameterZPos_Text.Text)
		End If
		If WorkThickness_Text.Text = "" Then
			WorkThickness = 0
		Else
			WorkThickness = Single.Parse(WorkThickness_Text.Text)
		End If
		
		Dim ZPosParameter As Single
		ZPosParameter = Nothing
		
		' The Z position shown is turned into the stored form using the work thickness. This is
		' why the thickness box must hold a number before this step.
		GetZPosSaveParamFromZPosViewParam(ZPosParameter, CutPosition, WorkThickness)
		
		GrdCondSet(grdCondSet_MINRZPOS_Column.Index, CutCondSetID).Value = ZPosParameter
		
		
		' An empty speed box stores 0. Otherwise the plotter-unit value is converted to mm before
		' it is stored.
		If MinDiameterSpeed_Text.Text = "" Then
			GrdCondSet(grdCondSet_MINRSPEED_Column.Index, CutCondSetID).Value = 0
		Else
			GrdCondSet(grdCondSet_MINRSPEED_Column.Index, CutCondSetID).Value = ChangeSpeedUnit_PlotterUnitTomm(CSng(MinDiameterSpeed_Text.Text))
		End If
		
		GrdCondSet(grdCondSet_MINRZSPEED_Column.Index, CutCondSetID).Value = MinDiameterZSpeed_Text.Text
	End Sub
	
	''' <summary>
	''' Stores the chosen blade by its PENNO ID. Nothing is written when the combo already matches
	''' the stored blade or has no selection.
	''' </summary>
	Private Sub MinDiameterBlade_Combo_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MinDiameterBlade_Combo.SelectedIndexChanged
		Dim CutCondSetID As Short
		
		CutCondSetID = FindCondSetID(lCondNo)
		If CutCondSetID = -1 Then Exit Sub
		
		Dim Temp As String
		Temp = GrdCondSet(grdCondSet_MINRCUTTERID_Column.Index, CutCondSetID).Value
		If MinDiameterBlade_Combo.Text = getBladeNameFromID(Temp) Then Exit Sub
		
		If MinDiameterBlade_Combo.SelectedIndex = -1 Then
			Exit Sub
		End If
		
		GrdCondSet(grdCondSet_MINRCUTTERID_Column.Index, CutCondSetID).Value = getBladeIDFromName(MinDiameterBlade_Combo.Text)
	End Sub
	
	''' <summary>
	''' Returns the name for a condition ID. IDs -1 and -2 map to fixed resource strings. Any other
	''' ID is looked up in grdCutConditionName, and the first matching row wins. An unknown ID or a
	''' missing grid gives an empty string.
	''' </summary>
	Function getCutConditionNameFromID(ByVal cutConditionID As Short) As String
		Dim rtnCode As String
		Dim index As Integer
		
		rtnCode = ""
		If grdCutConditionName Is Nothing Then Return rtnCode
		
		If cutConditionID = -1 Then
			rtnCode = My.Resources.str0811
		ElseIf cutConditionID = -2 Then 
			rtnCode = My.Resources.str1465
		Else
			For index = 0 To grdCutConditionName.Rows.Count - 1
				If grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, index).Value = cutConditionID Then
					rtnCode = grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value
					Exit For
				End If
			Next 
		End If
		getCutConditionNameFromID = rtnCode
	End Function
	
	''' <summary>
	''' Reverse of getCutConditionNameFromID over grid rows only. It returns the ID of the first row
	''' with that name, or -1 when there is no match or no grid.
	''' </summary>
	Function getCutConditionIDFromName(ByVal cutConditionName As String) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = -1
		If grdCutConditionName Is Nothing Then Return rtnCode
		
		For index = 0 To grdCutConditionName.Rows.Count - 1
			If grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value = cutConditionName Then
				rtnCode = grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, index).Value
				Exit For
			End If
		Next 
		getCutConditionIDFromName = rtnCode
	End Function
	
	''' <summary>
	''' Converts a condition ID into its position in CutConditionComboBox by counting the non-empty
	''' names before the matching row. For example, if the rows are named A, an empty name, and C,
	''' then C gives 1. The result is -1 when the name is empty or is not in the grid, which
	''' includes the resource names used for IDs -1 and -2 unless a row carries the same text.
	''' </summary>
	Function getCutConditionComboBoxIDFromCutConditionID(ByVal cutConditionID As Short) As Short
		Dim rtnCode As Short
		Dim index As Integer
		Dim conditionName As String
		Dim comboIndex As Integer
		
		rtnCode = -1
		comboIndex = 0
		conditionName = getCutConditionNameFromID(cutConditionID)
		If conditionName = "" Then Return rtnCode
		
		If grdCutConditionName Is Nothing Then Return rtnCode
		
		' The result counts only rows with a non-empty name, matching the combo, because
		' SetCombo_CutConditionName skips rows with an empty name.
		For index = 0 To grdCutConditionName.Rows.Count - 1
			If grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value = conditionName Then
				rtnCode = comboIndex
				Exit For
			End If
			If grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, index).Value <> "" Then
				comboIndex = comboIndex + 1
			End If
		Next 
		getCutConditionComboBoxIDFromCutConditionID = rtnCode
	End Function
	
	''' <summary>
	''' Unit IDs are 1-based positions in UnitData. For example, ID 3 reads UnitData(2). The result
	''' is empty when unit selection is off or the ID is outside 1 to NumberOfUnit.
	''' </summary>
	Function getUnitNameFromID(ByVal unitID As Short) As String
		Dim rtnCode As String
		Dim val_Renamed As Short
		
		
		rtnCode = ""
		
		If CFGFileData.Tool.UnitSelect = False Then Return rtnCode
		If unitID < 1 Then Return rtnCode
		If unitID > CFGFileData.Tool.NumberOfUnit Then Return rtnCode
		
		
		val_Renamed = CFGFileData.Tool.UnitData(unitID - 1).Name
		rtnCode = GetStrResID(val_Renamed)
		getUnitNameFromID = rtnCode
	End Function
	
	''' <summary>
	''' With number selection on, an ID from 1 to MaxToolNo is returned as its number text and takes
	''' precedence over a named tool with the same value. Otherwise the ID is matched against each
	''' ToolData Name resource ID, and the matching resource string is returned. Unmatched IDs give
	''' an empty string.
	''' </summary>
	Function getToolNameFromID(ByVal toolID As Short) As String
		Dim rtnCode As String
		Dim index As Integer
		Dim val_Renamed As Short
		
		rtnCode = ""
		If toolID < 1 Then Return rtnCode
		
		If CFGFileData.Tool.ToolNumberSelect = True Then
			If toolID <= CFGFileData.Tool.MaxToolNo Then
				rtnCode = toolID.ToString
				GoTo getToolNameFromID_Exit
			End If
		End If
		
		If CFGFileData.Tool.ToolNameSelect = True Then
			For index = 0 To (CFGFileData.Tool.NumberOfTool - 1)
				If CFGFileData.Tool.ToolData(index).Name = toolID Then
					val_Renamed = CFGFileData.Tool.ToolData(index).Name
					rtnCode = GetStrResID(val_Renamed)
					Exit For
				End If
			Next 
		End If
		
getToolNameFromID_Exit: 
		getToolNameFromID = rtnCode
		
	End Function
	
	''' <summary>
	''' Returns the PENNAME of the first grdPEN row whose PENNO equals the ID. IDs below 1, a
	''' missing grid, or no match give an empty string.
	''' </summary>
	Function getBladeNameFromID(ByVal BladeID As Short) As String
		Dim rtnCode As String
		Dim index As Integer
		
		rtnCode = ""
		If grdPEN Is Nothing Then Return rtnCode
		If BladeID < 1 Then Return rtnCode
		
		For index = 0 To (grdPEN.Rows.Count - 1)
			If grdPEN(grdPEN_PENNO_Column.Index, index).Value = BladeID Then
				rtnCode = grdPEN(grdPEN_PENNAME_Column.Index, index).Value
				Exit For
			End If
		Next 
		getBladeNameFromID = rtnCode
	End Function
	
	''' <summary>
	''' Same search as getBladeNameFromID, but it returns the grdPEN row index, or -1 when nothing
	''' matches.
	''' </summary>
	Function getgrdPENIndexFromBladeID(ByVal BladeID As Short) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = -1
		If grdPEN Is Nothing Then Return rtnCode
		If BladeID < 1 Then Return rtnCode
		
		For index = 0 To grdPEN.Rows.Count - 1
			If grdPEN(grdPEN_PENNO_Column.Index, index).Value = BladeID Then
				rtnCode = index
				Exit For
			End If
		Next 
		getgrdPENIndexFromBladeID = rtnCode
	End Function
	
	''' <summary>
	''' Returns the 1-based position of the unit whose resource string equals the name. Empty or
	''' unknown names give 0, since Exit Function leaves the default return value.
	''' </summary>
	Function getUnitIDFromName(ByVal unitName As String) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = 0
		If unitName = "" Then Exit Function
		
		For index = 0 To CFGFileData.Tool.NumberOfUnit - 1
			If unitName = GetStrResID(CFGFileData.Tool.UnitData(index).Name) Then
				rtnCode = CShort(index + 1)
				Exit For
			End If
		Next 
		getUnitIDFromName = rtnCode
	End Function
	
	''' <summary>
	''' Same search as getUnitIDFromName, but it returns the unit's Name resource ID instead of its
	''' position, and 0 when nothing matches.
	''' </summary>
	Function getUnitResIDFromName(ByVal unitName As String) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = 0
		If unitName = "" Then Exit Function
		
		For index = 0 To CFGFileData.Tool.NumberOfUnit - 1
			If unitName = GetStrResID(CFGFileData.Tool.UnitData(index).Name) Then
				rtnCode = CFGFileData.Tool.UnitData(index).Name
				Exit For
			End If
		Next 
		getUnitResIDFromName = rtnCode
	End Function
	
	''' <summary>
	''' Numeric text is a tool number and is returned only with number selection on and a value no
	''' greater than MaxToolNo. Other text is matched against tool resource names and returns that
	''' tool's Name resource ID. Everything else gives 0.
	''' </summary>
	Function getToolIDFromName(ByVal toolName As String) As Short
		Dim rtnCode As Short
		Dim index As Integer
		Dim ToolMax As Short
		
		rtnCode = 0
		If toolName = "" Then Exit Function
		
		If IsNumeric(toolName) Then
			If CFGFileData.Tool.ToolNumberSelect = True Then
				ToolMax = Short.Parse(toolName)
				If ToolMax <= CFGFileData.Tool.MaxToolNo Then
					rtnCode = ToolMax
				End If
			End If
		Else
			For index = 0 To CFGFileData.Tool.NumberOfTool - 1
				If toolName = GetStrResID(CFGFileData.Tool.ToolData(index).Name) Then
					rtnCode = CFGFileData.Tool.ToolData(index).Name
					Exit For
				End If
			Next 
		End If
		getToolIDFromName = rtnCode
	End Function
	
	''' <summary>
	''' Maps an SPID to a ToolData index, or -1. With number selection on, SPIDs from 1 to MaxToolNo
	''' are tool numbers and always give -1, even if a named tool has the same SPID.
	''' </summary>
	Function getToolDataIndexFromSPID(ByVal SPID As Short) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = -1
		If SPID < 1 Then Return rtnCode
		If CFGFileData.Tool.ToolNumberSelect = True Then
			If SPID <= CFGFileData.Tool.MaxToolNo Then GoTo getToolDataIndexFromSPID_Exit
		End If
		If CFGFileData.Tool.ToolNameSelect = True Then
			For index = 0 To CFGFileData.Tool.NumberOfTool - 1
				If CFGFileData.Tool.ToolData(index).SPID = SPID Then
					rtnCode = index
					Exit For
				End If
			Next 
		End If
getToolDataIndexFromSPID_Exit: 
		getToolDataIndexFromSPID = rtnCode
	End Function
	
	''' <summary>
	''' Returns the first ToolData index whose StatusToolID matches. Zero is a valid ID, while
	''' negative IDs and no match give -1.
	''' </summary>
	Function getToolDataIndexFromStatusToolID(ByVal StatusToolID As Short) As Short
		Dim rtnCode As Short
		Dim index As Integer
		
		rtnCode = -1
		If StatusToolID < 0 Then Return rtnCode
		
		
		For index = 0 To CFGFileData.Tool.NumberOfTool - 1
			If CFGFileData.Tool.ToolData(index).StatusToolID = StatusToolID Then
				rtnCode = index
				Exit For
			End If
		Next 
		getToolDataIndexFromStatusToolID = rtnCode
	End Function
	
#End Region 
End Class
