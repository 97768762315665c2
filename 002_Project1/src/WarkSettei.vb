' Edits the work-area size stored in jele3(Eizumenid), either as a rectangle width and height or
' as one circle diameter. Load copies the stored WK_HL and WK_VR into the text boxes and picks the
' shape from EDrawObj.Old_Work_Type. The two option handlers enable only the chosen shape's
' inputs. OK parses the boxes back into jele3, sets Work_Type, and checks the size against the
' plotter's user area before closing. Cancel sets CanselFlag instead. Paired Enter and MouseDown
' handlers keep the whole text selected when a box gains focus by mouse click.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class WarkSettei
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Each flag is set by that box's Enter handler when focus arrives with a mouse button down.
	''' The MouseDown handler uses it once, so the click that gave focus does not collapse the
	''' selection made by SelectAll.
	''' </summary>
	Private bClickAllSelectFlag_Rect_XSize_Text As Boolean 
	Private bClickAllSelectFlag_Rect_YSize_Text As Boolean 
	Private bClickAllSelectFlag_Circle_Diameter_Text As Boolean 

	''' <summary>
	''' The values are written into jele3 before any check runs. When a check fails and the dialog
	''' stays open, the entry already holds the newly typed size.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click
		On Error GoTo Err_Renamed
		
		
		If Rect_Option.Checked = True Then 
			If Rect_XSize_Text.Text = "" Then 
				jele3(Eizumenid).WK_HL = 0
			Else 
				' VB.Val reads only the leading numeric part: "12abc" gives 12 and "abc" gives 0.
				' A 0 then fails the non-positive check below.
				jele3(Eizumenid).WK_HL = VB.Val(Rect_XSize_Text.Text)
			End If 
			If Rect_YSize_Text.Text = "" Then 
				jele3(Eizumenid).WK_VR = 0
			Else 
				jele3(Eizumenid).WK_VR = VB.Val(Rect_YSize_Text.Text)
			End If 
			' Work_Type is -1 on the rectangle path and 1 on the circle path. The value 1 matches
			' the Old_Work_Type test that Load uses to preselect the circle.
			Work_Type = -1
		Else 
			If Circle_Diameter_Text.Text = "" Then 
				jele3(Eizumenid).WK_HL = 0
				jele3(Eizumenid).WK_VR = 0
			Else 
				' Both dimensions take the diameter, so a circle must fit within both the user
				' width and the user height. For example, with diameter 500, UserWidth 600 and
				' UserHeight 400, WK_HL passes but WK_VR fails, and focus returns to the diameter
				' box.
				jele3(Eizumenid).WK_HL = VB.Val(Circle_Diameter_Text.Text)
				jele3(Eizumenid).WK_VR = VB.Val(Circle_Diameter_Text.Text)
			End If 
			Work_Type = 1
		End If 
		
		' The upper-bound checks run before the non-positive checks. The first failure shows its
		' message, focuses the offending box, and leaves without closing. Circle mode always
		' focuses the diameter box.
		If jele3(Eizumenid).WK_HL > INIFileData.Plotter.UserWidth Then 
			MsgBox(My.Resources.str1124)
			If Rect_Option.Checked = True Then 
				Rect_XSize_Text.Focus()
			Else 
				Circle_Diameter_Text.Focus()
			End If 
			Exit Sub
		End If 
		
		If jele3(Eizumenid).WK_VR > INIFileData.Plotter.UserHeight Then 
			MsgBox(My.Resources.str1124)
			If Rect_Option.Checked = True Then 
				Rect_YSize_Text.Focus()
			Else 
				Circle_Diameter_Text.Focus()
			End If 
			
			Exit Sub
		End If 
		
		If jele3(Eizumenid).WK_HL <= 0 Then 
			MsgBox(My.Resources.str1079)
			If Rect_Option.Checked = True Then 
				Rect_XSize_Text.Focus()
			Else 
				Circle_Diameter_Text.Focus()
			End If 
			Exit Sub
		End If 
		
		If jele3(Eizumenid).WK_VR <= 0 Then 
			MsgBox(My.Resources.str1079)
			If Rect_Option.Checked = True Then 
				Rect_YSize_Text.Focus()
			Else 
				Circle_Diameter_Text.Focus()
			End If 
			
			Exit Sub
		End If 
		
		Me.Close()
		Exit Sub
		
