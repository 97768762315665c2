' Dialog that lets the user choose cancel, a parameter update, a database update, or both updates,
' and hands the choice back through EobjSetProp.JokenSetValue. JokenValue works as flags: -1 means
' nothing chosen, 0 cancel, 1 parameters, 2 database and 3 both. The CancelWaku, UpdateWaku and
' DatabaseWaku frames show the current selection.
Partial Friend Class JokenKakunin
    Inherits System.Windows.Forms.Form
    Dim JokenValue As Short

    Private Sub CancelIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelIcon.Click
        JokenValue = 0
        CancelWaku.Visible = True
        UpdateWaku.Visible = False
        DatabaseWaku.Visible = False
        Command4.Enabled = True
    End Sub

    Private Sub UpdateParamIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateParamIcon.Click
        ' Toggles the parameter part: none or cancel becomes 1, database-only 2 becomes both 3,
        ' and both 3 drops back to 2. A value of 1 stays 1.
        If JokenValue = 0 Or JokenValue = -1 Then
            JokenValue = 1
            UpdateWaku.Visible = True
        ElseIf JokenValue = 2 Then
            JokenValue = 3
            UpdateWaku.Visible = True
        ElseIf JokenValue = 3 Then
            JokenValue = 2
            UpdateWaku.Visible = False
        End If
        CancelWaku.Visible = False
        Command4.Enabled = True
    End Sub

    Private Sub UpdateDatabaseIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles UpdateDatabaseIcon.Click
        ' Mirrors the parameter toggle for the database part: 1 gains it to become 3, 3 loses it
        ' to become 1, and 2 stays 2.
        If JokenValue = 0 Or JokenValue = -1 Then
            JokenValue = 2
            DatabaseWaku.Visible = True
        ElseIf JokenValue = 3 Then
            JokenValue = 1
            DatabaseWaku.Visible = False
        ElseIf JokenValue = 1 Then
            JokenValue = 3
            DatabaseWaku.Visible = True
        End If
        CancelWaku.Visible = False
        Command4.Enabled = True
    End Sub

    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' -1 means nothing has been chosen yet, so no value is written.
        If JokenValue = -1 Then Return
        EobjSetProp.JokenSetValue = JokenValue
        Close()
    End Sub

    Private Sub JokenKakunin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Text = My.Resources.str0500
        Label1.Text = My.Resources.str0501
        Frame1.Text = My.Resources.str0502
        JokenValue = -1
        Command4.Enabled = False
        ' Centres the dialog on the primary screen. Only X and Y are applied, so the zero width
        ' and height are ignored.
        SetBounds((Screen.PrimaryScreen.Bounds.Width - Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Height) / 2, 0, 0, BoundsSpecified.X Or BoundsSpecified.Y)
    End Sub

End Class
