' Keeps the numeric fields of the condition settings form in step with the condition grid. Each
' text box has an Enter and MouseDown pair that selects its whole contents when focus arrives,
' including by a mouse click; the Enter handler sets a per-box flag and the first MouseDown clears
' it. Each Leave handler finds the current grid row through FindCondSetID(lCondNo) and takes the
' stored cell, or a configured default, as a fallback. It then parses the typed text, truncates it
' to the configured step, clamps it with checkParam and writes the result to the box and the cell.
' Limits come from NowCondSetParam for plain values and from the selected tool in CFGFileData for
' pressure, Z position and speed, whose shown and stored forms differ.
Partial Class CondSet
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Selecting on Enter covers focus given from the keyboard. The flag is raised only when
	''' Control.MouseButtons reports a held button, meaning focus came with a click, so the
	''' MouseDown handler can repeat the selection for that click.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text3.Enter
        CircleThetaCorrectSitaHead3Text3.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text3 = True
        End If
	End Sub

''' <summary>
''' Repeats the selection once for the click that gave focus, then clears the flag so later clicks
''' inside an already focused box place the caret normally.
''' </summary>
Private Sub CircleThetaCorrectSitaHead3Text3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text3.MouseDown
        If bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text3 = True Then
            CircleThetaCorrectSitaHead3Text3.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text3 = False
        End If
	End Sub
	
	''' <summary>
	''' Every box below follows the same Enter/MouseDown pattern with its own flag, so a click into
	''' one box never causes re-selection in another.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text4.Enter
        CircleThetaCorrectSitaHead3Text4.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text4 = True
        End If
	End Sub

Private Sub CircleThetaCorrectSitaHead3Text4_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text4.MouseDown
        If bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text4 = True Then
            CircleThetaCorrectSitaHead3Text4.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text4 = False
        End If
	End Sub
	
	Private Sub CircleThetaCorrectSitaHead3Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text5.Enter
        CircleThetaCorrectSitaHead3Text5.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text5 = True
        End If
	End Sub

Private Sub CircleThetaCorrectSitaHead3Text5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text5.MouseDown
        If bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text5 = True Then
            CircleThetaCorrectSitaHead3Text5.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text5 = False
        End If
	End Sub
	
	Private Sub CircleThetaCorrectSitaHead3Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text6.Enter
        CircleThetaCorrectSitaHead3Text6.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text6 = True
        End If
	End Sub

Private Sub CircleThetaCorrectSitaHead3Text6_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text6.MouseDown
        If bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text6 = True Then
            CircleThetaCorrectSitaHead3Text6.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text6 = False
        End If
	End Sub
	
	Private Sub CircleThetaCorrectSitaHead3Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text7.Enter
        CircleThetaCorrectSitaHead3Text7.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text7 = True
        End If
	End Sub

Private Sub CircleThetaCorrectSitaHead3Text7_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text7.MouseDown
        If bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text7 = True Then
            CircleThetaCorrectSitaHead3Text7.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text7 = False
        End If
	End Sub
	
	''' <summary>
	''' The flag name follows the handler name rather than the control name; both handlers of this
	''' pair must use the same flag.
	''' </summary>
	Private Sub CircleCutCountDiameterText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountDiameter_Text.Enter
        CircleCutCountDiameter_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleCutCountDiameterText = True
        End If
	End Sub
	
	''' <summary>
	''' The Handles clause, not the routine name, binds this to
	''' CircleCutCountDiameter_Text.MouseDown.
	''' </summary>
	Private Sub ircleCutCountDiameterText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountDiameter_Text.MouseDown
        If bClickAllSelectFlag_CircleCutCountDiameterText = True Then
            CircleCutCountDiameter_Text.SelectAll()
            bClickAllSelectFlag_CircleCutCountDiameterText = False
        End If
	End Sub
	
	Private Sub CircleCutCountPlusCutTimesText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountPlusCutTimes_Text.Enter
        CircleCutCountPlusCutTimes_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleCutCountPlusCutTimesText = True
        End If
	End Sub

Private Sub CircleCutCountPlusCutTimesText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountPlusCutTimes_Text.MouseDown
        If bClickAllSelectFlag_CircleCutCountPlusCutTimesText = True Then
            CircleCutCountPlusCutTimes_Text.SelectAll()
            bClickAllSelectFlag_CircleCutCountPlusCutTimesText = False
        End If
	End Sub
	
	''' <summary>
	''' The flag set here is only cleared by this box's MouseDown, so a keyboard entry leaves it
	''' False and MouseDown does nothing extra.
	''' </summary>
	Private Sub MillingJointNumText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointNum_Text.Enter
        MillingJointNum_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MillingJointNumText = True
        End If
	End Sub
	
	Private Sub MillingJointNumText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointNum_Text.MouseDown
        If bClickAllSelectFlag_MillingJointNumText = True Then
            MillingJointNum_Text.SelectAll()
            bClickAllSelectFlag_MillingJointNumText = False
        End If
	End Sub
	
	Private Sub MillingJointLText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointLong_Text.Enter
        MillingJointLong_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MillingJointLText = True
        End If
	End Sub

Private Sub MillingJointLText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointLong_Text.MouseDown
        If bClickAllSelectFlag_MillingJointLText = True Then
            MillingJointLong_Text.SelectAll()
            bClickAllSelectFlag_MillingJointLText = False
        End If
	End Sub
	
	Private Sub MillingJointHText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointHeight_Text.Enter
        MillingJointHeight_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MillingJointHText = True
        End If
	End Sub

Private Sub MillingJointHText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointHeight_Text.MouseDown
        If bClickAllSelectFlag_MillingJointHText = True Then
            MillingJointHeight_Text.SelectAll()
            bClickAllSelectFlag_MillingJointHText = False
        End If
	End Sub
	
	''' <summary>
	''' The Handles clause binds this pair to MillingFinishOffset_Text even though the routines
	''' carry a different name.
	''' </summary>
	Private Sub FinishOffsetText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingFinishOffset_Text.Enter
        MillingFinishOffset_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MillingFinishOffsetText = True
        End If
	End Sub
	''' <summary>
	''' Clears bClickAllSelectFlag_MillingFinishOffsetText, the same flag its Enter handler raised.
	''' </summary>
	Private Sub FinishOffsetText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingFinishOffset_Text.MouseDown
        If bClickAllSelectFlag_MillingFinishOffsetText = True Then
            MillingFinishOffset_Text.SelectAll()
            bClickAllSelectFlag_MillingFinishOffsetText = False
        End If
	End Sub

	''' <summary>
	''' The Handles clause binds this pair to MillingHatchSpace_Text and its flag
	''' bClickAllSelectFlag_MillingHatchSpaceText.
	''' </summary>
	Private Sub RouteSpaceText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingHatchSpace_Text.Enter
        MillingHatchSpace_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MillingHatchSpaceText = True
        End If
	End Sub

	Private Sub RouteSpaceText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingHatchSpace_Text.MouseDown
        If bClickAllSelectFlag_MillingHatchSpaceText = True Then
            MillingHatchSpace_Text.SelectAll()
            bClickAllSelectFlag_MillingHatchSpaceText = False
        End If
	End Sub