' Any runtime error raised in the handler lands here and shows the same message as a non-positive
' size; the form stays open.
Err_Renamed: 
		MsgBox(My.Resources.str1079)
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
		' The caller can see the cancellation through CanselFlag. On this path jele3 is not
		' modified.
		CanselFlag = True 
		Me.Close()
	End Sub
	
	Private Sub WarkSettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		bClickAllSelectFlag_Rect_XSize_Text = False 
		bClickAllSelectFlag_Rect_YSize_Text = False 
		bClickAllSelectFlag_Circle_Diameter_Text = False 
		' Both options are cleared first, so the Checked = True set below is a real change. That
		' change raises CheckedChanged, and the handler then sets which inputs are enabled.
		Rect_Option.Checked = False 
		Circle_Option.Checked = False 
		Me.Text = My.Resources.str0650
		Frame1.Text = My.Resources.str0651
		Rect_Option.Text = My.Resources.str0363
		Circle_Option.Text = My.Resources.str0362
		Circle_Diameter_Label.Text = My.Resources.str1267
		Cancel_Button.Text = My.Resources.str0307
		Rect_XSize_Text.Text = CStr(jele3(Eizumenid).WK_HL)
		Rect_YSize_Text.Text = CStr(jele3(Eizumenid).WK_VR)
		' The diameter box is seeded from WK_HL because a circle stores its diameter in both WK_HL
		' and WK_VR.
		Circle_Diameter_Text.Text = CStr(jele3(Eizumenid).WK_HL)
		FormMove(Me)
		If EDrawObj.Old_Work_Type = 1 Then 
			Circle_Option.Checked = True 
			Me.ActiveControl = Circle_Diameter_Text
		Else 
			Rect_Option.Checked = True 
			Me.ActiveControl = Rect_XSize_Text
		End If 
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_Option.CheckedChanged
		' The handler acts only when its own option becomes checked. The event raised for the
		' option that is being unchecked, including the one triggered by the assignment below, is
		' ignored by this guard.
		If eventSender.Checked Then 
			Rect_Option.Checked = True 
			Circle_Option.Checked = False 
			Rect_XSize_Label.Enabled = True 
			Rect_XSize_Text.Enabled = True 
			Rect_XSize_Text.BackColor = System.Drawing.SystemColors.Window
			Rect_YSize_Label.Enabled = True 
			Rect_YSize_Text.Enabled = True 
			Rect_YSize_Text.BackColor = System.Drawing.SystemColors.Window
			Circle_Diameter_Label.Enabled = False 
			Circle_Diameter_Text.Enabled = False 
			Circle_Diameter_Text.BackColor = System.Drawing.Color.LightGray
		End If 
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Option.CheckedChanged
		If eventSender.Checked Then 
			Rect_Option.Checked = False 
			Circle_Option.Checked = True 
			Rect_XSize_Label.Enabled = False 
			Rect_XSize_Text.Enabled = False 
			Rect_XSize_Text.BackColor = System.Drawing.Color.LightGray
			Rect_YSize_Label.Enabled = False 
			Rect_YSize_Text.Enabled = False 
			Rect_YSize_Text.BackColor = System.Drawing.Color.LightGray
			Circle_Diameter_Label.Enabled = True 
			Circle_Diameter_Text.Enabled = True 
			Circle_Diameter_Text.BackColor = System.Drawing.SystemColors.Window
		End If 
	End Sub
	
    ''' <summary>
    ''' This MouseDown selects all the text only for the click that brought focus, then clears the
    ''' flag. Later clicks in the box place the caret normally.
    ''' </summary>
    Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Rect_XSize_Text.MouseDown

        If (bClickAllSelectFlag_Rect_XSize_Text = True) Then

            Rect_XSize_Text.SelectAll()

            bClickAllSelectFlag_Rect_XSize_Text = False

        End If

    End Sub

    Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Rect_YSize_Text.MouseDown

        If (bClickAllSelectFlag_Rect_YSize_Text = True) Then

            Rect_YSize_Text.SelectAll()

            bClickAllSelectFlag_Rect_YSize_Text = False

        End If

    End Sub

    Private Sub Text3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Circle_Diameter_Text.MouseDown

        If (bClickAllSelectFlag_Circle_Diameter_Text = True) Then

            Circle_Diameter_Text.SelectAll()

            bClickAllSelectFlag_Circle_Diameter_Text = False

        End If

    End Sub

    ''' <summary>
    ''' The text is parsed as a Short, so only whole numbers 0 to 32767 count as valid. "12.5", "-3"
    ''' and "abc" all fail. An empty box is not checked at all.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_XSize_Text.TextChanged
        ' 数値チェック (未入力なら書式チェックしない)
        If (Rect_XSize_Text.Text <> "") Then

            Dim Ret As Boolean
            Dim RetVal As Short
            Ret = Short.TryParse(Rect_XSize_Text.Text, RetVal)
            If (Ret = True) And (RetVal < 0) Then Ret = False

            If (Ret = False) Then
                ' NG
            End If
        End If
    End Sub

    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_YSize_Text.TextChanged
        ' 数値チェック (未入力なら書式チェックしない)
        If (Rect_YSize_Text.Text <> "") Then

            Dim Ret As Boolean
            Dim RetVal As Short
            Ret = Short.TryParse(Rect_YSize_Text.Text, RetVal)
            If (Ret = True) And (RetVal < 0) Then Ret = False

            If (Ret = False) Then
                ' NG
            End If
        End If
    End Sub

    Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Diameter_Text.TextChanged
        ' 数値チェック (未入力なら書式チェックしない)
        If (Circle_Diameter_Text.Text <> "") Then

            Dim Ret As Boolean
            Dim RetVal As Short
            Ret = Short.TryParse(Circle_Diameter_Text.Text, RetVal)
            If (Ret = True) And (RetVal < 0) Then Ret = False

            If (Ret = False) Then
                ' NG
            End If
        End If
    End Sub

    ''' <summary>
    ''' SelectAll here handles keyboard entry. With a mouse button held, the following MouseDown
    ''' would reset the selection, so the flag asks MouseDown to select everything again.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_XSize_Text.Enter

        Rect_XSize_Text.SelectAll()

        ' Control.MouseButtons reports the buttons currently held down; zero means none are held,
        ' so focus did not arrive by click.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Rect_XSize_Text = True
        End If

    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_YSize_Text.Enter

        Rect_YSize_Text.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Rect_YSize_Text = True
        End If

    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Diameter_Text.Enter

        Circle_Diameter_Text.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Circle_Diameter_Text = True
        End If

    End Sub

    ''' <summary>
    ''' Text that does not parse as a Single, including an empty box, is replaced with "0". When OK
    ''' is pressed, that 0 trips the non-positive check. For example, "abc" becomes "0" as the box
    ''' loses focus.
    ''' </summary>
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_XSize_Text.Leave

        Dim Ret As Boolean
        Dim RetVal As Single

        Ret = Single.TryParse(Rect_XSize_Text.Text, RetVal)
        If (Ret = False) Then
            ' NG

            Rect_XSize_Text.Text = "0"
            
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the width box: unparsable or empty text becomes "0" when focus leaves.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Rect_YSize_Text.Leave

        Dim Ret As Boolean
        Dim RetVal As Single

        Ret = Single.TryParse(Rect_YSize_Text.Text, RetVal)
        If (Ret = False) Then
            ' NG

            Rect_YSize_Text.Text = "0"

        End If
    End Sub

    ''' <summary>
    ''' Same rule for the diameter. Because the box is disabled in rectangle mode, this normally
    ''' runs only while the circle option is active.
    ''' </summary>
    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Circle_Diameter_Text.Leave

        Dim Ret As Boolean
        Dim RetVal As Single

        Ret = Single.TryParse(Circle_Diameter_Text.Text, RetVal)
        If (Ret = False) Then
            ' NG

            Circle_Diameter_Text.Text = "0"

        End If
    End Sub

End Class
