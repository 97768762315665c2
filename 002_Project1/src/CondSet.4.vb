Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' There are seven theta rows (Sita1 to Sita7) across three heads. Each text box becomes Window
	''' and enabled, or LightGray and disabled. Its labels become ControlText or Gray. Every
	''' ParamEnabledSet method here uses this same colour pairing.
	''' </summary>
	Private Sub CircleThetaCorrect_ParamEnabledSet(ByVal setEnabled As Boolean)
		' Neither branch touches the Text of any box, so values typed into the theta fields stay
		' in place while the fields are disabled and show again when they are enabled.
		If setEnabled = True Then
			CircleThetaCorrectHead1Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectHead2Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectHead3Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSita1Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text1.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text1.Enabled = True
			CircleThetaCorrectSitaHead2Text1.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text1.Enabled = True
			CircleThetaCorrectSitaHead3Text1.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text1.Enabled = True
			CircleThetaCorrectSita2Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text2.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text2.Enabled = True
			CircleThetaCorrectSitaHead2Text2.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text2.Enabled = True
			CircleThetaCorrectSitaHead3Text2.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text2.Enabled = True
			CircleThetaCorrectSita3Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text3.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text3.Enabled = True
			CircleThetaCorrectSitaHead2Text3.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text3.Enabled = True
			CircleThetaCorrectSitaHead3Text3.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text3.Enabled = True
			CircleThetaCorrectSita4Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text4.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text4.Enabled = True
			CircleThetaCorrectSitaHead2Text4.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text4.Enabled = True
			CircleThetaCorrectSitaHead3Text4.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text4.Enabled = True
			CircleThetaCorrectSita5Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text5.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text5.Enabled = True
			CircleThetaCorrectSitaHead2Text5.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text5.Enabled = True
			CircleThetaCorrectSitaHead3Text5.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text5.Enabled = True
			CircleThetaCorrectSita6Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text6.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text6.Enabled = True
			CircleThetaCorrectSitaHead2Text6.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text6.Enabled = True
			CircleThetaCorrectSitaHead3Text6.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text6.Enabled = True
			CircleThetaCorrectSita7Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleThetaCorrectSitaHead1Text7.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead1Text7.Enabled = True
			CircleThetaCorrectSitaHead2Text7.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead2Text7.Enabled = True
			CircleThetaCorrectSitaHead3Text7.BackColor = System.Drawing.SystemColors.Window
			CircleThetaCorrectSitaHead3Text7.Enabled = True
		Else
			' The disabled branch mirrors the enabled branch control by control. A control added
			' to one branch has to be added to the other as well, or it keeps whatever state it
			' last had when the option flips.
			CircleThetaCorrectHead1Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectHead2Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectHead3Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSita1Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text1.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text1.Enabled = False
			CircleThetaCorrectSitaHead2Text1.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text1.Enabled = False
			CircleThetaCorrectSitaHead3Text1.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text1.Enabled = False
			CircleThetaCorrectSita2Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text2.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text2.Enabled = False
			CircleThetaCorrectSitaHead2Text2.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text2.Enabled = False
			CircleThetaCorrectSitaHead3Text2.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text2.Enabled = False
			CircleThetaCorrectSita3Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text3.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text3.Enabled = False
			CircleThetaCorrectSitaHead2Text3.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text3.Enabled = False
			CircleThetaCorrectSitaHead3Text3.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text3.Enabled = False
			CircleThetaCorrectSita4Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text4.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text4.Enabled = False
			CircleThetaCorrectSitaHead2Text4.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text4.Enabled = False
			CircleThetaCorrectSitaHead3Text4.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text4.Enabled = False
			CircleThetaCorrectSita5Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text5.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text5.Enabled = False
			CircleThetaCorrectSitaHead2Text5.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text5.Enabled = False
			CircleThetaCorrectSitaHead3Text5.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text5.Enabled = False
			CircleThetaCorrectSita6Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text6.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text6.Enabled = False
			CircleThetaCorrectSitaHead2Text6.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text6.Enabled = False
			CircleThetaCorrectSitaHead3Text6.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text6.Enabled = False
			CircleThetaCorrectSita7Label.ForeColor = System.Drawing.Color.Gray
			CircleThetaCorrectSitaHead1Text7.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead1Text7.Enabled = False
			CircleThetaCorrectSitaHead2Text7.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead2Text7.Enabled = False
			CircleThetaCorrectSitaHead3Text7.BackColor = System.Drawing.Color.LightGray
			CircleThetaCorrectSitaHead3Text7.Enabled = False
		End If
	End Sub
	''' <summary>
	''' The pattern here is shared by every CheckStateChanged handler in this class. The handler
	''' first switches the dependent fields, where a box has any, and then writes the box state into
	''' the grdCondSet row of the condition selected by lCondNo.
	''' </summary>
	Private Sub CircleCutCount_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCount_Check.CheckStateChanged
		Dim CondID As Short
		' CBool of CheckState is False only for Unchecked. Checked and Indeterminate both enable
		' the fields. The fields are switched before the record lookup, so they follow the box
		' even when no record exists.
		CircleCutCount_ParamEnabledSet(CBool(CircleCutCount_Check.CheckState))
		
		'設定対象の加工条件レコードを検索
		CondID = FindCondSetID(lCondNo)
		' -1 means no condition set row matches lCondNo, and the grid is left unchanged. Otherwise
		' the box is stored as 1 or 0.
		If CondID = -1 Then Exit Sub
		
		'加工条件レコードを作成
		Dim workCircleCutCount As Short
		' Checked is True for both the Checked and the Indeterminate state, so the stored value
		' agrees with the enable call above, which treats Indeterminate as on.
		If CircleCutCount_Check.Checked = True Then
			workCircleCutCount = 1
		Else
			workCircleCutCount = 0
		End If
		' grdCondSet holds the condition records in memory. CondID is the row index that
		' FindCondSetID returned, and the stored 1 or 0 is the same kind of value the drill and
		' hatching handlers later compare against 1.
		grdCondSet.Item(grdCondSet_CircleCutCount_Column.Index, CondID).Value = workCircleCutCount
	End Sub
	
	''' <summary>
	''' This method switches the diameter and plus-cut-times text boxes together with their captions
	''' and unit labels. It is driven only by CircleCutCount_Check in the code shown, through CBool
	''' of its CheckState.
	''' </summary>
	Private Sub CircleCutCount_ParamEnabledSet(ByVal setEnabled As Boolean)
		If setEnabled = True Then
			CircleCutCountDiameter_Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleCutCountDiameter_Text.BackColor = System.Drawing.SystemColors.Window
			CircleCutCountDiameter_Text.Enabled = True
			CircleCutCountDiameterUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleCutCountPlusCutTimes_Label.ForeColor = System.Drawing.SystemColors.ControlText
			CircleCutCountPlusCutTimes_Text.BackColor = System.Drawing.SystemColors.Window
			CircleCutCountPlusCutTimes_Text.Enabled = True
			CircleCutCountPlusCutTimesUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Else
			CircleCutCountDiameter_Label.ForeColor = System.Drawing.Color.Gray
			CircleCutCountDiameter_Text.BackColor = System.Drawing.Color.LightGray
			CircleCutCountDiameter_Text.Enabled = False
			CircleCutCountDiameterUnit_Label.ForeColor = System.Drawing.Color.Gray
			CircleCutCountPlusCutTimes_Label.ForeColor = System.Drawing.Color.Gray
			CircleCutCountPlusCutTimes_Text.BackColor = System.Drawing.Color.LightGray
			CircleCutCountPlusCutTimes_Text.Enabled = False
			CircleCutCountPlusCutTimesUnit_Label.ForeColor = System.Drawing.Color.Gray
		End If
	End Sub
	''' <summary>
	''' This box has no dependent fields, so only the record is written.
	''' </summary>
	Private Sub MillingUseOut_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingUseOut_Check.CheckStateChanged
		Dim CondID As Short
		
		'設定対象の加工条件レコードを検索
		CondID = FindCondSetID(lCondNo)
		' When no record matches lCondNo, the box change is kept only in the control and nothing
		' is written to the grid.
		If CondID = -1 Then Exit Sub
		
		'加工条件レコードを作成
		Dim workMillingUseOut As Short
		If MillingUseOut_Check.Checked = True Then
			workMillingUseOut = 1
		Else
			workMillingUseOut = 0
		End If
		' UseOut is greyed out and re-enabled by MillingDrill_ParamEnabledSet.
		' MillingHatching_ParamEnabledSet leaves it alone, so it stays usable while hatching is
		' on.
		grdCondSet.Item(grdCondSet_mUseOut_Column.Index, CondID).Value = workMillingUseOut
	End Sub
	
	''' <summary>
	''' AdStEnd has no dependent fields of its own. The box itself is greyed out when either drill
	''' or hatching is checked, and this handler only stores its state.
	''' </summary>
	Private Sub MillingAdStEnd_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingAdStEnd_Check.CheckStateChanged
		Dim CondID As Short
		
		'設定対象の加工条件レコードを検索
		CondID = FindCondSetID(lCondNo)
		If CondID = -1 Then Exit Sub
		
		'加工条件レコードを作成
		Dim workMillingAdStEnd As Short
		If MillingAdStEnd_Check.Checked = True Then
			workMillingAdStEnd = 1
		Else
			workMillingAdStEnd = 0
		End If
		grdCondSet.Item(grdCondSet_mAdStEnd_Column.Index, CondID).Value = workMillingAdStEnd
	End Sub
	
	''' <summary>
	''' The steps run in a fixed order: the enable state is set, then the record is written, then
	''' the hatching exclusion is checked. The exclusion needs the record row, so it is skipped
	''' whenever FindCondSetID returns -1.
	''' </summary>
	Private Sub MillingDrill_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingDrill_Check.CheckStateChanged
		Dim CondID As Short
		' The value is passed unchanged, but MillingDrill_ParamEnabledSet reads it with the
		' inverted sense. A checked drill box therefore greys out the other milling options rather
		' than enabling fields.
		MillingDrill_ParamEnabledSet(CBool(MillingDrill_Check.CheckState))
		
		'設定対象の加工条件レコードを検索
		CondID = FindCondSetID(lCondNo)
		If CondID = -1 Then Exit Sub
		
		'加工条件レコードを作成
		Dim workMillingDrill As Short
		If MillingDrill_Check.Checked = True Then
			workMillingDrill = 1
		Else
			workMillingDrill = 0
		End If
		' This write comes before the hatching check below. The drill cell is already 1 when the
		' hatching handler is raised by the Checked change.
		grdCondSet.Item(grdCondSet_mDrill_Column.Index, CondID).Value = workMillingDrill
		
		'もしハッチングに１が含まれてたら追い出す
		If MillingDrill_Check.Checked = True Then
            ' Drill and hatching exclude each other in the record. Setting Checked raises
            ' MillingHatching_CheckStateChanged, which runs its own enable logic and grid write.
            ' The hatching cell is also set to 0 here directly.
            If grdCondSet.Item(grdCondSet_mHatching_Column.Index, CondID).Value = 1 Then
                '２．ハッチング有効を外す
                MillingHatching_Check.Checked = False
                'ハッチングはグリッドも更新
                grdCondSet.Item(grdCondSet_mHatching_Column.Index, CondID).Value = 0
            End If
        End If
	End Sub
	
	''' <summary>
	''' Both branches finish by setting the hatching box and the hatch space, type and remain
	''' controls. They are switched together with the drill state, and the method does not look at
	''' whether hatching is checked.
	''' </summary>
	Private Sub MillingDrill_ParamEnabledSet(ByVal setEnabled As Boolean)
		' The sense is inverted here. False means drilling is off, so the joint, finish cut,
		' AdStEnd, UseOut and hatching controls are made usable. True greys all of them out.
		If setEnabled = False Then

            '下穴と仕上げは同時に有効にできる
            MillingJointSet_ParamEnabledSet(True)

            ' Each option box is switched here separately from its fields. The ParamEnabledSet
            ' calls only reach the controls that sit under a box, never the box itself.
            MillingJointSet_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointSet_Check.Enabled = True
            ' This runs after MillingJointSet_ParamEnabledSet(True) and also calls Focus, so
            ' unchecking drill leaves focus on MillingFinishOffset_Text.
            MillingFinishCut_ParamEnabledSet(True)
            MillingFinishCut_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingFinishCut_Check.Enabled = True
            MillingAdStEnd_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingAdStEnd_Check.Enabled = True
            MillingUseOut_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingUseOut_Check.Enabled = True
            ' Unchecking drill makes the hatching box and all hatch fields usable at once, even
            ' when the hatching box is unchecked.
            MillingHatching_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatching_Check.Enabled = True
            MillingHatchSpace_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchSpace_Text.BackColor = System.Drawing.SystemColors.Window
            MillingHatchSpace_Text.Enabled = True
            MillingHatchSpaceUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchType_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchType_ComboBox.BackColor = System.Drawing.SystemColors.Window
            MillingHatchType_ComboBox.Enabled = True
            MillingHatchRemain_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchRemain_Check.Enabled = True
        Else
            ' Greying out calls the joint and finish cut methods with False. The Checked values of
            ' their boxes and their grid cells are left unchanged, so the saved options survive
            ' while drill is on.
            MillingJointSet_ParamEnabledSet(False)
            MillingJointSet_Check.ForeColor = System.Drawing.Color.Gray
            MillingJointSet_Check.Enabled = False
            MillingFinishCut_ParamEnabledSet(False)
            MillingFinishCut_Check.ForeColor = System.Drawing.Color.Gray
            MillingFinishCut_Check.Enabled = False
            MillingAdStEnd_Check.ForeColor = System.Drawing.Color.Gray
            MillingAdStEnd_Check.Enabled = False
            MillingUseOut_Check.ForeColor = System.Drawing.Color.Gray
            MillingUseOut_Check.Enabled = False
            MillingHatching_Check.ForeColor = System.Drawing.Color.Gray
            MillingHatching_Check.Enabled = False
            MillingHatchSpace_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchSpace_Text.BackColor = System.Drawing.Color.LightGray
            MillingHatchSpace_Text.Enabled = False
            MillingHatchSpaceUnit_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchType_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchType_ComboBox.BackColor = System.Drawing.Color.LightGray
            MillingHatchType_ComboBox.Enabled = False
            MillingHatchRemain_Check.ForeColor = System.Drawing.Color.LightGray
            MillingHatchRemain_Check.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' This handler follows the same order as the others: the enable state first, then the record
    ''' lookup, then the write of 1 or 0 into the mJointSet column.
    ''' </summary>
    Private Sub MillingJointSet_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillingJointSet_Check.CheckStateChanged

        Dim CondID As Short
        ' With CBool of the CheckState, a checked box enables joint number, length, height and the
        ' pause box, and focus ends on the joint number field.
        MillingJointSet_ParamEnabledSet(CBool(MillingJointSet_Check.CheckState))
        '設定対象の加工条件レコードを検索
        CondID = FindCondSetID(lCondNo)
        If CondID = -1 Then Exit Sub

        '加工条件レコードを作成
        Dim workMillingJointSet As Short
        If MillingJointSet_Check.Checked = True Then
            workMillingJointSet = 1
        Else
            workMillingJointSet = 0
        End If
        ' Only the flag is stored here. The joint number, length and height values are not read or
        ' written by this handler.
        grdCondSet.Item(grdCondSet_mJointSet_Column.Index, CondID).Value = workMillingJointSet

    End Sub


    ''' <summary>
    ''' The joint fields are also driven from outside this box. The drill and hatching enable
    ''' methods call this method with True or False no matter what the joint box holds.
    ''' </summary>
    Private Sub MillingJointSet_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            MillingJointNum_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointNum_Text.BackColor = System.Drawing.SystemColors.Window
            MillingJointNum_Text.Enabled = True
            MillingJointNumUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointLong_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointLong_Text.BackColor = System.Drawing.SystemColors.Window
            MillingJointLong_Text.Enabled = True
            MillingJointLongUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointHeight_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointHeight_Text.BackColor = System.Drawing.SystemColors.Window
            MillingJointHeight_Text.Enabled = True
            MillingJointHeightUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            ' Only Enabled changes for the pause box. Its ForeColor is left as it is, unlike the
            ' other option boxes in this class.
            MillingJointPause_Check.Enabled = True
            ' Only the last Focus call decides where focus stays, which here is
            ' MillingJointNum_Text. The earlier calls move focus through each joint field in turn.
            MillingJointNum_Text.Focus()
            MillingJointLong_Text.Focus()
            MillingJointHeight_Text.Focus()
            MillingJointNum_Text.Focus()
        Else
            MillingJointNum_Label.ForeColor = System.Drawing.Color.Gray
            MillingJointNum_Text.BackColor = System.Drawing.Color.LightGray
            MillingJointNum_Text.Enabled = False
            MillingJointNumUnit_Label.ForeColor = System.Drawing.Color.Gray
            MillingJointLong_Label.ForeColor = System.Drawing.Color.Gray
            MillingJointLong_Text.BackColor = System.Drawing.Color.LightGray
            MillingJointLong_Text.Enabled = False
            MillingJointLongUnit_Label.ForeColor = System.Drawing.Color.Gray
            MillingJointHeight_Label.ForeColor = System.Drawing.Color.Gray
            MillingJointHeight_Text.BackColor = System.Drawing.Color.LightGray
            MillingJointHeight_Text.Enabled = False
            MillingJointHeightUnit_Label.ForeColor = System.Drawing.Color.Gray
            ' Disabling the pause box leaves its Checked value and its grid cell unchanged.
            MillingJointPause_Check.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only the record is written here. Whether this box can be used is decided by
    ''' MillingJointSet_ParamEnabledSet.
    ''' </summary>
    Private Sub MillingJointPause_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillingJointPause_Check.CheckStateChanged

        Dim CondID As Short
        '設定対象の加工条件レコードを検索
        CondID = FindCondSetID(lCondNo)
        If CondID = -1 Then Exit Sub

        '加工条件レコードを作成
        Dim workMillingJointPause As Short
        If MillingJointPause_Check.Checked = True Then
            workMillingJointPause = 1
        Else
            workMillingJointPause = 0
        End If
        ' The pause flag is stored in its own column, separate from mJointSet. A 1 can therefore
        ' remain in the record while the joint option is off.
        grdCondSet.Item(grdCondSet_mJointPause_Column.Index, CondID).Value = workMillingJointPause

    End Sub


    ''' <summary>
    ''' The handler mirrors the drill handler. It sets the enable state, writes the hatching flag,
    ''' and then clears the drill flag when the record holds 1 there.
    ''' </summary>
    Private Sub MillingHatching_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillingHatching_Check.CheckStateChanged

        Dim CondID As Short
        ' Checking hatching greys out the drill box, along with joint, finish cut and AdStEnd. The
        ' drill clearing below can therefore only meet a 1 that was already in the record, not a
        ' user click made at the same moment.
        MillingHatching_ParamEnabledSet(CBool(MillingHatching_Check.CheckState))

        '設定対象の加工条件レコードを検索
        CondID = FindCondSetID(lCondNo)
        If CondID = -1 Then Exit Sub

        '加工条件レコードを作成
        Dim workMillingHatching As Short
        If MillingHatching_Check.Checked = True Then
            workMillingHatching = 1
        Else
            workMillingHatching = 0
        End If
        ' This write comes before the drill check. By the time MillingDrill_CheckStateChanged is
        ' raised, the hatching cell already reads 1.
        grdCondSet.Item(grdCondSet_mHatching_Column.Index, CondID).Value = workMillingHatching

        'もしドリルに１が含まれてたら追い出す
        If MillingHatching_Check.Checked = True Then
            ' This mirrors the drill handler. Setting Checked raises
            ' MillingDrill_CheckStateChanged, which runs its own enable logic and grid write. The
            ' drill cell is also set to 0 here directly.
            If grdCondSet.Item(grdCondSet_mDrill_Column.Index, CondID).Value = 1 Then
                'ドリル有効を外すと同時にグリッドも0にする
                MillingDrill_Check.Checked = False
                ' The drill handler raised by the Checked change has already written 0. Writing it
                ' again here keeps the cell at 0 even when that handler returned early.
                grdCondSet.Item(grdCondSet_mDrill_Column.Index, CondID).Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hatching fields and the other milling options always end up in opposite states after this
    ''' call, apart from UseOut. The drill box is switched here, but the drill handler switches the
    ''' hatching box only through its own enable method.
    ''' </summary>
    Private Sub MillingHatching_ParamEnabledSet(ByVal setEnabled As Boolean)
        ' Hatching fields and the joint, finish cut, AdStEnd and drill options move in opposite
        ' directions. Turning hatching on greys out the others, and turning it off makes them
        ' usable again. UseOut is not touched here.
        If setEnabled = False Then
            ' In this off branch the hatching fields are greyed out first. The joint and finish
            ' cut methods then run with True, and because the finish cut method calls Focus, focus
            ' ends on the finish offset field.
            MillingHatchSpace_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchSpace_Text.BackColor = System.Drawing.Color.LightGray
            MillingHatchSpace_Text.Enabled = False
            MillingHatchSpaceUnit_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchType_Label.ForeColor = System.Drawing.Color.Gray
            MillingHatchType_ComboBox.BackColor = System.Drawing.Color.LightGray
            MillingHatchType_ComboBox.Enabled = False
            MillingHatchRemain_Check.ForeColor = System.Drawing.Color.LightGray
            MillingHatchRemain_Check.Enabled = False
            '下穴と仕上げは同時に有効にできる
            MillingJointSet_ParamEnabledSet(True)
            MillingJointSet_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingJointSet_Check.Enabled = True
            MillingFinishCut_ParamEnabledSet(True)
            MillingFinishCut_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingFinishCut_Check.Enabled = True
            MillingAdStEnd_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingAdStEnd_Check.Enabled = True
            MillingDrill_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingDrill_Check.Enabled = True
        Else
            MillingHatchSpace_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchSpace_Text.BackColor = System.Drawing.SystemColors.Window
            MillingHatchSpace_Text.Enabled = True
            MillingHatchSpaceUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchType_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchType_ComboBox.BackColor = System.Drawing.SystemColors.Window
            MillingHatchType_ComboBox.Enabled = True
            MillingHatchRemain_Check.ForeColor = System.Drawing.SystemColors.ControlText
            MillingHatchRemain_Check.Enabled = True
            ' Focus is set before the joint and finish cut methods run. Their False branches call
            ' no Focus, so focus stays on the hatch space field.
            MillingHatchSpace_Text.Focus()
            ' Called with False, these methods grey out the joint and finish fields without
            ' changing their boxes' Checked values or grid cells.
            MillingJointSet_ParamEnabledSet(False)
            MillingJointSet_Check.ForeColor = System.Drawing.Color.Gray
            MillingJointSet_Check.Enabled = False
            MillingFinishCut_ParamEnabledSet(False)
            MillingFinishCut_Check.ForeColor = System.Drawing.Color.Gray
            MillingFinishCut_Check.Enabled = False
            MillingAdStEnd_Check.ForeColor = System.Drawing.Color.Gray
            MillingAdStEnd_Check.Enabled = False
            MillingDrill_Check.ForeColor = System.Drawing.Color.Gray
            MillingDrill_Check.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The finish cut handler has no exclusion step. It only switches the offset field and stores 1
    ''' or 0 in the mFinishCut column.
    ''' </summary>
    Private Sub MillingFinishCut_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MillingFinishCut_Check.CheckStateChanged

        Dim CondID As Short
        ' A checked box enables the offset field and moves focus to it, through the Focus call in
        ' MillingFinishCut_ParamEnabledSet.
        MillingFinishCut_ParamEnabledSet(CBool(MillingFinishCut_Check.CheckState))

        '設定対象の加工条件レコードを検索
        CondID = FindCondSetID(lCondNo)
        If CondID = -1 Then Exit Sub

        '加工条件レコードを作成
        Dim workMillingFinishCut As Short
        If MillingFinishCut_Check.Checked = True Then
            workMillingFinishCut = 1
        Else
            workMillingFinishCut = 0
        End If
        grdCondSet.Item(grdCondSet_mFinishCut_Column.Index, CondID).Value = workMillingFinishCut
    End Sub

    ''' <summary>
    ''' Besides the offset text box, this method switches two note labels. Their colour follows the
    ''' same ControlText or Gray pairing as the other captions.
    ''' </summary>
    Private Sub MillingFinishCut_ParamEnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            MillingFinishOffset_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingFinishOffset_Text.BackColor = System.Drawing.SystemColors.Window
            MillingFinishOffset_Text.Enabled = True
            MillingFinishOffsetUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingFinishNote1_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MillingFinishNote2_Label.ForeColor = System.Drawing.SystemColors.ControlText
            ' Focus moves to the offset field on every enabled call. That includes calls from the
            ' drill and hatching enable methods, whichever box the user actually clicked.
            MillingFinishOffset_Text.Focus()
        Else
            MillingFinishOffset_Label.ForeColor = System.Drawing.Color.Gray
            MillingFinishOffset_Text.BackColor = System.Drawing.Color.LightGray
            MillingFinishOffset_Text.Enabled = False
            MillingFinishOffsetUnit_Label.ForeColor = System.Drawing.Color.Gray
            MillingFinishNote1_Label.ForeColor = System.Drawing.Color.Gray
            MillingFinishNote2_Label.ForeColor = System.Drawing.Color.Gray
        End If
    End Sub



    ''' <summary>
    ''' VCutTripleCheck has no dependent fields. Its state goes into the vDir column as 1 or 0, and
    ''' Indeterminate counts as 1 because Checked is True for it.
    ''' </summary>
    Private Sub VCutTripleCheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VCutTripleCheck.CheckStateChanged

        Dim CondID As Short

        CondID = FindCondSetID(lCondNo)
        If CondID = -1 Then Exit Sub

        Dim workValue As Short
        If VCutTripleCheck.Checked = True Then
            workValue = 1
        Else
            workValue = 0
        End If
        ' The same record lookup is used here as elsewhere. Nothing is stored when lCondNo has no
        ' matching row.
        grdCondSet.Item(grdCondSet_vDir_Column.Index, CondID).Value = workValue
    End Sub

    ''' <summary>
    ''' The handler adds a new named condition, selects it, and may generate one grid line per
    ''' cutting pass from the values entered in AddCutConditionDialog. lCondNo has to point at the
    ''' new condition before any of the record work starts.
    ''' </summary>
    Private Sub AddCutCondition_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddCutCondition_Button.Click

        '途中再開の条件だし
        If CutConditionComboBox.Text <> "" Then
            '3．(NoTitle)[放置] 2011/01/14
            '条件登録モードらしい
            '(NoTitle)の最終行を削除
            '条件が空白になってたら、追加
            Dim lDataRowMax As Short
            ' The last row of Conditions_DataGrid is removed. AddConditionDummyLine puts a row
            ' back on both branches below, so the grid ends with one such trailing line either
            ' way.
            lDataRowMax = Conditions_DataGrid.Rows.Count - 1
            Conditions_DataGrid.Rows.RemoveAt(lDataRowMax)
            ' When CheckCutConditionBlangk returns False, the handler stops after restoring the
            ' trailing line, and the add dialog is not shown.
            If CheckCutConditionBlangk() = False Then
                AddConditionDummyLine()
                '条件を抜ける
                Exit Sub
            Else
                AddConditionDummyLine()
            End If
        End If

        ' ShowDialog blocks until the dialog closes. The result is read from the dialog's
        ' properties afterwards, and its DialogResult is not checked.
        AddCutConditionDialog.ShowDialog()

        ' An empty name means the dialog closed without a name, and nothing is added.
        If AddCutConditionDialog.setCutConditionName = "" Then
            ' The dialog is disposed before the early exit, so nothing is added and no further
            ' dialog values are read on this path.
            AddCutConditionDialog.Dispose()
            Exit Sub
        End If


        '新規の加工条件を作成する 追記  1307 
        Dim lDataRowptr As Short
        Dim nNewCutConditionID As Short
        ' Inserting at Count appends the new name row at the end.
        lDataRowptr = grdCutConditionName.Rows.Count
        ' The new name row goes in before the ID and name cells are written, and lDataRowptr is
        ' then the index of that new row.
        grdCutConditionName.Rows.Insert(lDataRowptr)
        ' The same ID is written into the name row and also assigned to lCondNo below. The name
        ' grid and the current condition therefore refer to the same value.
        nNewCutConditionID = GetNewCutConditionID
        grdCutConditionName.Item(grdCutConditionName_CutConditionID_Column.Index, lDataRowptr).Value = nNewCutConditionID
        grdCutConditionName.Item(grdCutConditionName_CutConditionName_Column.Index, lDataRowptr).Value = AddCutConditionDialog.setCutConditionName
        '2.条件
        'コンボボックス登録
        SetCombo_CutConditionName()
        ' The change flag is cleared before the combo box selection is moved to the new condition
        ' on the following lines.
        CutConditionComboBox_ChangeFlag = False
        ' lCondNo must hold the new ID before CutConditionSet and before the FindCondSetID call
        ' below, which finds the record for the thickness cell.
        lCondNo = nNewCutConditionID
        ' The combo position is looked up from the condition ID through
        ' getCutConditionComboBoxIDFromCutConditionID, not taken from the row index in the name
        ' grid.
        CutConditionComboBox.SelectedIndex = getCutConditionComboBoxIDFromCutConditionID(lCondNo)
        ' CutConditionSet runs with lCondNo already set to the new ID. It is followed by
        ' AddConditionDummyLine, so any generated pass lines are added after that line has been
        ' placed.
        CutConditionSet()
        AddConditionDummyLine()
        CopyCutConditionDialog.Dispose()

        '加工設定ボタンを使用可能にしておく 1309
        DetailSetting_TabEnable = True
        ' The tab control switches to owner drawing once DetailSetting_TabEnable is True, so the
        ' form's own tab drawing code paints the tabs from then on.
        Tab_CutSetting.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        CopyCutCondition_Button.Enabled = True

        '追加基準に合わせて、加工条件集をつくってあげる
        '追加ダイアログで設定した値を読み取る
        Dim mCondRepeatCutParam As Short
        Dim mCondWorkParam As Single
        Dim mCondVUncutParam As Single
        Dim mCond1timeZposParam As Single
        Dim mCondMarkoffParam As Single
        Dim mCondtimeCalcFlagParam As Boolean
        Dim nCntMax As Short
        Dim nCnt As Short
        Dim nCntAddMax As Short
        ' nCntAddMax is set only when the pass count is calculated. It stays 0 on the path that
        ' uses the entered repeat count.
        nCntAddMax = 0

        ' Without MakeCondFlag the new condition gets no generated lines, and neither the
        ' thickness box nor the record's thickness cell is written.
        If AddCutConditionDialog.MakeCondFlag Then
            '基本の設定を切り替える
            If AddCutConditionDialog.setMakeCondStationID <> -1 Then
                ' A station ID of -1 keeps the current base station.
                BaseStation_Combo.SelectedIndex = AddCutConditionDialog.setMakeCondStationID
            End If
            ' The tool is always taken from the dialog, unlike the station. It has to be set
            ' before the name lookup below, which reads BaseTool_Combo.Text.
            BaseTool_Combo.SelectedIndex = AddCutConditionDialog.setMakeCondToolID
            mCondRepeatCutParam = AddCutConditionDialog.setMakeCondRepeatCutParam
            ' The work parameter acts as the thickness. It feeds the pass count below and is later
            ' written to WorkThickness_Text and the mWorkTHICKNESS cell.
            mCondWorkParam = AddCutConditionDialog.setMakeCondWorkParam
            '工具長に応じて、-1に合わせる、合わせて変える
            If CFGFileData.Tool.ToolNameSelect Then
                '工具長セレクト方式
                Dim nToolID As Short
                ' The tool entry is found by the name now shown in the combo box, and its
                ' VUncutSet flag picks how the remaining depth is taken.
                nToolID = getToolDataIndexFromName(BaseTool_Combo.Text)
                ' Tools with VUncutSet use the dialog's VUncut value directly. Every other case
                ' uses the negated Z position, so a Z position of 0.2 becomes -0.2, which adds 0.2
                ' to the depth in the pass count below.
                If CFGFileData.Tool.ToolData(nToolID).VUncutSet = True Then
                    mCondVUncutParam = AddCutConditionDialog.setMakeCondVUncutParam
                Else
                    mCondVUncutParam = AddCutConditionDialog.setMakeCondZposParam * -1
                End If
            Else
                '工具長は指定基準
                mCondVUncutParam = AddCutConditionDialog.setMakeCondZposParam * -1
            End If
            ' The per-pass depth, the markoff amount and the calculation flag are copied out
            ' before any lines are generated, so the loops below do not read the dialog again.
            mCond1timeZposParam = AddCutConditionDialog.setMakeCond1timeZposParam
            mCondMarkoffParam = AddCutConditionDialog.setMakeCondMarkoffParam
            mCondtimeCalcFlagParam = AddCutConditionDialog.setMakeCondtimeCalcFlagParam


            'ワタシのために実装、折り返し自動計算をよしなに組み込む
            If mCondtimeCalcFlagParam = False Then
                ' Without the calculation, the entered repeat count is used as it stands. A count
                ' of 0 or less leaves the loop empty and adds no lines.
                nCntMax = mCondRepeatCutParam - 1
                ' Each pass adds a grid line first and then fills it with
                ' conditionParam_MakeCondParamSet, using the zero-based pass index. Pass n
                ' therefore goes to the line added just before it.
                For nCnt = 0 To nCntMax
                    AddConditionLine()
                    conditionParam_MakeCondParamSet(nCnt)
                Next
            Else
                '計算する場合なのだ MarcOFF時+1になるのだ 現場の要望に応えたのだ（MarcOFFが入っていない思案)
                'Now工具長の補正を入れるのだ
                If mCondMarkoffParam = 0 Then
                    ' Pass count is the depth left to cut divided by the depth per pass. CInt
                    ' rounds it to hundredths and Math.Ceiling then rounds up. Example: thickness
                    ' 1.6, VUncut -0.2 and 0.5 per pass give 1.8 / 0.5 = 3.6, so 4 lines numbered
                    ' 0 to 3. A ratio of 3.004 rounds to 3.00 and gives 3 lines, so an overshoot
                    ' under half a hundredth of a pass adds no line. A depth per pass of zero
                    ' makes the quotient infinite or NaN, and CInt throws OverflowException. A
                    ' result of zero or less leaves the loop empty and adds no lines.
                    nCntAddMax = Math.Ceiling(CInt((mCondWorkParam - mCondVUncutParam) / mCond1timeZposParam * 100) / 100)
                    ' The ceiling result is a Double, and it is converted to Short here. For the
                    ' thickness 1.6 example the count is 4, so nCntMax is 3.
                    nCntMax = nCntAddMax - 1
                    For nCnt = 0 To nCntMax
                        AddConditionLine()
                        conditionParam_MakeCondParamSet(nCnt)
                    Next
                Else
                    ' With a markoff value, that amount is taken off the thickness before
                    ' dividing, and one line is added on top. Example: thickness 1.6, markoff 0.1,
                    ' VUncut -0.2 and 0.5 per pass give 1.7 / 0.5 = 3.4. That rounds up to 4, and
                    ' 1 more makes 5 lines numbered 0 to 4.
                    nCntAddMax = Math.Ceiling(CInt((mCondWorkParam - mCondMarkoffParam - mCondVUncutParam) / mCond1timeZposParam * 100) / 100) + 1
                    ' With the markoff example, 5 lines give nCntMax 4. The extra line is added at
                    ' the end of the loop like any other pass.
                    nCntMax = nCntAddMax - 1
                    For nCnt = 0 To nCntMax
                        AddConditionLine()
                        conditionParam_MakeCondParamSet(nCnt)
                    Next
                End If
            End If

            '板厚を書き込む
            WorkThickness_Text.Text = AddCutConditionDialog.setMakeCondWorkParam
            Dim nCondSetIndex As Short
            ' lCondNo still holds the new condition ID at this point, so this finds the record
            ' that CutConditionSet prepared. The thickness goes into that row before
            ' ReSetZPosParam receives the same value.
            nCondSetIndex = FindCondSetID(lCondNo)
            'N工具長補正をいれるのだ
            grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, nCondSetIndex).Value = AddCutConditionDialog.setMakeCondWorkParam
            '工具長補正をシレっと入れてみる
            ReSetZPosParam(AddCutConditionDialog.setMakeCondWorkParam)

        End If

    End Sub
#End Region
End Class