''' <summary>
''' The V-cut boxes from here to the end of the pairs repeat the same select-on-entry logic.
''' </summary>
Private Sub VCutFoldWText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldW_Text.Enter
        VCutFoldW_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_VCutFoldWText = True
        End If
End Sub


Private Sub VCutFoldWText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldW_Text.MouseDown
        If bClickAllSelectFlag_VCutFoldWText = True Then
            VCutFoldW_Text.SelectAll()
            bClickAllSelectFlag_VCutFoldWText = False
        End If
End Sub

Private Sub VCutZUncutSingle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutSingle_Text.Enter
        VCutZUncutSingle_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_VCutZUncutSingleText = True
        End If
End Sub


Private Sub VCutZUncutSingle_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutSingle_Text.MouseDown
        If bClickAllSelectFlag_VCutZUncutSingleText = True Then
            VCutZUncutSingle_Text.SelectAll()
            bClickAllSelectFlag_VCutZUncutSingleText = False
        End If
End Sub


Private Sub VCutZUncutDouble_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutDouble_Text.Enter
        VCutZUncutDouble_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_VCutZUncutDoubleText = True
        End If
End Sub


Private Sub VCutZUncutDouble_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutZUncutDouble_Text.MouseDown
        If bClickAllSelectFlag_VCutZUncutDoubleText = True Then
            VCutZUncutDouble_Text.SelectAll()
            bClickAllSelectFlag_VCutZUncutDoubleText = False
        End If
End Sub

Private Sub VCutFoldWSingle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldWSingle_Text.Enter
        VCutFoldWSingle_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_VCutFoldWSingleText = True
        End If
End Sub


Private Sub VCutFoldWSingle_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutFoldWSingle_Text.MouseDown
        If bClickAllSelectFlag_VCutFoldWSingleText = True Then
            VCutFoldWSingle_Text.SelectAll()
            bClickAllSelectFlag_VCutFoldWSingleText = False
        End If
End Sub


''' <summary>
''' Same select-all pair for the V-cut angle box, using bClickAllSelectFlag_VCutThetaText.
''' </summary>
Private Sub VCutTheta_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutTheta_Text.Enter
    VCutTheta_Text.SelectAll()
    If System.Windows.Forms.Control.MouseButtons <> 0 Then
        bClickAllSelectFlag_VCutThetaText = True
    End If
