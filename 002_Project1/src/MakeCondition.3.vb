Option Strict Off
Option Explicit On

Partial Public Class MakeCondition
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The lists follow CondSet's base settings: stations are the CFG units, tools the list that
    ''' CondSet's setBaseTool_Combo builds for the unit, blades the names in CondSet's pen grid. The
    ''' IDs handed back are these list positions, as CondSet applies them to its own combos.
    ''' </summary>
    Private Sub MakeCondition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Short

        ' SetFlag stays False unless OK_Button_Click succeeds, so closing the dialog any other way
        ' counts as a cancel.
        SetFlag = False
        Text = My.Resources.str1363
        MakeCondStation_Label.Text = My.Resources.str0674
        MakeCondTool_Label.Text = My.Resources.str0331
        MakeCondWork_Label.Text = My.Resources.str0673
        MakeCondSpeedUnit_Label.Text = "mm/s"

        MakeCondStation_ComboBox.Items.Clear()
        ' Stations are listed only when the CFG uses unit selection. Otherwise the combo stays
        ' empty and is disabled further down.
        If CFGFileData.Tool.UnitSelect Then
            For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                MakeCondStation_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.UnitData(i).Name))
            Next
        End If
        MakeCondBlade_ComboBox.Items.Clear()
        For i = 0 To CondSet.grdPEN.Rows.Count - 1
            ' Blank pen names are skipped, so a blade's position in this combo can differ from its
            ' grid row. That is why the blade ID is looked up by name, not by index.
            If CondSet.grdPEN(CondSet.grdPEN_PENNAME_Column.Index, i).Value <> "" Then
                MakeCondBlade_ComboBox.Items.Add(CondSet.grdPEN(CondSet.grdPEN_PENNAME_Column.Index, i).Value)
            End If
        Next
        MakeCondCutDir_ComboBox.Items.Clear()
        MakeCondCutDir_ComboBox.Items.Add(My.Resources.str1268)
        MakeCondCutDir_ComboBox.Items.Add(My.Resources.str1269)
        ' Choosing index 0 raises SelectedIndexChanged, which sets MakeCondCutDirID to 0.
        MakeCondCutDir_ComboBox.SelectedIndex = 0

        ' The station ID stays -1 until OK copies the combo's SelectedIndex, which is still -1
        ' when no station is listed.
        MakeCondStationID = -1
        MakeCondWorkParam = CFGFileData.Config.WorkThicknessParam.DefaultParam
        MakeCondMarkoffParam = 0
        MakeCondRepeatCutParam = 1
        MakeCond1timeZposParam = 0.1
        ' Option Strict Off lets the Single values be written to the text boxes directly. The
        ' Leave handlers later restore these same values when the entry is not numeric.
        MakeCondWork_Text.Text = MakeCondWorkParam
        MakeCondMarkoff_Text.Text = MakeCondMarkoffParam
        MakeCondRepeatCut_Text.Text = MakeCondRepeatCutParam
        MakeCond1timeZpos_Text.Text = MakeCond1timeZposParam
        ' When the CFG does not allow setting the thickness, the box shows the configured default
        ' but cannot be edited.
        MakeCondWork_Text.Enabled = CFGFileData.Config.WorkThicknessSet

        If MakeCondStation_ComboBox.Items.Count > 0 Then
            ' The items were just cleared, so this change from -1 to 0 raises
            ' SelectedIndexChanged. That runs SetMakeCondTool_Combo(1), which selects the first
            ' tool and loads that tool's defaults through SetMakeCondToolParam.
            MakeCondStation_ComboBox.SelectedIndex = 0
        Else
            MakeCondStation_ComboBox.Enabled = False
            ' With no stations, 0 is passed. The unit branch then adds nothing, and only tool
            ' names or tool numbers can fill the list.
            SetMakeCondTool_Combo(0)
        End If
        ' Setting Checked raises CheckedChanged only when the value actually changes.
        MakeCondTimes_button.Checked = True
        ' The direct call applies the enable states even when the button was already checked.
        MakeCondTimes_button_CheckedChanged(MakeCondTimes_button, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Same list as CondSet.setBaseTool_Combo: the tools of the unit (unitID is 1-based), or all
    ''' named tools, then the tool numbers when they may be chosen.
    ''' </summary>
    Private Sub SetMakeCondTool_Combo(ByVal unitID As Short)
        Dim ii As Short
        MakeCondTool_ComboBox.Items.Clear()
        If CFGFileData.Tool.UnitSelect = True Then
            ' unitID is 1-based. A value of 0, or one above the unit count, leaves the unit's part
            ' of the list empty.
            If unitID >= 1 And unitID <= CFGFileData.Tool.UnitData.Count Then
                For ii = 0 To CFGFileData.Tool.NumberOfTool - 1
                    ' SelectTool(ii) flags whether tool ii belongs to this unit. Only flagged
                    ' tools are offered.
                    If CFGFileData.Tool.UnitData(unitID - 1).SelectTool(ii) = True Then
                        MakeCondTool_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(ii).Name))
                    End If
                Next
            End If
        ElseIf CFGFileData.Tool.ToolNameSelect = True Then
            For ii = 0 To CFGFileData.Tool.NumberOfTool - 1
                MakeCondTool_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(ii).Name))
            Next
        End If
        ' Tool numbers come after the named tools, as the plain strings "1" to MaxToolNo.
        ' GetMakeCondTool resolves them through its IsNumeric branch.
        If CFGFileData.Tool.ToolNumberSelect = True Then
            For ii = 1 To CFGFileData.Tool.MaxToolNo
                MakeCondTool_ComboBox.Items.Add(ii.ToString)
            Next
        End If
        ' An empty list leaves SelectedIndex at -1, which makes OK refuse. Otherwise, selecting
        ' index 0 raises SelectedIndexChanged and reloads the tool parameters.
        If MakeCondTool_ComboBox.Items.Count > 0 Then MakeCondTool_ComboBox.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The parameters of the chosen tool: its CFG entry, or BaseToolParam for a tool number that is
    ''' not in the list (as CondSet's Leave handlers do). False when neither applies.
    ''' </summary>
    Private Function GetMakeCondTool(ByRef tool As StrTool) As Boolean
        ' The tool is found by the text shown in the combo, so names and numbers are resolved the
        ' same way. A result of -1 means no CFG tool has that name.
        Dim idx As Short = getToolDataIndexFromName(MakeCondTool_ComboBox.Text)
        If idx <> -1 Then
            tool = CFGFileData.Tool.ToolData(idx)
            Return True
        End If
        ' A tool name that happens to be numeric was already matched above. This branch is reached
        ' only by text that is not a CFG tool name.
        If CFGFileData.Tool.ToolNumberSelect = True And IsNumeric(MakeCondTool_ComboBox.Text) = True Then
            tool = CFGFileData.Tool.BaseToolParam
            Return True
        End If
        ' On False, tool is left unchanged. Every caller then skips its work.
        Return False
    End Function

    ''' <summary>
    ''' Leave check shared by the boxes, as CondSet's twins: full-width digits narrowed, other text
    ''' restores the last accepted value, numbers are cut to DecimalPoint and held to MinParam ..
    ''' MaxParam with checkParam, and the result is kept in value.
    ''' </summary>
    Private Sub CheckMakeCondText(ByVal box As System.Windows.Forms.TextBox, ByVal param As StrToolParam, ByRef value As Single)
        Dim s As String = box.Text
        Dim ovFlg As Boolean
        ' With the JP language, full-width digits are narrowed to ASCII before the numeric test.
        If AppLang = "JP" Then s = StrConv(s, VbStrConv.Narrow, 0)
        If Not IsNumeric(s) Then
            ' value still holds the last accepted entry, so non-numeric input simply reverts the
            ' box.
            box.Text = value
            Exit Sub
        End If
        Dim tmp As Single = CDbl(s)
        ' DecimalPoint acts as a scale. With 10, an entry of 2.37 becomes Floor(23.7)/10 = 2.3,
        ' and -2.37 becomes -2.4 because Floor rounds down. With 1, 3.9 becomes 3.
        tmp = Math.Floor(tmp * param.DecimalPoint) / param.DecimalPoint
        box.Text = tmp.ToString
        ' When checkParam rejects the value, ovFlg picks which bound is written back: MaxParam
        ' when set, MinParam otherwise.
        If Not CondSet.checkParam(tmp, param.MaxParam, param.MinParam, ovFlg) Then
            If ovFlg Then
                box.Text = param.MaxParam
            Else
                box.Text = param.MinParam
            End If
        End If
        ' The stored value is read back from the box, so it always matches what is shown,
        ' including any bound written over the entry.
        value = CSng(box.Text)
    End Sub

    ''' <summary>
    ''' Shows the chosen tool's defaults and enables only the fields its CFG entry sets.
    ''' </summary>
    Private Sub SetMakeCondToolParam()
        Dim tool As StrTool
        If Not GetMakeCondTool(tool) Then Exit Sub
        ' A blade can be chosen only when the tool uses blades and at least one blade name exists.
        ' The first blade is preselected so the ID is not left empty.
        MakeCondBlade_ComboBox.Enabled = tool.BladeSet And MakeCondBlade_ComboBox.Items.Count > 0
        If MakeCondBlade_ComboBox.Enabled And MakeCondBlade_ComboBox.SelectedIndex = -1 Then MakeCondBlade_ComboBox.SelectedIndex = 0
        MakeCondCutDir_ComboBox.Enabled = tool.UpDownCutSet
        ' Each tool change resets every parameter box to the new tool's defaults, replacing
        ' anything already typed in.
        SetMakeCondParamText(MakeCondSpeed_Text, tool.SpeedSet, tool.SpeedParam, MakeCondSpeedParam)
        SetMakeCondParamText(MakeCondPress_Text, tool.PressSet, tool.PressParam, MakeCondPressParam)
        SetMakeCondParamText(MakeCondZSpeed_Text, tool.ZSpeedSet, tool.ZSpeedParam, MakeCondZSpeedParam)
        SetMakeCondParamText(MakeCondRpm_Text, tool.RpmSet, tool.RpmParam, MakeCondRpmParam)
        SetMakeCondParamText(MakeCondZpos_Text, tool.ZPosSet, tool.ZPosParam, MakeCondZposParam)
        SetMakeCondParamText(MakeCondVUncut_Text, tool.VUncutSet, tool.VUncutParam, MakeCondVUncutParam)
        SetMakeCondParamText(MakeCondVOffset_Text, tool.VOffsetSet, tool.VOffsetParam, MakeCondVOffsetParam)
    End Sub

    Private Sub SetMakeCondParamText(ByVal box As System.Windows.Forms.TextBox, ByVal used As Boolean, ByVal param As StrToolParam, ByRef value As Single)
        ' value is passed ByRef, so the form field is set to the default even when the box ends up
        ' disabled.
        value = param.DefaultParam
        box.Text = value
        box.Enabled = used
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The tool is the only selection required here. Station and blade may still be unset.
        If MakeCondTool_ComboBox.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1297)
            Exit Sub
        End If
        ' A False result keeps the dialog open, and none of the IDs below are stored.
        If Not CheckRepeatSetting() Then Exit Sub
        MakeCondStationID = MakeCondStation_ComboBox.SelectedIndex
        MakeCondToolID = MakeCondTool_ComboBox.SelectedIndex
        ' The blade ID is resolved by name because the combo's positions skip blank grid rows.
        MakeCondBladeID = CondSet.getBladeIDFromName(MakeCondBlade_ComboBox.Text)
        MakeCondCutDirID = MakeCondCutDir_ComboBox.SelectedIndex
        ' SetFlag becomes True only on this path, after every ID has been stored.
        SetFlag = True
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        SetFlag = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Several cuts: the repeat count is entered and the depth per cut follows from it; one cut
    ''' depth: the depth per cut is entered and the count follows (CheckRepeatSetting).
    ''' </summary>
    Private Sub MakeCondTimes_button_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondTimes_button.CheckedChanged
        ' The two radio handlers set the same pair of boxes to opposite states. Whichever fires
        ' last leaves a consistent result.
        MakeCondRepeatCut_Text.Enabled = MakeCondTimes_button.Checked
        MakeCond1timeZpos_Text.Enabled = Not MakeCondTimes_button.Checked
    End Sub

    Private Sub MakeCond1timeZ_button_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCond1timeZ_button.CheckedChanged
        MakeCondRepeatCut_Text.Enabled = Not MakeCond1timeZ_button.Checked
        MakeCond1timeZpos_Text.Enabled = MakeCond1timeZ_button.Checked
    End Sub

    Private Sub MakeCondStation_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondStation_ComboBox.SelectedIndexChanged
        ' The 0-based station index becomes the 1-based unitID. An index of -1 gives 0, which
        ' lists no unit tools.
        SetMakeCondTool_Combo(MakeCondStation_ComboBox.SelectedIndex + 1)
    End Sub

    Private Sub MakeCondTool_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondTool_ComboBox.SelectedIndexChanged
        ' Changing the tool reloads all parameter defaults and enable states, discarding any
        ' edits.
        SetMakeCondToolParam()
    End Sub

    Private Sub MakeCondBlade_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondBlade_ComboBox.SelectedIndexChanged
        ' This keeps the ID in step with the text. OK looks it up again before closing.
        MakeCondBladeID = CondSet.getBladeIDFromName(MakeCondBlade_ComboBox.Text)
    End Sub

    Private Sub MakeCondCutDir_ComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondCutDir_ComboBox.SelectedIndexChanged
        ' The index doubles as the ID. Item 0 is the first resource string added at load.
        MakeCondCutDirID = MakeCondCutDir_ComboBox.SelectedIndex
    End Sub

    ''' <summary>
    ''' Entering a box selects its text; when a click gave the focus, that click's MouseDown selects
    ''' again (CondSet's WorkThickness_Text_Enter / _MouseDown). One pair of handlers serves every box,
    ''' with the flag of the box entered.
    ''' </summary>
    Private Sub MakeCondText_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCond1timeZpos_Text.Enter, MakeCondMarkoff_Text.Enter, MakeCondPress_Text.Enter, MakeCondRepeatCut_Text.Enter, MakeCondRpm_Text.Enter, MakeCondSpeed_Text.Enter, MakeCondVOffset_Text.Enter, MakeCondVUncut_Text.Enter, MakeCondWork_Text.Enter, MakeCondZSpeed_Text.Enter, MakeCondZpos_Text.Enter
        ' sender is late-bound under Option Strict Off. A pressed mouse button means focus came
        ' from a click, whose own MouseDown would otherwise put the caret in and undo this
        ' selection.
        sender.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then SetClickAllSelectFlag(sender, True)
    End Sub

    Private Sub MakeCondText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MakeCond1timeZpos_Text.MouseDown, MakeCondMarkoff_Text.MouseDown, MakeCondPress_Text.MouseDown, MakeCondRepeatCut_Text.MouseDown, MakeCondRpm_Text.MouseDown, MakeCondSpeed_Text.MouseDown, MakeCondVOffset_Text.MouseDown, MakeCondVUncut_Text.MouseDown, MakeCondWork_Text.MouseDown, MakeCondZSpeed_Text.MouseDown, MakeCondZpos_Text.MouseDown
        ' The flag is cleared as it is read. Only the first MouseDown after a click-entry selects
        ' all, and later clicks place the caret normally.
        If SetClickAllSelectFlag(sender, False) Then sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Sets the box's select-all flag to newValue and returns the value it had.
    ''' </summary>
    Private Function SetClickAllSelectFlag(ByVal box As Object, ByVal newValue As Boolean) As Boolean
        Dim old As Boolean
        ' Boxes are matched by control Name. An unlisted name changes nothing and returns False,
        ' so no reselect happens.
        Select Case box.Name
            Case "MakeCond1timeZpos_Text" : old = bClickAllSelectFlag_MakeCond1timeZText : bClickAllSelectFlag_MakeCond1timeZText = newValue
            Case "MakeCondMarkoff_Text" : old = bClickAllSelectFlag_MakeCondMarkoffText : bClickAllSelectFlag_MakeCondMarkoffText = newValue
            Case "MakeCondPress_Text" : old = bClickAllSelectFlag_MakeCondPressText : bClickAllSelectFlag_MakeCondPressText = newValue
            Case "MakeCondRepeatCut_Text" : old = bClickAllSelectFlag_MakeCondRepeatCutText : bClickAllSelectFlag_MakeCondRepeatCutText = newValue
            Case "MakeCondRpm_Text" : old = bClickAllSelectFlag_MakeCondRpmText : bClickAllSelectFlag_MakeCondRpmText = newValue
            Case "MakeCondSpeed_Text" : old = bClickAllSelectFlag_MakeCondSpeedText : bClickAllSelectFlag_MakeCondSpeedText = newValue
            Case "MakeCondVOffset_Text" : old = bClickAllSelectFlag_MakeCondVOffsetText : bClickAllSelectFlag_MakeCondVOffsetText = newValue
            Case "MakeCondVUncut_Text" : old = bClickAllSelectFlag_MakeCondVUncutText : bClickAllSelectFlag_MakeCondVUncutText = newValue
            Case "MakeCondWork_Text" : old = bClickAllSelectFlag_MakeCondWorkText : bClickAllSelectFlag_MakeCondWorkText = newValue
            Case "MakeCondZSpeed_Text" : old = bClickAllSelectFlag_MakeCondZSpeedText : bClickAllSelectFlag_MakeCondZSpeedText = newValue
            Case "MakeCondZpos_Text" : old = bClickAllSelectFlag_MakeCondZposText : bClickAllSelectFlag_MakeCondZposText = newValue
        End Select
        Return old
    End Function

    Private Sub MakeCondWork_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondWork_Text.Leave
        ' The thickness is checked against the CFG's thickness range and decimals. The result
        ' becomes the upper bound for the mark-off.
        CheckMakeCondText(MakeCondWork_Text, CFGFileData.Config.WorkThicknessParam, MakeCondWorkParam)
    End Sub

    ''' <summary>
    ''' The mark-off lies between 0 and the work thickness, cut to the thickness's decimals.
    ''' </summary>
    Private Sub MakeCondMarkoff_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondMarkoff_Text.Leave
        Dim param As StrToolParam = CFGFileData.Config.WorkThicknessParam
        ' This uses the thickness accepted at the moment of leaving. For example, with a thickness
        ' of 2.5, an entry of 3 is set back to 2.5.
        param.MaxParam = MakeCondWorkParam
        param.MinParam = 0
        CheckMakeCondText(MakeCondMarkoff_Text, param, MakeCondMarkoffParam)
    End Sub

    ''' <summary>
    ''' The repeat count lies between 1 and 100, the most passes CheckRepeatSetting allows.
    ''' </summary>
    Private Sub MakeCondRepeatCut_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondRepeatCut_Text.Leave
        Dim param As StrToolParam
        ' The other fields of the local structure stay at their defaults. A DecimalPoint of 1
        ' makes the count whole, so 2.7 becomes 2.
        param.MaxParam = 100
        param.MinParam = 1
        param.DecimalPoint = 1
        CheckMakeCondText(MakeCondRepeatCut_Text, param, MakeCondRepeatCutParam)
    End Sub

    Private Sub MakeCondSpeed_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondSpeed_Text.Leave
        Dim tool As StrTool
        ' The check runs only when the current tool text resolves, since the range and decimals
        ' come from that tool's CFG entry or BaseToolParam.
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondSpeed_Text, tool.SpeedParam, MakeCondSpeedParam)
    End Sub

    Private Sub MakeCondPress_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondPress_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondPress_Text, tool.PressParam, MakeCondPressParam)
    End Sub

    Private Sub MakeCondZSpeed_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondZSpeed_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondZSpeed_Text, tool.ZSpeedParam, MakeCondZSpeedParam)
    End Sub

    Private Sub MakeCondRpm_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondRpm_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondRpm_Text, tool.RpmParam, MakeCondRpmParam)
    End Sub

    Private Sub MakeCondZpos_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondZpos_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondZpos_Text, tool.ZPosParam, MakeCondZposParam)
    End Sub

    Private Sub MakeCondVUncut_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondVUncut_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondVUncut_Text, tool.VUncutParam, MakeCondVUncutParam)
    End Sub

    Private Sub MakeCondVOffset_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCondVOffset_Text.Leave
        Dim tool As StrTool
        If GetMakeCondTool(tool) Then CheckMakeCondText(MakeCondVOffset_Text, tool.VOffsetParam, MakeCondVOffsetParam)
    End Sub

End Class
