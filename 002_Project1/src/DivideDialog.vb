Option Strict Off
Option Explicit On

''' <summary>
''' Where a line is split (SetSinP.RetDown, mode 21, before Divide_Line): at its midpoint, or at
''' a distance from its end point. OK stores the choice in INIFileData.Other.DivisionCutFlag and
''' DivisionCutValue (mm), which Divide_Line reads and CAMLINK.INI keeps; Cancel keeps them.
''' </summary>
Friend Class DivideDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are built in New; Load gives them their texts and the stored choice.
    ''' </summary>
    Friend WithEvents OptionMiddle As System.Windows.Forms.RadioButton
    Friend WithEvents OptionLength As System.Windows.Forms.RadioButton
    Friend WithEvents Text1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button

    ''' <summary>
    ''' A fixed dialog centred on its owner: Enter presses Command1 (OK) through AcceptButton, and
    ''' Escape presses Command2 (Cancel) through CancelButton.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        OptionMiddle = New System.Windows.Forms.RadioButton With {.Name = "OptionMiddle", .Location = New Point(12, 12), .AutoSize = True}
        OptionLength = New System.Windows.Forms.RadioButton With {.Name = "OptionLength", .Location = New Point(12, 40), .AutoSize = True}
        Text1 = New System.Windows.Forms.TextBox With {.Name = "Text1", .Location = New Point(160, 38), .Width = 70}
        Label1 = New System.Windows.Forms.Label With {.Text = "mm", .Location = New Point(235, 42), .AutoSize = True}
        Command1 = New System.Windows.Forms.Button With {.Name = "Command1", .Location = New Point(12, 75), .Width = 80}
        Command2 = New System.Windows.Forms.Button With {.Name = "Command2", .Location = New Point(160, 75), .Width = 80}
        Controls.AddRange(New System.Windows.Forms.Control() {OptionMiddle, OptionLength, Text1, Label1, Command1, Command2})
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ClientSize = New Size(270, 112)
        AcceptButton = Command1
        CancelButton = Command2
    End Sub

    Private Sub DivideDialog_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' The title is the menu item's text with the & mnemonic markers taken out.
        Text = MDIForm1.divideline_out_menu.Text.Replace("&", "")
        OptionMiddle.Text = My.Resources.str0596
        OptionLength.Text = My.Resources.str1474
        Command1.Text = My.Resources.str0817
        Command2.Text = My.Resources.str0307
        ' The two radio buttons show the stored flag: True selects the distance option and False
        ' selects the midpoint.
        OptionLength.Checked = INIFileData.Other.DivisionCutFlag
        OptionMiddle.Checked = Not INIFileData.Other.DivisionCutFlag
        ' The stored distance is shown even when the midpoint is selected, so switching to the
        ' distance option offers the last value.
        Text1.Text = CStr(INIFileData.Other.DivisionCutValue)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        Dim v As Single
        If OptionLength.Checked Then
            ' Only the distance option needs a value. Text that does not parse as a Single, or a
            ' zero or negative distance, shows the message and keeps the dialog open; "12.5" is
            ' stored as 12.5, while "0" and "abc" are refused.
            If Not Single.TryParse(Text1.Text, v) OrElse v <= 0 Then
                MsgBox(My.Resources.str1079)
                Exit Sub
            End If
            ' With the midpoint chosen, the old distance is left in place for the next time.
            INIFileData.Other.DivisionCutValue = v
        End If
        ' The flag is stored in both cases and after the value, so whenever the flag is True a
        ' distance that passed the check is already stored.
        INIFileData.Other.DivisionCutFlag = OptionLength.Checked
        Close()
    End Sub
End Class
