' Lets the user assign a unit and a tool to each of six numbered rows, and writes the chosen IDs
' into INIFileData.Plotter.Station and INIFileData.Plotter.Tool. On load, DataInit fills every
' unit and tool combo from CFGFileData.Tool. It then preselects either the saved INIFileData
' values or the CFGFileData.Tool.PenNoTool defaults. Choosing a unit runs that row's
' SelectedIndexChanged handler, which calls setToolNameN_Combo to rebuild the row's tool list from
' the unit's SelectTool flags. OK runs DataChk before DataSet, so nothing is written unless every
' row has a listed unit and tool and at least one tool resolves to 9001; Cancel closes without
' writing.
Option Explicit On
Public Class ToolSettingDialog

    Dim UnitUse_ToolNameList As New List(Of List(Of String))

    ''' <summary>
    ''' Captions come from resources, except the unit column heading, which is looked up through
    ''' GetStrResID with CFGFileData.Config.UnitStation. DataInit runs last, so it fills and
    ''' preselects the combos on a form whose controls already exist.
    ''' </summary>
    Private Sub ToolSettingDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Resources.str0620
        Me.ToolSPNoHeadline_Label.Text = My.Resources.str0322
        Me.UnitNameHeadline_Label.Text = GetStrResID(CFGFileData.Config.UnitStation)
        Me.ToolNameHeadline_Label.Text = My.Resources.str0331
        Me.Cancel_Button.Text = My.Resources.str0307
        DataInit()
    End Sub

    ''' <summary>
    ''' Closes without calling DataSet, so INIFileData.Plotter keeps the values it held when the
    ''' dialog opened.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' DataChk must pass before DataSet writes anything. On failure DataChk has already shown a
    ''' message, and the dialog stays open so the rows can be corrected.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click
        If DataChk() = False Then
            Exit Sub
        End If
        DataSet()
        Me.Close()
        Return
    End Sub

    ''' <summary>
    ''' Fills all twelve combos and then selects a starting unit and tool for each row, falling back
    ''' to the PenNoTool defaults row by row when a name cannot be matched.
    ''' </summary>
    Private Sub DataInit()
        Dim strText As String
        Dim cnt As Short

        UnitUse_ToolNameList.Clear()

        ' Every unit combo gets the full unit list and every tool combo the full tool list, in
        ' CFGFileData.Tool order. Entries are display strings from GetStrResID, so later lookups
        ' match by text, not by index. A count of 0 leaves the list empty.
        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName1_ComboBox.Items.Add(strText)
        Next cnt
        ' Starts with nothing selected, so the preselection further down decides the value.
        Me.UnitName1_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName1_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName1_ComboBox.SelectedIndex = -1

        ' The same fill is repeated for rows 2 to 6. Each row has its own pair of combos, so a
        ' row's tool list can later be narrowed for its unit without touching the other rows.
        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName2_ComboBox.Items.Add(strText)
        Next cnt
        Me.UnitName2_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName2_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName2_ComboBox.SelectedIndex = -1

        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName3_ComboBox.Items.Add(strText)
        Next cnt
        Me.UnitName3_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName3_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName3_ComboBox.SelectedIndex = -1

        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName4_ComboBox.Items.Add(strText)
        Next cnt
        Me.UnitName4_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName4_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName4_ComboBox.SelectedIndex = -1

        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName5_ComboBox.Items.Add(strText)
        Next cnt
        Me.UnitName5_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName5_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName5_ComboBox.SelectedIndex = -1

        For cnt = 0 To CFGFileData.Tool.NumberOfUnit - 1
            strText = GetStrResID(CFGFileData.Tool.UnitData(cnt).Name)
            Me.UnitName6_ComboBox.Items.Add(strText)
        Next cnt
        Me.UnitName6_ComboBox.SelectedIndex = -1
        For cnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            strText = GetStrResID(CFGFileData.Tool.ToolData(cnt).Name)
            Me.ToolName6_ComboBox.Items.Add(strText)
        Next cnt
        Me.ToolName6_ComboBox.SelectedIndex = -1

        ' Only slot 0 of INIFileData.Plotter.Tool decides the branch: when it is 0, all six rows
        ' take the PenNoTool defaults, whatever slots 1 to 5 hold. Each unit is set before its
        ' tool. If the unit text matches a listed item, the selection change runs that row's
        ' handler, which narrows the tool list before the tool text is applied.
        If INIFileData.Plotter.Tool(0) = 0 Then
            Me.UnitName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).UnitName)
            Me.ToolName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).ToolName)
            Me.UnitName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).UnitName)
            Me.ToolName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).ToolName)
            Me.UnitName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).UnitName)
            Me.ToolName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).ToolName)
            Me.UnitName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).UnitName)
            Me.ToolName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).ToolName)
            Me.UnitName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).UnitName)
            Me.ToolName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).ToolName)
            Me.UnitName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).UnitName)
            Me.ToolName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).ToolName)
        Else
            ' Stored values go through CShort before GetStrResID, so a stored value outside the
            ' Short range raises an overflow here.
            Me.UnitName1_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(0)))
            Me.ToolName1_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(0)))
            Me.UnitName2_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(1)))
            Me.ToolName2_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(1)))
            Me.UnitName3_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(2)))
            Me.ToolName3_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(2)))
            Me.UnitName4_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(3)))
            Me.ToolName4_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(3)))
            Me.UnitName5_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(4)))
            Me.ToolName5_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(4)))
            Me.UnitName6_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Station(5)))
            Me.ToolName6_ComboBox.Text = GetStrResID(CShort(INIFileData.Plotter.Tool(5)))
        End If

        ' Setting Text selects an item only when the text matches one. SelectedIndex -1 here
        ' therefore means the saved or default name is not in the list, for example a stored tool
        ' the unit does not allow. Both combos of the row then take that row's PenNoTool default,
        ' which keeps unit and tool paired.
        If Me.UnitName1_ComboBox.SelectedIndex = -1 Then
            Me.UnitName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).UnitName)
            Me.ToolName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).ToolName)
        End If
        ' Checked after the unit check, because re-setting the unit there can rebuild the tool
        ' list and drop the tool selection. If even the default does not match, the row stays
        ' unselected and DataChk rejects it.
        If Me.ToolName1_ComboBox.SelectedIndex = -1 Then
            Me.UnitName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).UnitName)
            Me.ToolName1_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(0).ToolName)
        End If

        If Me.UnitName2_ComboBox.SelectedIndex = -1 Then
            Me.UnitName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).UnitName)
            Me.ToolName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).ToolName)
        End If
        If Me.ToolName2_ComboBox.SelectedIndex = -1 Then
            Me.UnitName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).UnitName)
            Me.ToolName2_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(1).ToolName)
        End If

        If Me.UnitName3_ComboBox.SelectedIndex = -1 Then
            Me.UnitName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).UnitName)
            Me.ToolName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).ToolName)
        End If
        If Me.ToolName3_ComboBox.SelectedIndex = -1 Then
            Me.UnitName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).UnitName)
            Me.ToolName3_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(2).ToolName)
        End If

        If Me.UnitName4_ComboBox.SelectedIndex = -1 Then
            Me.UnitName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).UnitName)
            Me.ToolName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).ToolName)
        End If
        If Me.ToolName4_ComboBox.SelectedIndex = -1 Then
            Me.UnitName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).UnitName)
            Me.ToolName4_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(3).ToolName)
        End If

        If Me.UnitName5_ComboBox.SelectedIndex = -1 Then
            Me.UnitName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).UnitName)
            Me.ToolName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).ToolName)
        End If
        If Me.ToolName5_ComboBox.SelectedIndex = -1 Then
            Me.UnitName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).UnitName)
            Me.ToolName5_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(4).ToolName)
        End If

        If Me.UnitName6_ComboBox.SelectedIndex = -1 Then
            Me.UnitName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).UnitName)
            Me.ToolName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).ToolName)
        End If
        If Me.ToolName6_ComboBox.SelectedIndex = -1 Then
            Me.UnitName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).UnitName)
            Me.ToolName6_ComboBox.Text = GetStrResID(CFGFileData.Tool.PenNoTool(5).ToolName)
        End If
        ' Rows 7 and 8 are hidden only when MaxToolNo is exactly 6; no other value changes their
        ' visibility here, and DataChk and DataSet never read them.
        If CFGFileData.Tool.MaxToolNo = 6 Then
            Me.ToolSPNo7_Label.Visible = False
            Me.UnitName7_ComboBox.Visible = False
            Me.ToolName7_ComboBox.Visible = False

            Me.ToolSPNo8_Label.Visible = False
            Me.UnitName8_ComboBox.Visible = False
            Me.ToolName8_ComboBox.Visible = False

            Return
        End If
    End Sub

    ''' <summary>
    ''' Writes the six rows back into INIFileData.Plotter, turning each displayed name into an ID
    ''' through CondSet: units through getUnitResIDFromName and tools through getToolIDFromName. It
    ''' relies on DataChk having passed first, so each combo holds a listed item; row N goes to
    ''' index N-1.
    ''' </summary>
    Private Function DataSet() As Boolean

        INIFileData.Plotter.Station(0) = CondSet.getUnitResIDFromName(Me.UnitName1_ComboBox.Text)
        INIFileData.Plotter.Station(1) = CondSet.getUnitResIDFromName(Me.UnitName2_ComboBox.Text)
        INIFileData.Plotter.Station(2) = CondSet.getUnitResIDFromName(Me.UnitName3_ComboBox.Text)
        INIFileData.Plotter.Station(3) = CondSet.getUnitResIDFromName(Me.UnitName4_ComboBox.Text)
        INIFileData.Plotter.Station(4) = CondSet.getUnitResIDFromName(Me.UnitName5_ComboBox.Text)
        INIFileData.Plotter.Station(5) = CondSet.getUnitResIDFromName(Me.UnitName6_ComboBox.Text)

        ' Tool IDs are stored index for index with the station IDs, so Station(i) and Tool(i)
        ' together describe row i+1, which is how DataInit reads them back.
        INIFileData.Plotter.Tool(0) = CondSet.getToolIDFromName(Me.ToolName1_ComboBox.Text)
        INIFileData.Plotter.Tool(1) = CondSet.getToolIDFromName(Me.ToolName2_ComboBox.Text)
        INIFileData.Plotter.Tool(2) = CondSet.getToolIDFromName(Me.ToolName3_ComboBox.Text)
        INIFileData.Plotter.Tool(3) = CondSet.getToolIDFromName(Me.ToolName4_ComboBox.Text)
        INIFileData.Plotter.Tool(4) = CondSet.getToolIDFromName(Me.ToolName5_ComboBox.Text)
        INIFileData.Plotter.Tool(5) = CondSet.getToolIDFromName(Me.ToolName6_ComboBox.Text)

    End Function

    ''' <summary>
    ''' Returns True only when all three checks pass. The result is preset to False, so every early
    ''' Exit Function, including the one reached after an error message, reports failure.
    ''' </summary>
    Private Function DataChk() As Boolean
        On Error GoTo Error_P
        DataChk = False

        ' Uses Or rather than OrElse, so all six conditions are evaluated. Text that was typed but
        ' matches no item still gives SelectedIndex -1 and fails here.
        If Me.UnitName1_ComboBox.SelectedIndex = -1 Or _
                    Me.UnitName2_ComboBox.SelectedIndex = -1 Or _
                    Me.UnitName3_ComboBox.SelectedIndex = -1 Or _
                    Me.UnitName4_ComboBox.SelectedIndex = -1 Or _
                    Me.UnitName5_ComboBox.SelectedIndex = -1 Or _
                    Me.UnitName6_ComboBox.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1291)    ''//ｽﾃｰｼｮﾝを選択して下さい
            Exit Function
        End If
        ' Runs only after every unit row passes, so a single OK press shows at most one message.
        If Me.ToolName1_ComboBox.SelectedIndex = -1 Or _
                    Me.ToolName2_ComboBox.SelectedIndex = -1 Or _
                    Me.ToolName3_ComboBox.SelectedIndex = -1 Or _
                    Me.ToolName4_ComboBox.SelectedIndex = -1 Or _
                    Me.ToolName5_ComboBox.SelectedIndex = -1 Or _
                    Me.ToolName6_ComboBox.SelectedIndex = -1 Then
            MsgBox(My.Resources.str1297)   ''//ﾂｰﾙが選択されていません
            Exit Function
        End If
        ' Each tool name is resolved to an ID and compared with 9001, and the check fails only
        ' when none of the six matches, so one such row is enough. Example: IDs 9001, 5, 5, 5, 5,
        ' 5 pass, while six IDs with no 9001 among them show str1123 and return False.
        If (CondSet.getToolIDFromName(Me.ToolName1_ComboBox.Text) <> 9001) And _
            (CondSet.getToolIDFromName(Me.ToolName2_ComboBox.Text) <> 9001) And _
            (CondSet.getToolIDFromName(Me.ToolName3_ComboBox.Text) <> 9001) And _
            (CondSet.getToolIDFromName(Me.ToolName4_ComboBox.Text) <> 9001) And _
            (CondSet.getToolIDFromName(Me.ToolName5_ComboBox.Text) <> 9001) And _
            (CondSet.getToolIDFromName(Me.ToolName6_ComboBox.Text) <> 9001) Then

            MsgBox(My.Resources.str1123)
            Exit Function
        End If

        DataChk = True
        Exit Function

' Error 13 is the Visual Basic type mismatch error; for it, execution resumes at the statement
' after the one that failed. Any other error shows its description and leaves the preset False
' result.
Error_P:
        If Err.Number = 13 Then
            Resume Next
        End If
        MsgBox(Err.Description)
    End Function

    ''' <summary>
    ''' Runs when row 1's unit selection changes, including when DataInit sets the unit text. An
    ''' empty unit text leaves the tool combo untouched.
    ''' </summary>
    Private Sub BaseStation1_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName1_ComboBox.SelectedIndexChanged
        If Me.UnitName1_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName1_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            ' If IsToolNameSelectUnit rejects the row's current tool for the new unit, that tool
            ' is deselected before the list is rebuilt. An empty tool text skips this check.
            If CondSet.IsToolNameSelectUnit(Me.UnitName1_ComboBox.Text, Me.ToolName1_ComboBox.Text) = False Then
                Me.ToolName1_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        ' The tool text is saved because setToolName1_Combo clears the items and the selection.
        ' Writing it back afterwards reselects the tool when the new unit's list still holds that
        ' name; otherwise SelectedIndex stays -1 for DataChk to catch.
        Dim oldCmbText = Me.ToolName1_ComboBox.Text

        ' The unit ID comes from getUnitIDFromName, and setToolName1_Combo treats it as 1-based.
        setToolName1_Combo(CondSet.getUnitIDFromName(Me.UnitName1_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName1_ComboBox.Text = oldCmbText

        ' An empty list, for example from an out-of-range unit ID, disables the tool combo so
        ' nothing can be picked for that row.
        If Me.ToolName1_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName1_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName1_ComboBox, False)
        End If
        Return
    End Sub
    ''' <summary>
    ''' Same steps as the row 1 handler, applied to row 2's combos and setToolName2_Combo.
    ''' </summary>
    Private Sub BaseStation2_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName2_ComboBox.SelectedIndexChanged
        If Me.UnitName2_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName2_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            If CondSet.IsToolNameSelectUnit(Me.UnitName2_ComboBox.Text, Me.ToolName2_ComboBox.Text) = False Then
                Me.ToolName2_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        Dim oldCmbText = Me.ToolName2_ComboBox.Text

        setToolName2_Combo(CondSet.getUnitIDFromName(Me.UnitName2_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName2_ComboBox.Text = oldCmbText

        If Me.ToolName2_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName2_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName2_ComboBox, False)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Same steps as the row 1 handler, applied to row 3's combos and setToolName3_Combo.
    ''' </summary>
    Private Sub BaseStation3_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName3_ComboBox.SelectedIndexChanged
        If Me.UnitName3_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName3_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            If CondSet.IsToolNameSelectUnit(Me.UnitName3_ComboBox.Text, Me.ToolName3_ComboBox.Text) = False Then
                Me.ToolName3_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        Dim oldCmbText = Me.ToolName3_ComboBox.Text

        setToolName3_Combo(CondSet.getUnitIDFromName(Me.UnitName3_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName3_ComboBox.Text = oldCmbText

        If Me.ToolName3_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName3_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName3_ComboBox, False)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Same steps as the row 1 handler, applied to row 4's combos and setToolName4_Combo.
    ''' </summary>
    Private Sub BaseStation4_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName4_ComboBox.SelectedIndexChanged
        If Me.UnitName4_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName4_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            If CondSet.IsToolNameSelectUnit(Me.UnitName4_ComboBox.Text, Me.ToolName4_ComboBox.Text) = False Then
                Me.ToolName4_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        Dim oldCmbText = Me.ToolName4_ComboBox.Text

        setToolName4_Combo(CondSet.getUnitIDFromName(Me.UnitName4_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName4_ComboBox.Text = oldCmbText

        If Me.ToolName4_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName4_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName4_ComboBox, False)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Same steps as the row 1 handler, applied to row 5's combos and setToolName5_Combo.
    ''' </summary>
    Private Sub BaseStation5_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName5_ComboBox.SelectedIndexChanged
        If Me.UnitName5_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName5_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            If CondSet.IsToolNameSelectUnit(Me.UnitName5_ComboBox.Text, Me.ToolName5_ComboBox.Text) = False Then
                Me.ToolName5_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        Dim oldCmbText = Me.ToolName5_ComboBox.Text

        setToolName5_Combo(CondSet.getUnitIDFromName(Me.UnitName5_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName5_ComboBox.Text = oldCmbText

        If Me.ToolName5_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName5_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName5_ComboBox, False)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Same steps as the row 1 handler, applied to row 6's combos and setToolName6_Combo.
    ''' </summary>
    Private Sub BaseStation6_Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitName6_ComboBox.SelectedIndexChanged
        If Me.UnitName6_ComboBox.Text = "" Then
            Exit Sub
        End If
        If Me.ToolName6_ComboBox.Text = "" Then
            ''ｺﾝﾎﾞ内のﾂｰﾙがﾕﾆｯﾄに対して使えるかどうかのｹﾞｰｼﾞが一つだからどちらかわからない？
        Else
            If CondSet.IsToolNameSelectUnit(Me.UnitName6_ComboBox.Text, Me.ToolName6_ComboBox.Text) = False Then
                Me.ToolName6_ComboBox.SelectedIndex = -1 ''//ﾕﾆｯﾄに対して使えないﾂｰﾙのときはｸﾘｱ
            End If
        End If

        Dim oldCmbText = Me.ToolName6_ComboBox.Text

        setToolName6_Combo(CondSet.getUnitIDFromName(Me.UnitName6_ComboBox.Text)) ''//ｺﾝﾎﾞ内のｱｲﾃﾑをき替える

        Me.ToolName6_ComboBox.Text = oldCmbText

        If Me.ToolName6_ComboBox.Items.Count <> 0 Then
            CondSet.setComboEnabled(Me.ToolName6_ComboBox, True)
        Else
            CondSet.setComboEnabled(Me.ToolName6_ComboBox, False)
        End If
        Return
    End Sub

    ''' <summary>
    ''' Rebuilds row 1's tool list from the tools the given unit allows. The ID is 1-based, so
    ''' unitID 3 reads UnitData(2). An ID below 1 or above UnitData.Count leaves the list empty, for
    ''' example unitID 5 when UnitData holds 4 entries.
    ''' </summary>
    Private Sub setToolName1_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName1_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName1_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        ' toolCnt indexes both the unit's SelectTool flags and ToolData, so names keep
        ' CFGFileData.Tool order with disallowed tools skipped. With flags True, False, True, the
        ' list gets tools 0 and 2.
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName1_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    ''' <summary>
    ''' Same as setToolName1_Combo, for row 2's tool combo.
    ''' </summary>
    Private Sub setToolName2_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName2_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName2_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName2_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    ''' <summary>
    ''' Same as setToolName1_Combo, for row 3's tool combo.
    ''' </summary>
    Private Sub setToolName3_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName3_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName3_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName3_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    ''' <summary>
    ''' Same as setToolName1_Combo, for row 4's tool combo.
    ''' </summary>
    Private Sub setToolName4_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName4_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName4_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName4_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    ''' <summary>
    ''' Same as setToolName1_Combo, for row 5's tool combo.
    ''' </summary>
    Private Sub setToolName5_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName5_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName5_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName5_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    ''' <summary>
    ''' Same as setToolName1_Combo, for row 6's tool combo.
    ''' </summary>
    Private Sub setToolName6_Combo(ByVal unitID As Short)
        Dim toolCnt As Short

        Me.ToolName6_ComboBox.Items.Clear()      ''//ｺﾝﾎﾞをすべてｸﾘｱ
        Me.ToolName6_ComboBox.SelectedIndex = -1 ''//ｻｲｽﾞ0になってしまうから初期化
        If unitID < 1 Then
            Exit Sub
        End If
        If unitID > CFGFileData.Tool.UnitData.Count Then
            Exit Sub
        End If
        For toolCnt = 0 To CFGFileData.Tool.NumberOfTool - 1
            If (CFGFileData.Tool.UnitData(unitID - 1).SelectTool(toolCnt) = True) Then
                Me.ToolName6_ComboBox.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(toolCnt).Name))
            End If
        Next toolCnt
    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles ToolSPNo7_Label.Click

    End Sub

End Class
