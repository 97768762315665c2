Option Strict Off
Option Explicit On

''' <summary>
''' Comment text settings, opened by the comment click (EditData.Edit_point1, H_flag 10). OK stores
''' the character height and width (mm) and the angle (degrees) in ETextHeight, ETextWidth and
''' Textbuff.angle, and opens the text entry at the clicked point (KomentReNew); typing then goes to
''' EditData.komentout, two Enters place the text. Cancel ends the comment mode.
''' </summary>
Friend Class textparam
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextHeight As System.Windows.Forms.TextBox
    Friend WithEvents TextWidth As System.Windows.Forms.TextBox
    Friend WithEvents TextAngle As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Label1 = New System.Windows.Forms.Label With {.Location = New Point(12, 15), .AutoSize = True}
        Label2 = New System.Windows.Forms.Label With {.Location = New Point(12, 45), .AutoSize = True}
        Label3 = New System.Windows.Forms.Label With {.Location = New Point(12, 75), .AutoSize = True}
        TextHeight = New System.Windows.Forms.TextBox With {.Name = "TextHeight", .Location = New Point(110, 12), .Width = 80}
        TextWidth = New System.Windows.Forms.TextBox With {.Name = "TextWidth", .Location = New Point(110, 42), .Width = 80}
        TextAngle = New System.Windows.Forms.TextBox With {.Name = "TextAngle", .Location = New Point(110, 72), .Width = 80}
        Command1 = New System.Windows.Forms.Button With {.Name = "Command1", .Location = New Point(12, 108), .Width = 80}
        Command2 = New System.Windows.Forms.Button With {.Name = "Command2", .Location = New Point(110, 108), .Width = 80}
        Controls.AddRange(New System.Windows.Forms.Control() {Label1, Label2, Label3, TextHeight, TextWidth, TextAngle, Command1, Command2})
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ClientSize = New Size(205, 145)
        AcceptButton = Command1
        CancelButton = Command2
    End Sub

    Private Sub textparam_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        Text = MDIForm1.komment_edit_menu.Text.Replace("&", "")
        Label1.Text = My.Resources.str0424 & " (mm)"
        Label2.Text = My.Resources.str0423 & " (mm)"
        Label3.Text = My.Resources.str1416 & " (°)"
        Command1.Text = My.Resources.str0817
        Command2.Text = My.Resources.str0307
        ' The last settings are offered again; the first comment starts at 10 by 5 mm.
        If ETextHeight <= 0 Then ETextHeight = 10
        If ETextWidth <= 0 Then ETextWidth = ETextHeight / 2
        TextHeight.Text = CStr(ETextHeight)
        TextWidth.Text = CStr(ETextWidth)
        TextAngle.Text = CStr(Textbuff.angle)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        Dim h, w, a As Single
        On Error GoTo L0
        h = CSng(TextHeight.Text)
        w = CSng(TextWidth.Text)
        a = CSng(TextAngle.Text)
        If h <= 0 Or w <= 0 Then MsgBox(My.Resources.str1476) : Exit Sub
        ETextHeight = h
        ETextWidth = w
        Textbuff.angle = a
        Close()
        ' The entry box opens at the clicked point (TextCurX/Y, set by the click) with this font.
        EDrawObj.Gyoukount = 0
        ReDim TextData(0)
        Call KomentReNew(1)
        EDrawObj.TextLineArea.Visible = True
        MDIForm1.Timer1.Enabled = True
        Exit Sub
L0:
        MsgBox(My.Resources.str1079)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Click
        Close()
        Call GlobalIni()
    End Sub
End Class