End Sub


Private Sub VCutTheta_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutTheta_Text.MouseDown
    If bClickAllSelectFlag_VCutThetaText = True Then
        VCutTheta_Text.SelectAll()
        bClickAllSelectFlag_VCutThetaText = False
    End If
End Sub

''' <summary>
''' Validates the start pen pressure correction when the box loses focus, then stores the accepted
''' value in the STARTPRESS column of the current condition's row.
''' </summary>
Private Sub StartPenPressCorrect_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles StartPenPressCorrect_Text.Leave

    Dim p_strInput, p_strInit As String
    ' The parsed value is held as a Single, so the Double from CDbl is narrowed before truncation.
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    ' FindCondSetID maps the current condition number lCondNo to a grid row, and every read and
    ' write below uses that row.
    p_lID = FindCondSetID(lCondNo)
    ' The cell's current value becomes the fallback that is put back if the typed text is not
    ' numeric.
    p_strInit = grdCondSet.Item( _
  grdCondSet_STARTPRESS_Column.Index, _
  p_lID _
  ).Value

    p_sngDefault = NowCondSetParam.StartPenPressCorrect.DefaultParam
    p_sngMax = NowCondSetParam.StartPenPressCorrect.MaxParam
    p_sngMin = NowCondSetParam.StartPenPressCorrect.MinParam

    ' An empty cell falls back to the configured default, which VB converts from Single to text.
    If p_strInit Is Nothing Then
        p_strInit = p_sngDefault
    End If

    ' checkParam returns False for a value outside the limits, so a stored value out of range is
    ' replaced by the default and never restored.
    If checkParam( _
        Val(p_strInit), _
        p_sngMax, _
        p_sngMin, _
        p_bResult _
      ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = StartPenPressCorrect_Text.Text
    ' Full-width digits are narrowed for Japanese so that IsNumeric and CDbl read them as ordinary
    ' digits.
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    ' Text that is not numeric, including an empty box, brings back the fallback and leaves the
    ' grid cell unchanged.
    If IsNumeric(p_strInput) = False Then
        StartPenPressCorrect_Text.Text = p_strInit
        Exit Sub
    End If

    Dim p_decimal As Short

    ' DecimalPoint is used as a scale factor, not as a count of digits.
    p_decimal = NowCondSetParam.StartPenPressCorrect.DecimalPoint

    ' CDbl reads the text with the same culture rules as IsNumeric, so "1,000" keeps its full
    ' value.
    p_sngInput = CDbl(p_strInput)
    ' Multiplying, flooring and dividing truncates to the step: with DecimalPoint 10, 2.37 becomes
    ' 23.7, then 23, then 2.3. Floor goes toward negative infinity, so −2.37 becomes −2.4.
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    ' The truncated value is shown at once, so the box holds what is range-checked and saved.
    p_strInput = p_sngInput.ToString()
    StartPenPressCorrect_Text.Text = p_strInput

    ' When the check fails, the fourth argument selects the bound: True writes the maximum, False
    ' the minimum. For example, with a maximum of 50 an input of 72.4 leaves 50 in the box.
    If checkParam( _
    Val(p_strInput), _
    p_sngMax, _
    p_sngMin, _
    p_bResult _
  ) = False Then
        If p_bResult = True Then
            StartPenPressCorrect_Text.Text = p_sngMax
        Else
            StartPenPressCorrect_Text.Text = p_sngMin
        End If
    End If

    ' The cell gets the box text after clamping, so it matches what the user sees.
    grdCondSet.Item( _
    grdCondSet_STARTPRESS_Column.Index, _
    p_lID _
  ).Value = StartPenPressCorrect_Text.Text
End Sub

''' <summary>
''' Same validation as the start pressure handler, using the MinDiameter limits and the MINMUMR
''' column.
''' </summary>
Private Sub MinDiameter_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinDiameter_Text.Leave

    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINMUMR_Column.Index, _
  p_lID _
  ).Value

    p_sngDefault = NowCondSetParam.MinDiameter.DefaultParam
    p_sngMax = NowCondSetParam.MinDiameter.MaxParam
    p_sngMin = NowCondSetParam.MinDiameter.MinParam

    If p_strInit Is Nothing Then
        p_strInit = p_sngDefault
    End If

    If checkParam( _
        Val(p_strInit), _
        p_sngMax, _
        p_sngMin, _
        p_bResult _
      ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = MinDiameter_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        MinDiameter_Text.Text = p_strInit
        Exit Sub
    End If

    Dim p_decimal As Short

    ' The step for this value comes from MinDiameter.DecimalPoint, so changing that setting
    ' changes how many decimals survive.
    p_decimal = NowCondSetParam.MinDiameter.DecimalPoint

    p_sngInput = CDbl(p_strInput)
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinDiameter_Text.Text = p_strInput

    If checkParam( _
    Val(p_strInput), _
    p_sngMax, _
    p_sngMin, _
    p_bResult _
  ) = False Then
        If p_bResult = True Then
            MinDiameter_Text.Text = p_sngMax
        Else
            MinDiameter_Text.Text = p_sngMin
        End If
    End If

    ' Only reached after a numeric input, so the cell is never overwritten by rejected text.
    grdCondSet.Item( _
    grdCondSet_MINMUMR_Column.Index, _
    p_lID _
  ).Value = MinDiameter_Text.Text
End Sub

''' <summary>
''' Same validation for the minimum arc radius, using the MinArcRadius limits and the MINARC column.
''' </summary>
Private Sub MinArcRadius_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinArcRadius_Text.Leave

    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINARC_Column.Index, _
  p_lID _
  ).Value

    p_sngDefault = NowCondSetParam.MinArcRadius.DefaultParam
    p_sngMax = NowCondSetParam.MinArcRadius.MaxParam
    p_sngMin = NowCondSetParam.MinArcRadius.MinParam

    If p_strInit Is Nothing Then
        p_strInit = p_sngDefault
    End If

    If checkParam( _
        Val(p_strInit), _
        p_sngMax, _
        p_sngMin, _
        p_bResult _
      ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = MinArcRadius_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        MinArcRadius_Text.Text = p_strInit
        Exit Sub
    End If

    Dim p_decimal As Short

    ' Truncation uses the arc radius step, independent of the other fields.
    p_decimal = NowCondSetParam.MinArcRadius.DecimalPoint

    p_sngInput = CDbl(p_strInput)
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinArcRadius_Text.Text = p_strInput

    If checkParam( _
    Val(p_strInput), _
    p_sngMax, _
    p_sngMin, _
    p_bResult _
  ) = False Then
        If p_bResult = True Then
            MinArcRadius_Text.Text = p_sngMax
        Else
            MinArcRadius_Text.Text = p_sngMin
        End If
    End If

    ' Writes the clamped text to the MINARC cell of the row found above.
    grdCondSet.Item( _
    grdCondSet_MINARC_Column.Index, _
    p_lID _
  ).Value = MinArcRadius_Text.Text
End Sub

''' <summary>
''' Same validation for the minimum-diameter tool number, using the MINTOOL column; the number
''' passes through Single and the floor step like the decimal fields.
''' </summary>
Private Sub MinDiameterToolNum_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinDiameterToolNum_Text.Leave

    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINTOOL_Column.Index, _
  p_lID _
  ).Value

    p_sngDefault = NowCondSetParam.MinDiameterToolNum.DefaultParam
    p_sngMax = NowCondSetParam.MinDiameterToolNum.MaxParam
    p_sngMin = NowCondSetParam.MinDiameterToolNum.MinParam

    If p_strInit Is Nothing Then
        p_strInit = p_sngDefault
    End If

    If checkParam( _
        Val(p_strInit), _
        p_sngMax, _
        p_sngMin, _
        p_bResult _
      ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = MinDiameterToolNum_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        MinDiameterToolNum_Text.Text = p_strInit
        Exit Sub
    End If

    Dim p_decimal As Short

    ' With a DecimalPoint of 1, the floor step drops any fraction, e.g. 3.9 becomes 3.
    p_decimal = NowCondSetParam.MinDiameterToolNum.DecimalPoint

    p_sngInput = CDbl(p_strInput)
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinDiameterToolNum_Text.Text = p_strInput

    If checkParam( _
    Val(p_strInput), _
    p_sngMax, _
    p_sngMin, _
    p_bResult _
  ) = False Then
        If p_bResult = True Then
            MinDiameterToolNum_Text.Text = p_sngMax
        Else
            MinDiameterToolNum_Text.Text = p_sngMin
        End If
    End If

    grdCondSet.Item( _
    grdCondSet_MINTOOL_Column.Index, _
    p_lID _
  ).Value = MinDiameterToolNum_Text.Text
End Sub

''' <summary>
''' Validates the minimum-diameter pressure. Its limits depend on the tool shown in
''' MinDiameterTool_ComboBox, not on NowCondSetParam.
''' </summary>
Private Sub MinDiameterPress_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinDiameterPress_Text.Leave

    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    Dim p_decimal, p_shtCustom As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINPRESS_Column.Index, _
  p_lID _
  ).Value

    ' getToolDataIndexFromName gives -1 when the combo text names no configured tool.
    p_shtCustom = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
    If p_shtCustom <> -1 Then
        ' A named tool supplies its own pressure default, limits and step.
        p_sngDefault = CFGFileData.Tool.ToolData(p_shtCustom).PressParam.DefaultParam
        p_sngMax = CFGFileData.Tool.ToolData(p_shtCustom).PressParam.MaxParam
        p_sngMin = CFGFileData.Tool.ToolData(p_shtCustom).PressParam.MinParam
        p_decimal = CFGFileData.Tool.ToolData(p_shtCustom).PressParam.DecimalPoint

    ElseIf CFGFileData.Tool.ToolNumberSelect = True And IsNumeric(MinDiameterTool_ComboBox.Text) = True Then
        ' Reached when no tool has that name, ToolNumberSelect is on and the combo text is
        ' numeric; such tools share the BaseToolParam limits.
        p_sngDefault = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam
        p_sngMax = CFGFileData.Tool.BaseToolParam.PressParam.MaxParam
        p_sngMin = CFGFileData.Tool.BaseToolParam.PressParam.MinParam
        p_decimal = CFGFileData.Tool.BaseToolParam.PressParam.DecimalPoint

    Else
        ' With neither a named tool nor an accepted tool number, the typed text stays as it is and
        ' the grid cell is not touched.
        Exit Sub
    End If

    ' The fallback is set only after the limits are known, because the default depends on the tool
    ' branch.
    If p_strInit Is Nothing Then p_strInit = p_sngDefault
    If checkParam( _
          Val(p_strInit), _
          p_sngMax, _
          p_sngMin, _
          p_bResult _
        ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = MinDiameterPress_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        MinDiameterPress_Text.Text = p_strInit
        Exit Sub
    End If

    ' p_decimal here comes from the chosen tool entry, so the truncation step follows the tool.
    p_sngInput = CDbl(p_strInput)
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinDiameterPress_Text.Text = p_strInput

    If checkParam( _
        Val(p_strInput), _
        p_sngMax, _
        p_sngMin, _
        p_bResult _
       ) = False Then
        If p_bResult = True Then
            MinDiameterPress_Text.Text = p_sngMax
        Else
            MinDiameterPress_Text.Text = p_sngMin
        End If

    End If

    ' Writes the clamped text to the MINPRESS cell.
    grdCondSet.Item( _
  grdCondSet_MINPRESS_Column.Index, _
  p_lID _
  ).Value = MinDiameterPress_Text.Text

End Sub

''' <summary>
''' Validates the minimum-diameter Z position. The box shows a view value, while the grid and the
''' limits hold the stored value; the two are converted using the value from the row's
''' mWorkTHICKNESS column.
''' </summary>
Private Sub MinDiameterZPos_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinDiameterZPos_Text.Leave

    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_sngZPosName As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    Dim p_decimal, p_shtCustom As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINRZPOS_Column.Index, _
  p_lID _
  ).Value

    p_shtCustom = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)

    ' The value from the mWorkTHICKNESS column is passed to every conversion in this handler.
    p_sngZPosName = grdCondSet.Item( _
  grdCondSet_mWorkTHICKNESS_Column.Index, _
  p_lID _
  ).Value

    ' Tool lookup works as in the pressure handler, but reads ZPosParam.
    If p_shtCustom <> -1 Then
        p_sngDefault = CFGFileData.Tool.ToolData(p_shtCustom).ZPosParam.DefaultParam
        p_sngMin = CFGFileData.Tool.ToolData(p_shtCustom).ZPosParam.MinParam
        p_sngMax = CFGFileData.Tool.ToolData(p_shtCustom).ZPosParam.MaxParam
        p_decimal = CFGFileData.Tool.ToolData(p_shtCustom).ZPosParam.DecimalPoint

    ElseIf CFGFileData.Tool.ToolNumberSelect = True And IsNumeric(MinDiameterTool_ComboBox.Text) = True Then
        p_sngDefault = CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam
        p_sngMin = CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam
        p_sngMax = CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam
        p_decimal = CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint

    Else
        Exit Sub
    End If

    If p_strInit Is Nothing Then p_strInit = p_sngDefault
    ' Bounds are passed as minimum then maximum, the reverse of the other handlers. The clamp
    ' branch below matches this, so a True result still writes the bound passed second.
    If checkParam( _
          Val(p_strInit), _
          p_sngMin, _
          p_sngMax, _
          p_bResult _
        ) = False Then
        p_strInit = p_sngDefault
    End If


    Dim v_dblZPos As Single

    p_strInput = MinDiameterZPos_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        ' The fallback is a stored value, so it is converted to its view form before being shown
        ' in the box.
        GetZPosViewParamFromZPosSaveParam(p_strInit, CSng(p_strInit), p_sngZPosName)

        MinDiameterZPos_Text.Text = p_strInit
        Exit Sub
    End If

    ' Truncation works on the view value as typed, before any conversion.
    p_sngInput = CDbl(p_strInput)
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinDiameterZPos_Text.Text = p_strInput

    ' The truncated view value is converted into v_dblZPos, and the check runs on that stored
    ' value because the limits are in stored terms.
    GetZPosSaveParamFromZPosViewParam(v_dblZPos, Val(p_strInput), p_sngZPosName)
    If checkParam( _
    v_dblZPos, _
    p_sngMin, _
    p_sngMax, _
    p_bResult _
  ) = False Then

        If p_bResult = True Then
            ' The chosen bound is converted to view form and displayed as text.
            GetZPosViewParamFromZPosSaveParam(p_sngMin, p_sngMin, p_sngZPosName)
            MinDiameterZPos_Text.Text = CStr(p_sngMin)
        Else
            GetZPosViewParamFromZPosSaveParam(p_sngMax, p_sngMax, p_sngZPosName)
            MinDiameterZPos_Text.Text = CStr(p_sngMax)
        End If
    End If
    ' Recomputed from the final box text so the stored value fits both an accepted input and a
    ' clamped bound.
    GetZPosSaveParamFromZPosViewParam(v_dblZPos, Val(MinDiameterZPos_Text.Text), p_sngZPosName)

    ' Unlike the other handlers, the cell receives the converted number, not the box text.
    grdCondSet.Item( _
  grdCondSet_MINRZPOS_Column.Index, _
  p_lID _
  ).Value = v_dblZPos

