' Range checks for the 21 theta correction entries on this form, plus select-all-on-click
' behaviour for its numeric text boxes. The 21 boxes are read as three groups of seven: group n
' fills slots 7*(n-1) to 7*(n-1)+6 of a local array. Each slot is compared with the same index of
' the SitaMin and SitaMax tables kept elsewhere in the class. SitaValCheck scans every slot and
' reports the first failure as a 1-based number. CheckSita tests one 0-based slot, shows the
' allowed range and returns focus to the matching box. Each text box has an Enter and MouseDown
' handler pair sharing one per-box flag, so the two handlers only work together in that event
' order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Tests one entry, given by its 0-based slot i (0 to 20), against SitaMin(i) and SitaMax(i).
	''' When the value is out of range it shows a message with the allowed range and puts the caret
	''' back in that box with all text selected. It returns nothing, so a caller that needs a pass
	''' or fail result has to use SitaValCheck. i is ByRef but is only read here.
	''' </summary>
	Private Sub CheckSita(ByRef i As Short)
		Dim txt As String
		' The upper bound 21 gives slots 0 to 21. Only 0 to 20 are filled and read, so slot 21
		' stays 0 and plays no part in the check.
		Dim SetParam(21) As Single
		' Val parses only the leading numeric part of the text, so "12abc" gives 12, and empty or
		' non-numeric text gives 0. That 0 is then range-checked like any typed value. The Double
		' result narrows to Single implicitly under Option Strict Off.
		SetParam(0) = Val(CircleThetaCorrectSitaHead1Text1.Text)
		SetParam(1) = Val(CircleThetaCorrectSitaHead1Text2.Text)
		SetParam(2) = Val(CircleThetaCorrectSitaHead1Text3.Text)
		SetParam(3) = Val(CircleThetaCorrectSitaHead1Text4.Text)
		SetParam(4) = Val(CircleThetaCorrectSitaHead1Text5.Text)
		SetParam(5) = Val(CircleThetaCorrectSitaHead1Text6.Text)
		SetParam(6) = Val(CircleThetaCorrectSitaHead1Text7.Text)

		' The second group of seven boxes maps to slots 7 to 13, so Head2TextK lands in slot 6+K.
		SetParam(7) = Val(CircleThetaCorrectSitaHead2Text1.Text)
		SetParam(8) = Val(CircleThetaCorrectSitaHead2Text2.Text)
		SetParam(9) = Val(CircleThetaCorrectSitaHead2Text3.Text)
		SetParam(10) = Val(CircleThetaCorrectSitaHead2Text4.Text)
		SetParam(11) = Val(CircleThetaCorrectSitaHead2Text5.Text)
		SetParam(12) = Val(CircleThetaCorrectSitaHead2Text6.Text)
		SetParam(13) = Val(CircleThetaCorrectSitaHead2Text7.Text)

		' The third group maps to slots 14 to 20, so Head3TextK lands in slot 13+K.
		SetParam(14) = Val(CircleThetaCorrectSitaHead3Text1.Text)
		SetParam(15) = Val(CircleThetaCorrectSitaHead3Text2.Text)
		SetParam(16) = Val(CircleThetaCorrectSitaHead3Text3.Text)
		SetParam(17) = Val(CircleThetaCorrectSitaHead3Text4.Text)
		SetParam(18) = Val(CircleThetaCorrectSitaHead3Text5.Text)
		SetParam(19) = Val(CircleThetaCorrectSitaHead3Text6.Text)
		SetParam(20) = Val(CircleThetaCorrectSitaHead3Text7.Text)

        ' Both bounds are inclusive: a value equal to SitaMin(i) or SitaMax(i) passes. For
        ' example, with a minimum of -5 and a maximum of 5, an entry of 5 passes and 5.1 fails. Or
        ' evaluates both comparisons, which has no side effect here.
        If (SetParam(i) > SitaMax(i) Or SetParam(i) < SitaMin(i)) Then
            ' The message is the resource text, a line break, then the range label and both
            ' limits. Str puts a leading space before non-negative numbers, so the limits appear
            ' with a space in front of them.
            txt = My.Resources.str1073 & vbCrLf & "範囲は" & Str(SitaMin(i)) & "～" & Str(SitaMax(i))
            ' MsgBox is modal, so the focus change below happens only after the user closes the
            ' message.
            MsgBox(txt)
            ' The case number is the slot, so the box is group i\7+1, position (i Mod 7)+1. For
            ' example, i = 9 gives group 2, position 3, which is CircleThetaCorrectSitaHead2Text3.
            ' A value outside 0 to 20 matches no case, and focus stays where it was.
            Select Case i
                Case 0
                    CircleThetaCorrectSitaHead1Text1.Focus()
                    ' Selecting the whole text after focusing lets the user's next keystroke
                    ' replace the rejected value instead of appending to it.
                    CircleThetaCorrectSitaHead1Text1.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text1.SelectionLength = Len(CircleThetaCorrectSitaHead1Text1.Text)
                Case 1
                    CircleThetaCorrectSitaHead1Text2.Focus()
                    CircleThetaCorrectSitaHead1Text2.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text2.SelectionLength = Len(CircleThetaCorrectSitaHead1Text2.Text)
                Case 2
                    CircleThetaCorrectSitaHead1Text3.Focus()
                    CircleThetaCorrectSitaHead1Text3.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text3.SelectionLength = Len(CircleThetaCorrectSitaHead1Text3.Text)
                Case 3
                    CircleThetaCorrectSitaHead1Text4.Focus()
                    CircleThetaCorrectSitaHead1Text4.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text4.SelectionLength = Len(CircleThetaCorrectSitaHead1Text4.Text)
                Case 4
                    CircleThetaCorrectSitaHead1Text5.Focus()
                    CircleThetaCorrectSitaHead1Text5.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text5.SelectionLength = Len(CircleThetaCorrectSitaHead1Text5.Text)
                Case 5
                    CircleThetaCorrectSitaHead1Text6.Focus()
                    CircleThetaCorrectSitaHead1Text6.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text6.SelectionLength = Len(CircleThetaCorrectSitaHead1Text6.Text)
                Case 6
                    CircleThetaCorrectSitaHead1Text7.Focus()
                    CircleThetaCorrectSitaHead1Text7.SelectionStart = 0
                    CircleThetaCorrectSitaHead1Text7.SelectionLength = Len(CircleThetaCorrectSitaHead1Text7.Text)
                Case 7
                    CircleThetaCorrectSitaHead2Text1.Focus()
                    CircleThetaCorrectSitaHead2Text1.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text1.SelectionLength = Len(CircleThetaCorrectSitaHead2Text1.Text)
                Case 8
                    CircleThetaCorrectSitaHead2Text2.Focus()
                    CircleThetaCorrectSitaHead2Text2.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text2.SelectionLength = Len(CircleThetaCorrectSitaHead2Text2.Text)
                Case 9
                    CircleThetaCorrectSitaHead2Text3.Focus()
                    CircleThetaCorrectSitaHead2Text3.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text3.SelectionLength = Len(CircleThetaCorrectSitaHead2Text3.Text)
                Case 10
                    CircleThetaCorrectSitaHead2Text4.Focus()
                    CircleThetaCorrectSitaHead2Text4.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text4.SelectionLength = Len(CircleThetaCorrectSitaHead2Text4.Text)
                Case 11
                    CircleThetaCorrectSitaHead2Text5.Focus()
                    CircleThetaCorrectSitaHead2Text5.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text5.SelectionLength = Len(CircleThetaCorrectSitaHead2Text5.Text)
                Case 12
                    CircleThetaCorrectSitaHead2Text6.Focus()
                    CircleThetaCorrectSitaHead2Text6.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text6.SelectionLength = Len(CircleThetaCorrectSitaHead2Text6.Text)
                Case 13
                    CircleThetaCorrectSitaHead2Text7.Focus()
                    CircleThetaCorrectSitaHead2Text7.SelectionStart = 0
                    CircleThetaCorrectSitaHead2Text7.SelectionLength = Len(CircleThetaCorrectSitaHead2Text7.Text)
                Case 14
                    CircleThetaCorrectSitaHead3Text1.Focus()
                    CircleThetaCorrectSitaHead3Text1.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text1.SelectionLength = Len(CircleThetaCorrectSitaHead3Text1.Text)
                Case 15
                    CircleThetaCorrectSitaHead3Text2.Focus()
                    CircleThetaCorrectSitaHead3Text2.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text2.SelectionLength = Len(CircleThetaCorrectSitaHead3Text2.Text)
                Case 16
                    CircleThetaCorrectSitaHead3Text3.Focus()
                    CircleThetaCorrectSitaHead3Text3.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text3.SelectionLength = Len(CircleThetaCorrectSitaHead3Text3.Text)
                Case 17
                    CircleThetaCorrectSitaHead3Text4.Focus()
                    CircleThetaCorrectSitaHead3Text4.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text4.SelectionLength = Len(CircleThetaCorrectSitaHead3Text4.Text)
                Case 18
                    CircleThetaCorrectSitaHead3Text5.Focus()
                    CircleThetaCorrectSitaHead3Text5.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text5.SelectionLength = Len(CircleThetaCorrectSitaHead3Text5.Text)
                Case 19
                    CircleThetaCorrectSitaHead3Text6.Focus()
                    CircleThetaCorrectSitaHead3Text6.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text6.SelectionLength = Len(CircleThetaCorrectSitaHead3Text6.Text)
                Case 20
                    CircleThetaCorrectSitaHead3Text7.Focus()
                    CircleThetaCorrectSitaHead3Text7.SelectionStart = 0
                    CircleThetaCorrectSitaHead3Text7.SelectionLength = Len(CircleThetaCorrectSitaHead3Text7.Text)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Checks all 21 entries and returns True only if every one lies within its SitaMin/SitaMax
    ''' bounds. Through ByRef ID it reports 0 on success, or the 1-based number of the first failing
    ''' entry. That number is one more than the slot index CheckSita takes, so ID 10 corresponds to
    ''' CheckSita slot 9.
    ''' </summary>
    Private Function SitaValCheck(ByRef ID As Short) As Boolean
        Dim j As Short
        Dim SetParam(21) As Single
        ' Starting at False means the early Exit Function inside the loop returns failure without
        ' another assignment.
        SitaValCheck = False
        SetParam(0) = Val(CircleThetaCorrectSitaHead1Text1.Text)
        SetParam(1) = Val(CircleThetaCorrectSitaHead1Text2.Text)
        SetParam(2) = Val(CircleThetaCorrectSitaHead1Text3.Text)
        SetParam(3) = Val(CircleThetaCorrectSitaHead1Text4.Text)
        SetParam(4) = Val(CircleThetaCorrectSitaHead1Text5.Text)
        SetParam(5) = Val(CircleThetaCorrectSitaHead1Text6.Text)
        SetParam(6) = Val(CircleThetaCorrectSitaHead1Text7.Text)

        SetParam(7) = Val(CircleThetaCorrectSitaHead2Text1.Text)
        SetParam(8) = Val(CircleThetaCorrectSitaHead2Text2.Text)
        SetParam(9) = Val(CircleThetaCorrectSitaHead2Text3.Text)
        SetParam(10) = Val(CircleThetaCorrectSitaHead2Text4.Text)
        SetParam(11) = Val(CircleThetaCorrectSitaHead2Text5.Text)
        SetParam(12) = Val(CircleThetaCorrectSitaHead2Text6.Text)
        SetParam(13) = Val(CircleThetaCorrectSitaHead2Text7.Text)

        SetParam(14) = Val(CircleThetaCorrectSitaHead3Text1.Text)
        SetParam(15) = Val(CircleThetaCorrectSitaHead3Text2.Text)
        SetParam(16) = Val(CircleThetaCorrectSitaHead3Text3.Text)
        SetParam(17) = Val(CircleThetaCorrectSitaHead3Text4.Text)
        SetParam(18) = Val(CircleThetaCorrectSitaHead3Text5.Text)
        SetParam(19) = Val(CircleThetaCorrectSitaHead3Text6.Text)
        SetParam(20) = Val(CircleThetaCorrectSitaHead3Text7.Text)
        ' Slots are tested in order 0 to 20, so when several entries are out of range, only the
        ' lowest-numbered one is reported.
        For j = 0 To 20
            ' Same inclusive test as CheckSita. For example, if slot 14 holds 30 and SitaMax(14)
            ' is 20, the loop stops here with j = 14.
            If (SetParam(j) > SitaMax(j) Or SetParam(j) < SitaMin(j)) Then
                ' Adding 1 keeps 0 free to mean "no failure". Slot 0 failing gives ID 1, and slot
                ' 14 gives ID 15.
                ID = CShort(j + 1)
                ' Leaves with the False already set, and the remaining slots are not examined.
                Exit Function
            End If
        Next j
        ' Reached only when no slot failed, so ID is reset even if the caller passed in an old
        ' failure number.
        ID = 0
        SitaValCheck = True
    End Function
    ''' <summary>
    ''' A general bounds test usable without a form instance because it is Shared. It returns True
    ''' when MinParam &lt;= setParam &lt;= MaxParam. On failure, MaxOrMin tells which side was
    ''' crossed: True for above the maximum, False for below the minimum.
    ''' </summary>
    Friend Shared Function checkParam(ByVal setParam As Single, ByVal MaxParam As Single, ByVal MinParam As Single, ByRef MaxOrMin As Boolean) As Boolean
        ' Failure is the default, so only the in-range branch has to set the result.
        checkParam = False
        ' The maximum is tested first. For example, setParam 12 with limits 10 and 0 returns False
        ' and sets MaxOrMin to True, whatever its previous value.
        If setParam > MaxParam Then
            MaxOrMin = True
        ElseIf setParam < MinParam Then
            MaxOrMin = False
        Else
            checkParam = True
        End If
    End Function

    ''' <summary>
    ''' When focus arrives, the whole text is selected. If a mouse click brought the focus, that
    ''' click then places the caret and clears the selection, so the flag set here asks the
    ''' following MouseDown to select everything again. Focus from the keyboard, such as Tab, leaves
    ''' MouseButtons at 0, the flag stays down, and this SelectAll stands on its own.
    ''' </summary>
    Private Sub WorkThickness_Text_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles WorkThickness_Text.Enter
        WorkThickness_Text.SelectAll()
        ' Control.MouseButtons is the shared state of the buttons held at this moment. It is
        ' non-zero only while the click that moved focus is still pressed.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_WorkThicknessText = True
        End If
    End Sub

    ''' <summary>
    ''' The handler is declared with plain EventArgs. Visual Basic's relaxed delegate conversion
    ''' still lets it handle MouseDown, whose real argument is MouseEventArgs.
    ''' </summary>
    Private Sub WorkThickness_Text_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles WorkThickness_Text.MouseDown
        ' The flag is true only for the first press after a mouse-driven Enter. Later clicks in a
        ' box that already has focus skip this and place the caret normally.
        If (bClickAllSelectFlag_WorkThicknessText = True) Then
            WorkThickness_Text.SelectAll()
            ' Lowering the flag here is what allows ordinary caret placement on the next click.
            ' Without it, every click would select the whole text again.
            bClickAllSelectFlag_WorkThicknessText = False
        End If
    End Sub


    ''' <summary>
    ''' Same select-all pair for the MinDiameterToolNum_Text box. Its flag is
    ''' bClickAllSelectFlag_ToolNoText, even though the box has a different name.
    ''' </summary>
    Private Sub ToolNoText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterToolNum_Text.Enter
        MinDiameterToolNum_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_ToolNoText = True
        End If
    End Sub
    ''' <summary>
    ''' Clears the ToolNoText flag after reselecting, so this box's next click inside it behaves
    ''' normally.
    ''' </summary>
    Private Sub ToolNoText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameterToolNum_Text.MouseDown
        If (bClickAllSelectFlag_ToolNoText = True) Then
            MinDiameterToolNum_Text.SelectAll()
            bClickAllSelectFlag_ToolNoText = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for MinArcRadius_Text, which uses the bClickAllSelectFlag_MinArcText flag.
    ''' </summary>
    Private Sub MinArcText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinArcRadius_Text.Enter
        MinArcRadius_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinArcText = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the MinArcText flag set by the Enter handler above. This works only because Enter
    ''' fires before MouseDown on a focusing click.
    ''' </summary>
    Private Sub MinArcText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinArcRadius_Text.MouseDown
        If (bClickAllSelectFlag_MinArcText = True) Then
            MinArcRadius_Text.SelectAll()
            bClickAllSelectFlag_MinArcText = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for MinDiameterPress_Text, tracked by the bClickAllSelectFlag_MinRPressText
    ''' flag.
    ''' </summary>
    Private Sub MinRPressText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterPress_Text.Enter
        MinDiameterPress_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinRPressText = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects MinDiameterPress_Text on the focusing click only, then lowers its flag.
    ''' </summary>
    Private Sub MinRPressText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameterPress_Text.MouseDown
        If (bClickAllSelectFlag_MinRPressText = True) Then
            MinDiameterPress_Text.SelectAll()
            bClickAllSelectFlag_MinRPressText = False
        End If
    End Sub
    ''' <summary>
    ''' Select-all pair for MinDiameterZPos_Text. Its flag is named after the box, unlike the flags
    ''' of the earlier boxes.
    ''' </summary>
    Private Sub MinDiameterZPos_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterZPos_Text.Enter
        MinDiameterZPos_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinDiameterZPos_Text = True
        End If
    End Sub
    ''' <summary>
    ''' Tests the flag directly rather than comparing it with True. The effect is the same as in the
    ''' other handlers.
    ''' </summary>
    Private Sub MinDiameterZPos_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameterZPos_Text.MouseDown
        If bClickAllSelectFlag_MinDiameterZPos_Text Then
            MinDiameterZPos_Text.SelectAll()
            bClickAllSelectFlag_MinDiameterZPos_Text = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for MinDiameterSpeed_Text, tracked by bClickAllSelectFlag_MinRSpeedText.
    ''' </summary>
    Private Sub MinRSpeedText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterSpeed_Text.Enter
        MinDiameterSpeed_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinRSpeedText = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects MinDiameterSpeed_Text once per mouse-driven focus change.
    ''' </summary>
    Private Sub MinRSpeedText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameterSpeed_Text.MouseDown
        If (bClickAllSelectFlag_MinRSpeedText = True) Then
            MinDiameterSpeed_Text.SelectAll()
            bClickAllSelectFlag_MinRSpeedText = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for MinDiameterZSpeed_Text, with its own flag, so that state from other
    ''' boxes does not affect it.
    ''' </summary>
    Private Sub MinDiameterZSpeed_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterZSpeed_Text.Enter
        MinDiameterZSpeed_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinDiameterZSpeed_Text = True
        End If
    End Sub
    ''' <summary>
    ''' Lowers the MinDiameterZSpeed_Text flag after the reselect, leaving later clicks free to
    ''' place the caret.
    ''' </summary>
    Private Sub MinDiameterZSpeed_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameterZSpeed_Text.MouseDown
        If (bClickAllSelectFlag_MinDiameterZSpeed_Text = True) Then
            MinDiameterZSpeed_Text.SelectAll()
            bClickAllSelectFlag_MinDiameterZSpeed_Text = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for MinDiameter_Text, tracked by bClickAllSelectFlag_MinRText.
    ''' </summary>
    Private Sub MinRText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameter_Text.Enter
        MinDiameter_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinRText = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects MinDiameter_Text on the click that gave it focus.
    ''' </summary>
    Private Sub MinRText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameter_Text.MouseDown
        If (bClickAllSelectFlag_MinRText = True) Then
            MinDiameter_Text.SelectAll()
            bClickAllSelectFlag_MinRText = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for StartPenPressCorrect_Text, tracked by
    ''' bClickAllSelectFlag_StartPenPressCorrectText.
    ''' </summary>
    Private Sub StartPenPressCorrectText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StartPenPressCorrect_Text.Enter
        StartPenPressCorrect_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_StartPenPressCorrectText = True
        End If
    End Sub
    ''' <summary>
    ''' Declared with plain EventArgs like the WorkThickness handler. It relies on the same relaxed
    ''' delegate conversion for MouseDown.
    ''' </summary>
    Private Sub StartPenPressCorrectText_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles StartPenPressCorrect_Text.MouseDown
        If (bClickAllSelectFlag_StartPenPressCorrectText = True) Then
            StartPenPressCorrect_Text.SelectAll()
            bClickAllSelectFlag_StartPenPressCorrectText = False
        End If
    End Sub

    ''' <summary>
    ''' Select-all pair for ArcCutSpeed_Text. The Enter handler's name differs from its MouseDown
    ''' partner, but the Handles clause ties both to the same box.
    ''' </summary>
    Private Sub ArcCutSpeedTest_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ArcCutSpeed_Text.Enter
        ArcCutSpeed_Text.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_ArcCutSpeedText = True
        End If
    End Sub
    ''' <summary>
    ''' Tests the ArcCutSpeedText flag directly, then lowers it after reselecting.
    ''' </summary>
    Private Sub ArcCutSpeedText_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ArcCutSpeed_Text.MouseDown
        If bClickAllSelectFlag_ArcCutSpeedText Then
            ArcCutSpeed_Text.SelectAll()
            bClickAllSelectFlag_ArcCutSpeedText = False
        End If
    End Sub

    ''' <summary>
    ''' First of the 21 theta correction boxes: slot 0 in CheckSita, and ID 1 from SitaValCheck. It
    ''' gets the same select-all pair, so a rejected value is easy to retype.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text1.Enter
        CircleThetaCorrectSitaHead1Text1.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text1 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 0 box when a click gave it focus.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text1_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text1.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text1 = True) Then
            CircleThetaCorrectSitaHead1Text1.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text1 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 1 box, reported as ID 2 by SitaValCheck.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text2.Enter
        CircleThetaCorrectSitaHead1Text2.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text2 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 1 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text2_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text2.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text2 = True) Then
            CircleThetaCorrectSitaHead1Text2.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text2 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 2 box, reported as ID 3.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text3.Enter
        CircleThetaCorrectSitaHead1Text3.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text3 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 2 box once, then lowers its flag.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text3_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text3.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text3 = True) Then
            CircleThetaCorrectSitaHead1Text3.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text3 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 3 box, reported as ID 4.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text4.Enter
        CircleThetaCorrectSitaHead1Text4.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text4 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 3 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text4_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text4.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text4 = True) Then
            CircleThetaCorrectSitaHead1Text4.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text4 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 4 box, reported as ID 5.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text5.Enter
        CircleThetaCorrectSitaHead1Text5.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text5 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 4 box on the focusing click.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text5_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text5.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text5 = True) Then
            CircleThetaCorrectSitaHead1Text5.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text5 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 5 box, reported as ID 6.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text6.Enter
        CircleThetaCorrectSitaHead1Text6.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text6 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 5 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text6_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text6.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text6 = True) Then
            CircleThetaCorrectSitaHead1Text6.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text6 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 6 box, the last of group 1, reported as ID 7.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text7.Enter
        CircleThetaCorrectSitaHead1Text7.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text7 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 6 box once per mouse-driven focus change.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead1Text7_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text7.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text7 = True) Then
            CircleThetaCorrectSitaHead1Text7.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text7 = False
        End If
    End Sub

    ''' <summary>
    ''' First box of group 2, slot 7 (6+1), reported as ID 8.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text1.Enter
        CircleThetaCorrectSitaHead2Text1.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text1 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 7 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text1_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text1.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text1 = True) Then
            CircleThetaCorrectSitaHead2Text1.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text1 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 8 box, reported as ID 9.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text2.Enter
        CircleThetaCorrectSitaHead2Text2.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text2 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 8 box, then lowers its flag.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text2_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text2.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text2 = True) Then
            CircleThetaCorrectSitaHead2Text2.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text2 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 9 box, reported as ID 10. This is the box CheckSita focuses when i is 9.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text3.Enter
        CircleThetaCorrectSitaHead2Text3.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text3 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 9 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text3_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text3.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text3 = True) Then
            CircleThetaCorrectSitaHead2Text3.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text3 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 10 box, reported as ID 11.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text4.Enter
        CircleThetaCorrectSitaHead2Text4.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text4 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 10 box on the focusing click.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text4_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text4.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text4 = True) Then
            CircleThetaCorrectSitaHead2Text4.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text4 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 11 box, reported as ID 12.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text5.Enter
        CircleThetaCorrectSitaHead2Text5.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text5 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 11 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text5_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text5.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text5 = True) Then
            CircleThetaCorrectSitaHead2Text5.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text5 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 12 box, reported as ID 13.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text6.Enter
        CircleThetaCorrectSitaHead2Text6.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text6 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 12 box once, then clears its flag.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text6_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text6.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text6 = True) Then
            CircleThetaCorrectSitaHead2Text6.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text6 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 13 box, the last of group 2, reported as ID 14.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text7.Enter
        CircleThetaCorrectSitaHead2Text7.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text7 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 13 box.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead2Text7_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text7.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text7 = True) Then
            CircleThetaCorrectSitaHead2Text7.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text7 = False
        End If
    End Sub

    ''' <summary>
    ''' First box of group 3, slot 14 (13+1), reported as ID 15.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead3Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text1.Enter
        CircleThetaCorrectSitaHead3Text1.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text1 = True
        End If
    End Sub
    ''' <summary>
    ''' Reselects the slot 14 box on the click that gave it focus.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead3Text1_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text1.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text1 = True) Then
            CircleThetaCorrectSitaHead3Text1.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text1 = False
        End If
    End Sub

    ''' <summary>
    ''' Slot 15 box, reported as ID 16.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead3Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text2.Enter
        CircleThetaCorrectSitaHead3Text2.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text2 = True
        End If
    End Sub
    ''' <summary>
    ''' Consumes the flag for the slot 15 box, so later clicks in it place the caret normally.
    ''' </summary>
    Private Sub CircleThetaCorrectSitaHead3Text2_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text2.MouseDown
        If (bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text2 = True) Then
            CircleThetaCorrectSitaHead3Text2.SelectAll()
            bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text2 = False
        End If
    End Sub

End Class
