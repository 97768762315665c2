Option Strict Off
Option Explicit On

''' <summary>
''' Register-mark recognition (menu Settings, MDIForm1.tombo_recognition_menu_Click). Edits the
''' drawing's TomboInfoStruct as the output reads it (PlotPrep, sendTomboHoseiCmd, JRCommandAdd):
''' rectangular marks (TomboType 0) at the corners of a Width x Height area, whose size goes to
''' WK_HL / WK_VR, or free marks (TomboType 3, FreeTomboflag) at the listed points. The marks are
''' first looked for at the drawing's extent. OK turns recognition on, as the menu's other branch
''' turns it off.
''' </summary>
Friend Class TomboOption
    Inherits System.Windows.Forms.Form

    Private WithEvents SquareOption As New RadioButton()
    Private WithEvents FreeOption As New RadioButton()
    Private ReadOnly WidthBox As New NumericUpDown()
    Private ReadOnly HeightBox As New NumericUpDown()
    Private ReadOnly FreeGrid As New DataGridView()
    Private WithEvents OKButton As New Button()
    Private WithEvents CancelBtn As New Button()
    ''' <summary>
    ''' The drawing's lower-left corner is taken at Load and becomes the mark origin on OK.
    ''' </summary>
    Private minX, minY As Single

    Public Sub New()
        Text = My.Resources.str1243
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(330, 300)

        SquareOption.Text = My.Resources.str0363
        SquareOption.SetBounds(12, 10, 140, 22)
        FreeOption.Text = My.Resources.str1475
        FreeOption.SetBounds(170, 10, 140, 22)
        Dim wLabel As New Label With {.Text = My.Resources.str0365, .AutoSize = True, .Location = New Point(12, 44)}
        Dim hLabel As New Label With {.Text = My.Resources.str0424, .AutoSize = True, .Location = New Point(170, 44)}
        ' Both boxes keep the default Minimum of 0, show one decimal and accept up to 100000.
        For Each box As NumericUpDown In {WidthBox, HeightBox}
            box.DecimalPlaces = 1
            box.Maximum = 100000
            box.Width = 80
        Next
        WidthBox.Location = New Point(70, 40)
        HeightBox.Location = New Point(228, 40)
        FreeGrid.SetBounds(12, 76, 306, 172)
        FreeGrid.Columns.Add("X", "X")
        FreeGrid.Columns.Add("Y", "Y")
        FreeGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        OKButton.Text = My.Resources.str0817
        OKButton.SetBounds(142, 262, 82, 28)
        CancelBtn.Text = My.Resources.str0818
        CancelBtn.SetBounds(236, 262, 82, 28)
        ' Enter presses OK and Esc presses Cancel.
        AcceptButton = OKButton
        CancelButton = CancelBtn
        Controls.AddRange(New Control() {SquareOption, FreeOption, wLabel, hLabel, WidthBox, HeightBox, FreeGrid, OKButton, CancelBtn})
    End Sub

    Private Sub TomboOption_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Marks are looked for at the drawing's extent: its corners start both lists.
        SeekMinimam()
        minX = EsMinix
        minY = EsMiniy
        ' Math.Max keeps a negative extent from reaching the box, since NumericUpDown.Value throws
        ' below its Minimum of 0.
        WidthBox.Value = CDec(Math.Max(0, EsMaxx - EsMinix))
        HeightBox.Value = CDec(Math.Max(0, EsMaxy - EsMiniy))
        FreeGrid.Rows.Clear()
        ' The four corners are listed anticlockwise from the lower-left.
        For Each p As PointF In {New PointF(EsMinix, EsMiniy), New PointF(EsMaxx, EsMiniy), New PointF(EsMaxx, EsMaxy), New PointF(EsMinix, EsMaxy)}
            FreeGrid.Rows.Add(p.X, p.Y)
        Next
        ' Free marks can be chosen only on machines whose CFG allows them.
        FreeOption.Enabled = CFGFileData.Config.FreeTombo
        SquareOption.Checked = True
        ' The handler is called directly because FreeOption may already be unchecked, and then no
        ' CheckedChanged event is raised to set the enabled state.
        FreeOption_CheckedChanged(FreeOption, EventArgs.Empty)
    End Sub

    Private Sub FreeOption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles FreeOption.CheckedChanged
        FreeGrid.Enabled = FreeOption.Checked
        WidthBox.Enabled = Not FreeOption.Checked
        HeightBox.Enabled = Not FreeOption.Checked
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Dim w As Single = CSng(WidthBox.Value)
        Dim h As Single = CSng(HeightBox.Value)
        Dim i As Integer

        With jele3(Eizumenid).TomboInfoStruct
            .Tomboflag = True
            .FreeTomboflag = FreeOption.Checked
            ' IIf returns an Object, which Option Strict Off converts to the field's type.
            .TomboType = IIf(FreeOption.Checked, 3, 0)
            ' The four rectangle corners are always written, even for free marks. CInt rounds half
            ' to even, so 10.5 becomes 10 and 11.5 becomes 12.
            .Origin.x = CInt(minX) : .Origin.y = CInt(minY)
            .SecondPt.x = CInt(minX + w) : .SecondPt.y = CInt(minY)
            .ThirdPt.x = CInt(minX + w) : .ThirdPt.y = CInt(minY + h)
            .ForthPt.x = CInt(minX) : .ForthPt.y = CInt(minY + h)
            ' ReDim drops the earlier free marks and gives 1001 slots, indexes 0 to 1000.
            ReDim .FreeTomboSet(1000)
            .FreeTomboCount = 0
            If FreeOption.Checked Then
                For i = 0 To FreeGrid.Rows.Count - 1
                    ' The grid's blank entry row at the bottom is skipped. Text that does not
                    ' start with a number reads as 0 through Val.
                    If Not FreeGrid.Rows(i).IsNewRow Then
                        .FreeTomboSet(.FreeTomboCount).X = Val(FreeGrid.Rows(i).Cells(0).Value)
                        .FreeTomboSet(.FreeTomboCount).Y = Val(FreeGrid.Rows(i).Cells(1).Value)
                        .FreeTomboCount = .FreeTomboCount + 1
                    End If
                Next
            End If
        End With
        ' Only rectangular marks set the work area size.
        If Not FreeOption.Checked Then
            jele3(Eizumenid).WK_HL = w
            jele3(Eizumenid).WK_VR = h
        End If

        ' While marks are recognised the menu offers clearing them and the work area is locked.
        MDIForm1.Toolbar1.Items.Item("Tombo").ToolTipText = My.Resources.str1244
        MDIForm1.tombo_recognition_menu.Text = My.Resources.str1244
        MDIForm1.Toolbar1.Items.Item("Swark").Enabled = False
        MDIForm1.wark_view_menu.Enabled = False
        ' The caller tells OK apart from Cancel through DialogResult. Only OK changes the drawing
        ' and the menu.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub CancelBtn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelBtn.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