End Sub

''' <summary>
''' Validates the minimum-diameter speed. The box shows plotter units, while the grid, fallback and
''' limits use the units produced by ChangeSpeedUnit_PlotterUnitTomm.
''' </summary>
Private Sub MinDiameterSpeed_Text_Leave( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs _
  ) Handles MinDiameterSpeed_Text.Leave


    Dim p_strInput, p_strInit As String
    Dim p_sngMax, p_sngMin, p_sngDefault, p_sngInput As Single
    Dim p_bResult As Boolean
    Dim p_lID As Short

    Dim p_decimal, p_shtCustom As Short

    p_lID = FindCondSetID(lCondNo)
    p_strInit = grdCondSet.Item( _
  grdCondSet_MINRSPEED_Column.Index, _
  p_lID _
  ).Value

    ' Tool lookup works as in the pressure handler, but reads SpeedParam.
    p_shtCustom = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
    If p_shtCustom <> -1 Then
        p_sngDefault = CFGFileData.Tool.ToolData(p_shtCustom).SpeedParam.DefaultParam
        p_sngMax = CFGFileData.Tool.ToolData(p_shtCustom).SpeedParam.MaxParam
        p_sngMin = CFGFileData.Tool.ToolData(p_shtCustom).SpeedParam.MinParam
        p_decimal = CFGFileData.Tool.ToolData(p_shtCustom).SpeedParam.DecimalPoint

    ElseIf CFGFileData.Tool.ToolNumberSelect = True And IsNumeric(MinDiameterTool_ComboBox.Text) = True Then
        p_sngDefault = CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam
        p_sngMax = CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam
        p_sngMin = CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam
        p_decimal = CFGFileData.Tool.BaseToolParam.SpeedParam.DecimalPoint

    Else
        Exit Sub
    End If

    ' The stored fallback stays in stored units here; it is converted only when displayed.
    If p_strInit Is Nothing Then p_strInit = p_sngDefault
    If checkParam( _
          Val(p_strInit), _
          p_sngMax, _
          p_sngMin, _
          p_bResult _
        ) = False Then
        p_strInit = p_sngDefault
    End If

    p_strInput = MinDiameterSpeed_Text.Text
    If AppLang = "JP" Then p_strInput = StrConv(p_strInput, VbStrConv.Narrow)

    If IsNumeric(p_strInput) = False Then
        ' The stored fallback is converted to plotter units, since the box never holds stored
        ' units.
        MinDiameterSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(CSng(Val(p_strInit)))
        Exit Sub
    End If

    p_sngInput = CDbl(p_strInput)
    ' Truncation works in plotter units, on the number the user typed.
    p_sngInput *= p_decimal
    p_sngInput = Math.Floor(p_sngInput)
    p_sngInput /= p_decimal

    p_strInput = p_sngInput.ToString()
    MinDiameterSpeed_Text.Text = p_strInput

    ' Converted for the check because the limits are in stored units, not plotter units.
    p_strInput = ChangeSpeedUnit_PlotterUnitTomm(Val(p_strInput))

    If checkParam( _
    Val(p_strInput), _
    p_sngMax, _
    p_sngMin, _
    p_bResult _
  ) = False Then
        If p_bResult = True Then
            ' The bound is converted back to plotter units before display.
            MinDiameterSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(p_sngMax)
        Else
            MinDiameterSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(p_sngMin)
        End If
    End If

    ' The cell receives the final box text converted to stored units, so a clamped bound is
    ' converted both ways before it is saved.
    grdCondSet.Item( _
    grdCondSet_MINRSPEED_Column.Index, _
    p_lID _
  ).Value = ChangeSpeedUnit_PlotterUnitTomm(CSng(MinDiameterSpeed_Text.Text))

End Sub

End Class
