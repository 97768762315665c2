' Keeps the plot output dialog's controls consistent with one another and copies their values into
' INIFileData.OutputSetting and several module-level flags. Check-box handlers enable or grey out
' dependent controls. The reverse-cut handler also forces a single copy type and the fourth search
' positions, and may lock edge detection on. EdgeDetectionItemEnable then decides whether the edge
' detail controls can be used. Output runs INISettingSave and closes the form. Cancel sets
' EfCancel and restores SaveOutputSetting, and both buttons dispose mtimer only when the current
' jele3 entry's ToggleSetting is True.
Option Strict Off
Option Explicit On
Partial Friend Class PlotFrm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Read only by INISettingSave, which converts its number with
	''' CondSet.ChangeSpeedUnit_PlotterUnitTomm before storing it as TraceOutputSpeed.
	''' </summary>
	Public WithEvents TraceOutputSpeed_Text As System.Windows.Forms.TextBox
	Public WithEvents TraceOutputSpeedUnit_Label As System.Windows.Forms.Label
	Public WithEvents TraceOutputSpeed_Label As System.Windows.Forms.Label

    Private Sub BlowerOFF_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If eventSender.Checked Then

        End If

    End Sub
    Private Sub BlowerON_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If eventSender.Checked Then

        End If

    End Sub
    
    ''' <summary>
    ''' Only the Checked state sets AutoDivisionFlag True; both Unchecked and Indeterminate set it
    ''' False.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DivideCut_Check.CheckStateChanged
        If DivideCut_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
            AutoDivisionFlag = True
        Else
            AutoDivisionFlag = False
        End If
        
    End Sub
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TomboSizeAdjust_Check.CheckStateChanged
		
	End Sub
	''' <summary>
	''' Writes ReverseCut straight into INIFileData.OutputSetting the moment the box changes, not on
	''' save, which is why Cancel must restore SaveOutputSetting.
	''' </summary>
	Private Sub ReverseCut_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ReverseCut_Check.CheckStateChanged
		If ReverseCut_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
			INIFileData.OutputSetting.ReverseCut = True
			ReverseCut_Label.Enabled = True
			ReverseCutDirectionX_Option.Enabled = True
			ReverseCutDirectionY_Option.Enabled = True
			EdgeDetection_Check.Enabled = True
			' EdgeDetection_Check is enabled on the line before this call, because
			' EdgeDetectionItemEnable greys every detail control whenever the check box itself is
			' disabled.
			EdgeDetectionItemEnable(EdgeDetection_Check.Checked)
			' And evaluates both operands, so jele3 must hold an entry at debug_m.Eizumenid.
			' Setting Checked to True may raise EdgeDetection_CheckStateChanged, and the check box
			' is disabled only after the detail controls are enabled, so they stay usable while
			' the box is locked on.
			If jele3(debug_m.Eizumenid).TomboInfoStruct.Tomboflag = True And jele3(debug_m.Eizumenid).TomboInfoStruct.TomboType = 1 Then
				EdgeDetection_Check.Checked = True
				EdgeDetectionItemEnable(EdgeDetection_Check.Checked)
				EdgeDetection_Check.Enabled = False
			End If
			' Reverse cut allows only the single copy type, and both copy options are locked so
			' the user cannot change it.
			TomboCopyTypeMulti_Option.Checked = False
			TomboCopyTypeSingle_Option.Checked = True
			TomboCopyTypeMulti_Option.Enabled = False
			TomboCopyTypeSingle_Option.Enabled = False
			' Selects the fourth option in each search group and disables the other three;
			' INISettingSave stores the fourth option as code 5.
			TomboSearchPosFirst4_Option.Checked = True
			TomboSearchPosAfter4_Option.Checked = True
			TomboSearchPosFirst1_Option.Enabled = False
			TomboSearchPosFirst2_Option.Enabled = False
			TomboSearchPosFirst3_Option.Enabled = False
			TomboSearchPosAfter1_Option.Enabled = False
			TomboSearchPosAfter2_Option.Enabled = False
			TomboSearchPosAfter3_Option.Enabled = False
		Else
			INIFileData.OutputSetting.ReverseCut = False
			ReverseCut_Label.Enabled = False
			ReverseCutDirectionX_Option.Enabled = False
			ReverseCutDirectionY_Option.Enabled = False
			' Edge detection is unchecked before the detail controls are greyed and before the box
			' is disabled. Re-enabled copy and search options keep the selections forced earlier
			' rather than returning to earlier ones.
			EdgeDetection_Check.Checked = False
			EdgeDetectionItemEnable(EdgeDetection_Check.Checked)
			EdgeDetection_Check.Enabled = False
			TomboCopyTypeMulti_Option.Enabled = True
			TomboCopyTypeSingle_Option.Enabled = True
			TomboSearchPosFirst1_Option.Enabled = True
			TomboSearchPosFirst2_Option.Enabled = True
			TomboSearchPosFirst3_Option.Enabled = True
			TomboSearchPosAfter1_Option.Enabled = True
			TomboSearchPosAfter2_Option.Enabled = True
			TomboSearchPosAfter3_Option.Enabled = True
		End If
	End Sub
	''' <summary>
	''' Runs on user clicks and also on the programmatic Checked changes made by the reverse-cut
	''' handler.
	''' </summary>
	Private Sub EdgeDetection_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EdgeDetection_Check.CheckStateChanged
		EdgeDetectionItemEnable(EdgeDetection_Check.Checked)
	End Sub


	''' <summary>
	''' Detail controls become usable only when SetEnable is True and EdgeDetection_Check is
	''' enabled. The second block overrides the first; for example, with reverse cut off the box is
	''' disabled, so the details stay grey even if SetEnable is True.
	''' </summary>
	Private Sub EdgeDetectionItemEnable(ByVal SetEnable As Boolean)
		
		If SetEnable Then
			EdgeDetection_Corner_Label.Enabled = True
			' Colours are set by hand alongside Enabled, so any new state must update ForeColor
			' and BackColor too.
			EdgeDetection_Corner_Label.ForeColor = System.Drawing.SystemColors.ControlText
			EdgeDetection_Way_Label.Enabled = True
			EdgeDetection_Way_Label.ForeColor = System.Drawing.SystemColors.ControlText
			EdgeDetection_Corner_ComboBox.Enabled = True
			EdgeDetection_Corner_ComboBox.BackColor = System.Drawing.SystemColors.Window
			EdgeDetection_Way1_Option.Enabled = True
			EdgeDetection_Way2_Option.Enabled = True
			EdgeDetection_Way3_Option.Enabled = True
			EdgeDetection_Way4_Option.Enabled = True
		Else
			EdgeDetection_Corner_Label.Enabled = False
			EdgeDetection_Corner_Label.ForeColor = System.Drawing.Color.Gray
			EdgeDetection_Way_Label.Enabled = False
			EdgeDetection_Way_Label.ForeColor = System.Drawing.Color.Gray
			EdgeDetection_Corner_ComboBox.Enabled = False
			EdgeDetection_Corner_ComboBox.BackColor = System.Drawing.Color.LightGray
			EdgeDetection_Way1_Option.Enabled = False
			EdgeDetection_Way2_Option.Enabled = False
			EdgeDetection_Way3_Option.Enabled = False
			EdgeDetection_Way4_Option.Enabled = False
		End If
		If EdgeDetection_Check.Enabled = False Then
            EdgeDetection_Corner_Label.Enabled = False
            EdgeDetection_Corner_Label.ForeColor = System.Drawing.Color.Gray
            EdgeDetection_Way_Label.Enabled = False
            EdgeDetection_Way_Label.ForeColor = System.Drawing.Color.Gray
            EdgeDetection_Corner_ComboBox.Enabled = False
            EdgeDetection_Corner_ComboBox.BackColor = System.Drawing.Color.LightGray
            EdgeDetection_Way1_Option.Enabled = False
            EdgeDetection_Way2_Option.Enabled = False
            EdgeDetection_Way3_Option.Enabled = False
            EdgeDetection_Way4_Option.Enabled = False
		End If
	End Sub
	''' <summary>
	''' Only the Checked state enables the flute direction controls; their checked values are kept
	''' and still saved by INISettingSave.
	''' </summary>
	Private Sub FluteDirectionOutPut_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FluteDirectionOutPut_Check.CheckStateChanged
		If FluteDirectionOutPut_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
			FluteDirectionOutPut_Label.Enabled = True
			FluteDirectionH_button.Enabled = True
			FluteDirectionV_button.Enabled = True
		Else
			FluteDirectionOutPut_Label.Enabled = False
			FluteDirectionH_button.Enabled = False
			FluteDirectionV_button.Enabled = False
		End If
	End Sub
	''' <summary>
	''' bPlotOutWindow is True only while EnvSetup runs. If EnvSetup raises an exception, the reset
	''' and Err.Clear are skipped.
	''' </summary>
	Private Sub CmdCommuni_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommunicationSetting_Button.Click
		bPlotOutWindow = True
		EnvSetup()
		bPlotOutWindow = False
		Err.Clear()
	End Sub
	Private Sub CutArea_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CutArea_Button.Click
		
		'条件設定を表示する前にプロットエリアを確認
		'プロットエリアキャンセルは条件設定に戻る
		
		Dim tmpXoffset, tmpYoffset As Single
		Dim tmpMsg As String

        ' A blank offset box is written back as "0", so an empty field means a zero offset instead
        ' of a parse error.
        If OffsetSettingX_Text.Text = "" Then
            OffsetSettingX_Text.Text = "0"
        End If
        If OffsetSettingY_Text.Text = "" Then
            OffsetSettingY_Text.Text = "0"
        End If
		' Parsing uses the current culture. X is checked before Y, so only the first bad field is
		' reported and focused, and ErXoffset and ErYoffset keep their old values.
		If Single.TryParse(OffsetSettingX_Text.Text, tmpXoffset) = False Then
			
			tmpMsg = My.Resources.str1066
			
			MsgBox(tmpMsg)
			OffsetSettingX_Text.Focus()
			Exit Sub
		End If
		
		If Single.TryParse(OffsetSettingY_Text.Text, tmpYoffset) = False Then
			
	        tmpMsg = My.Resources.str1066
			
			MsgBox(tmpMsg)
			OffsetSettingY_Text.Focus()
			Exit Sub
		End If

		' The offsets are stored before the modal CutArea dialog opens, so they already hold the
		' parsed values while it runs.
		ErXoffset = tmpXoffset
		ErYoffset = tmpYoffset
		
		CutArea.ShowDialog()
		
		' A False PlotFlag after the cut area dialog sets Err.Number to 2 and closes this form
		' instead of leaving it open.
		If EobjSetProp.PlotFlag = False Then
			Err.Number = 2
			Me.Close()
		End If
		
	End Sub
	
	''' <summary>
	''' Copies the control state into INIFileData.OutputSetting and the Ef flags. In this class,
	''' Output_Button_Click is the only caller.
	''' </summary>
	Private Sub INISettingSave()

		EfFile = OutputFile_Check.Checked
		'-------------------------------------------------
		'  チェックされたらセーブ
		'------------------------------------------------
		INIFileData.OutputSetting.DivideCut = DivideCut_Check.Checked
		INIFileData.OutputSetting.StartBlowerON = StartBlowerON_Check.Checked
		INIFileData.OutputSetting.EndBlowerOFF = EndBlowerOFF_Check.Checked
		INIFileData.OutputSetting.AllPenOutput = AllPenOutput_Check.Checked
		EfAllPen = AllPenOutput_Check.Checked
		' Val reads the leading number and ignores the rest, so "12abc" gives 12 and "abc" gives
		' 0. No error message is shown here, unlike the check in CutArea_Button_Click.
		INIFileData.OutputSetting.AllPenOutputSpeed = CondSet.ChangeSpeedUnit_PlotterUnitTomm(Val(AllPenOutputSpeed_Text.Text))
		INIFileData.OutputSetting.AllPenOutputPress = Val(AllPenOutputPress_Text.Text)

		INIFileData.OutputSetting.TraceOutputSpeed = CondSet.ChangeSpeedUnit_PlotterUnitTomm(Val(TraceOutputSpeed_Text.Text))
		' Offsets are read again with Val, so text such as "1.5x" becomes 1.5 instead of being
		' rejected.
		ErXoffset = Val(OffsetSettingX_Text.Text)
		ErYoffset = Val(OffsetSettingY_Text.Text)
		INIFileData.OutputSetting.EndHeadLocateFlag = EndHeadLocate_Check.Checked
		' Maps the combo text to codes 0, 1, 2, 3 and 5; code 4 is never produced. Text matching
		' none of the resource strings leaves EndHeadLocate unchanged.
		If EndHeadLocate_ComboBox.Text = My.Resources.str0595 Then
			INIFileData.OutputSetting.EndHeadLocate = 0
		ElseIf EndHeadLocate_ComboBox.Text = My.Resources.str0304 Then 
			INIFileData.OutputSetting.EndHeadLocate = 1
		ElseIf EndHeadLocate_ComboBox.Text = My.Resources.str0302 Then 
			INIFileData.OutputSetting.EndHeadLocate = 2
		ElseIf EndHeadLocate_ComboBox.Text = My.Resources.str0303 Then 
			INIFileData.OutputSetting.EndHeadLocate = 3
            ElseIf EndHeadLocate_ComboBox.Text = My.Resources.str0475 Then
            INIFileData.OutputSetting.EndHeadLocate = 5
		End If

        INIFileData.OutputSetting.EndHeadLocateOffsetX = EndHeadLocateOffsetX_Text.Text
        INIFileData.OutputSetting.EndHeadLocateOffsetY = EndHeadLocateOffsetY_Text.Text

        ' Trace output mode forces EfAllPen False, even though AllPenOutput still saves the check
        ' box value.
        If TraceOutputMode = True Then
            EfAllPen = False
        End If

		' Tombo settings are saved only when the current jele3 entry has Tomboflag set; otherwise
		' the stored values stay as they were.
		If jele3(debug_m.Eizumenid).TomboInfoStruct.Tomboflag = True Then 
			If TomboCopyTypeMulti_Option.Checked Then 
				INIFileData.OutputSetting.TomboCopyType = 0
			ElseIf TomboCopyTypeSingle_Option.Checked Then 
				INIFileData.OutputSetting.TomboCopyType = 1
			End If
			INIFileData.OutputSetting.TomboCopyCountX = CType(TomboCopyCountX_UpDown.Value, Int16)
			INIFileData.OutputSetting.TomboCopyCountY = CType(TomboCopyCountY_UpDown.Value, Int16)
			INIFileData.OutputSetting.TomboCopyOffsetX = TomboCopyOffsetX_UpDown.Value
			INIFileData.OutputSetting.TomboCopyOffsetY = TomboCopyOffsetY_UpDown.Value
			' Search position codes are 1, 2, 4 and 5; no option yields 3, so the third option is
			' saved as 4.
			If TomboSearchPosFirst1_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosFirst = 1
			ElseIf TomboSearchPosFirst2_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosFirst = 2
			ElseIf TomboSearchPosFirst3_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosFirst = 4
			ElseIf TomboSearchPosFirst4_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosFirst = 5
			End If
			If TomboSearchPosAfter1_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosAfter = 1
			ElseIf TomboSearchPosAfter2_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosAfter = 2
			ElseIf TomboSearchPosAfter3_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosAfter = 4
			ElseIf TomboSearchPosAfter4_Option.Checked Then 
				INIFileData.OutputSetting.TomboSearchPosAfter = 5
			End If
			INIFileData.OutputSetting.TomboSizeAdjust = TomboSizeAdjust_Check.Checked
		End If
		' The direction maps X to 0 and Y to 1. If neither option is checked, the previous
		' ReverseCutDirection is kept.
		INIFileData.OutputSetting.ReverseCut = ReverseCut_Check.Checked
		If ReverseCutDirectionX_Option.Checked Then
			INIFileData.OutputSetting.ReverseCutDirection = 0
		ElseIf ReverseCutDirectionY_Option.Checked Then 
			INIFileData.OutputSetting.ReverseCutDirection = 1
		End If
		INIFileData.OutputSetting.EdgeFlag = EdgeDetection_Check.Checked
		' Uses the same resource strings and codes as EndHeadLocate, but without the str0475 case,
		' so the codes stay in 0 to 3.
		If EdgeDetection_Corner_ComboBox.Text = My.Resources.str0595 Then
			INIFileData.OutputSetting.EdgeCorner = 0
		ElseIf EdgeDetection_Corner_ComboBox.Text = My.Resources.str0304 Then 
			INIFileData.OutputSetting.EdgeCorner = 1
		ElseIf EdgeDetection_Corner_ComboBox.Text = My.Resources.str0302 Then 
			INIFileData.OutputSetting.EdgeCorner = 2
		ElseIf EdgeDetection_Corner_ComboBox.Text = My.Resources.str0303 Then 
			INIFileData.OutputSetting.EdgeCorner = 3
		End If
		If EdgeDetection_Way1_Option.Checked Then
			INIFileData.OutputSetting.EdgeWay = 0
		ElseIf EdgeDetection_Way2_Option.Checked Then 
			INIFileData.OutputSetting.EdgeWay = 1
		ElseIf EdgeDetection_Way3_Option.Checked Then 
			INIFileData.OutputSetting.EdgeWay = 2
		ElseIf EdgeDetection_Way4_Option.Checked Then 
			INIFileData.OutputSetting.EdgeWay = 3
		End If
		INIFileData.OutputSetting.FluteOutput = FluteDirectionOutPut_Check.Checked
		' FluteDirection is 1 only for H; V, or no selection, saves 0.
		If FluteDirectionH_button.Checked Then
			INIFileData.OutputSetting.FluteDirection = 1
		Else
			INIFileData.OutputSetting.FluteDirection = 0
		End If

		' EfTest is cleared on every save.
		EfTest = False

	End Sub
	
	''' <summary>
	''' The timer is disposed only when ToggleSetting is True. Closing (not hiding) ends the
	''' dialog, so the forms it disabled are enabled again.
	''' </summary>
	Private Sub Output_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Output_Button.Click

        If jele3(debug_m.Eizumenid).ToggleSetting = True Then

            mtimer.Dispose()

        End If


		' Settings are saved before Close, so they are in place by the time the form closes.
		INISettingSave()

        Me.Close()

	End Sub
	
	
	''' <summary>
	''' ErXoffset and ErYoffset are not restored, so offsets already set by the cut-area button
	''' survive a cancel.
	''' </summary>
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
		EfCancel = True
		' Undoes every change already written to INIFileData.OutputSetting, including the
		' reverse-cut handler's immediate writes.
		INIFileData.OutputSetting = SaveOutputSetting
        If jele3(debug_m.Eizumenid).ToggleSetting = True Then

            mtimer.Dispose()

        End If


		Me.Close()
	End Sub
	''' <summary>
	''' With fNoCutter set, both the cut-area and output buttons are disabled, leaving Cancel as the
	''' way out. SameFlag is tested after CheckOver returns.
	''' </summary>
	Private Sub PlotFrm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
		Dim tmpstr As String
		If fNoCutter Then
			CutArea_Button.Enabled = False
			Output_Button.Enabled = False
			
			tmpstr = My.Resources.str1102
			MsgBox(tmpstr)
		End If
		CheckOver()
		If SameFlag = True Then
			
			tmpstr = My.Resources.str1103
			MsgBox(tmpstr)
		End If
	End Sub
End Class
