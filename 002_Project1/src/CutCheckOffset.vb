Option Strict Off
Option Explicit On

''' <summary>
''' Offset of the test cut (CutCheck.ValueCheck): the X and Y distance of the test shape from the
''' origin, kept in EobjSetProp.CheckOffsetX / CheckOffsetY. Cancel sets Err.Number 1, which the
''' caller reads as "no test cut".
''' </summary>
Friend Class CutCheckOffset
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The six controls are created with the form; New places and adds them, and Load gives them
    ''' their texts and values.
    ''' </summary>
    Friend WithEvents OffsetX_Label As New System.Windows.Forms.Label
    Friend WithEvents OffsetY_Label As New System.Windows.Forms.Label
    Friend WithEvents OffsetX_Text As New System.Windows.Forms.TextBox
    Friend WithEvents OffsetY_Text As New System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As New System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As New System.Windows.Forms.Button

    ''' <summary>
    ''' A fixed dialog centred on its owner: Enter presses OK_Button through AcceptButton, and
    ''' Escape presses Cancel_Button through CancelButton.
    ''' </summary>
    Public Sub New()
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ClientSize = New System.Drawing.Size(300, 120)
        OffsetX_Label.SetBounds(12, 15, 170, 19)
        OffsetX_Text.SetBounds(190, 12, 90, 19)
        OffsetY_Label.SetBounds(12, 45, 170, 19)
        OffsetY_Text.SetBounds(190, 42, 90, 19)
        OK_Button.SetBounds(110, 80, 80, 26)
        Cancel_Button.SetBounds(200, 80, 80, 26)
        OffsetX_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        OffsetY_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Controls.AddRange(New System.Windows.Forms.Control() {OffsetX_Label, OffsetX_Text, OffsetY_Label, OffsetY_Text, OK_Button, Cancel_Button})
        AcceptButton = OK_Button
        CancelButton = Cancel_Button
    End Sub

    Private Sub CutCheckOffset_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Captions come from the resources at load, and both boxes start from the offsets already
        ' stored, so reopening the dialog shows the last accepted values.
        Text = My.Resources.str0305
        OffsetX_Label.Text = My.Resources.str1087
        OffsetY_Label.Text = My.Resources.str1088
        OK_Button.Text = My.Resources.str0817
        Cancel_Button.Text = My.Resources.str0818
        OffsetX_Text.Text = CStr(EobjSetProp.CheckOffsetX)
        OffsetY_Text.Text = CStr(EobjSetProp.CheckOffsetY)
    End Sub

    ''' <summary>
    ''' Both values must be numbers; CutCheck then checks the shape against the plot area.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim x As String = OffsetX_Text.Text
        Dim y As String = OffsetY_Text.Text
        ' With the JP language, full-width characters typed through an input method are made
        ' narrow, so full-width digits pass IsNumeric and CDbl.
        If AppLang = "JP" Then
            x = StrConv(x, VbStrConv.Narrow, 0)
            y = StrConv(y, VbStrConv.Narrow, 0)
        End If
        ' If either value is not numeric, the message is shown and the dialog stays open; nothing
        ' is stored until both values pass.
        If Not IsNumeric(x) Or Not IsNumeric(y) Then
            MsgBox(My.Resources.str1075)
            Exit Sub
        End If
        ' The values are stored only after both checks pass, so the X and Y offsets always change
        ' together.
        EobjSetProp.CheckOffsetX = CDbl(x)
        EobjSetProp.CheckOffsetY = CDbl(y)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel_Button is also the form's CancelButton, so Escape runs this handler too and
        ' leaves Err.Number 1 for the caller.
        Err.Number = 1
        Me.Close()
    End Sub

End Class
