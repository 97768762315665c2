' Lets the user pick a color from a set of swatches in the ColorSet control array, storing the
' pending choice in SetColor as an OLE color integer and moving Shape1 onto the chosen swatch. On
' load it takes the starting color from Setup.BeforeColor and preselects the matching swatch.
' Swatch 8 holds a custom color, which can be edited through MDIForm1's color dialog. Command1
' writes the pending color to SelectColor, and Command2 writes back the starting color; both then
' close the form.
Option Strict Off
Option Explicit On

Friend Class ColorSelectDialog
    Inherits System.Windows.Forms.Form
    Private SetColor As Integer
    Private DefaltColor As Integer
    ''' <summary>
    ''' Read during Load to paint swatch 8, so it must be assigned before the form loads; it is
    ''' updated when a custom color is accepted.
    ''' </summary>
    Public UserColor As Integer
	
    Private Sub ColorSet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ColorSet.Click
        Dim Index As Short = ColorSet.GetIndex(eventSender)
        Shape1.Left = ColorSet(Index).Left
        Shape1.Top = ColorSet(Index).Top
        ' Kept in OLE form so it compares directly with the ToOle values tested during Load.
        SetColor = ColorTranslator.ToOle(ColorSet(Index).BackColor)

    End Sub
    Private Sub ColorSet_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ColorSet.DoubleClick
        Dim Index As Short = ColorSet.GetIndex(eventSender)
        Try
            Shape1.Left = ColorSet(Index).Left
            Shape1.Top = ColorSet(Index).Top
            ' If the dialog is cancelled, SetColor and swatch 8 keep their old values even though
            ' Shape1 has already moved.
            If Index = 8 Then
                MDIForm1.ComD1Color.AllowFullOpen = True
                MDIForm1.ComD1Color.Color = ColorSet(8).BackColor
                Dim ret As System.Windows.Forms.DialogResult = MDIForm1.ComD1Color.ShowDialog
                If System.Windows.Forms.DialogResult.OK = ret Then
                    SetColor = ColorTranslator.ToOle(MDIForm1.ComD1Color.Color)
                    ColorSet(Index).BackColor = ColorTranslator.FromOle(SetColor)
                    UserColor = SetColor
                End If
            Else
                SetColor = ColorTranslator.ToOle(ColorSet(Index).BackColor)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        SelectColor = SetColor
        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        ' Discards any swatch the user picked and returns the color the dialog opened with.
        SelectColor = DefaltColor
        Me.Close()
    End Sub

    Private Sub viewTool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        FormMove(Me)
        Me.Text = My.Resources.str0640
        Command2.Text = My.Resources.str0307

        DefaltColor = Setup.BeforeColor
        SetColor = DefaltColor

        ' Painted first, so an unmatched starting color later overwrites it.
        ColorSet.Item(8).BackColor = ColorTranslator.FromOle(UserColor)

        ' For example, if BeforeColor equals ToOle(Color.Red), swatch 1 is selected. A color that
        ' is none of the seven named ones lands on swatch 8.
        If SetColor = ColorTranslator.ToOle(Color.Red) Then
            ColorSet_Click(ColorSet.Item(1), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Yellow) Then
            ColorSet_Click(ColorSet.Item(2), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Lime) Then
            ColorSet_Click(ColorSet.Item(3), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Cyan) Then
            ColorSet_Click(ColorSet.Item(4), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Blue) Then
            ColorSet_Click(ColorSet.Item(5), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Magenta) Then
            ColorSet_Click(ColorSet.Item(6), New System.EventArgs())

        ElseIf SetColor = ColorTranslator.ToOle(Color.Black) Then
            ColorSet_Click(ColorSet.Item(7), New System.EventArgs())
        Else
            ColorSet(8).BackColor = ColorTranslator.FromOle(SetColor)
            ColorSet_Click(ColorSet.Item(8), New System.EventArgs())

        End If

        Me.ActiveControl = Command1

    End Sub

End Class
