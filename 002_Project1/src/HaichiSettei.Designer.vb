<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HaichiSettei
	Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            If ShapeContainer1 IsNot Nothing Then
                Dim i As Integer
                For i = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
                    ShapeContainer1.Shapes(i).Dispose()
                Next
                ShapeContainer1.Shapes.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents UpButton1 As UpDownButton
    Public WithEvents DownButton1 As UpDownButton
    Public WithEvents UpButton2 As UpDownButton
    Public WithEvents DownButton2 As UpDownButton
    Public WithEvents UpButton3 As UpDownButton
    Public WithEvents DownButton3 As UpDownButton
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents span_x As System.Windows.Forms.TextBox
    Public WithEvents Tsuuryou As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents span_xy As System.Windows.Forms.TextBox
    Public WithEvents fukusha_count2 As System.Windows.Forms.TextBox
    Public WithEvents fukusha_count1 As System.Windows.Forms.TextBox
    Public WithEvents LineIndex As System.Windows.Forms.TextBox
    Public WithEvents ofset_x As System.Windows.Forms.TextBox
    Public WithEvents ofset_y As System.Windows.Forms.TextBox
    Public WithEvents _EKx_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _EKx_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _EKx_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _EKx_3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _EKx_4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents zukeisize As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LSuuryou As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _Esousaku_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Esousaku_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Esousaku_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekaisuu_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekaisuu_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekaisuu_0 As DashLineShape
    Public WithEvents _Ekosuu_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekosuu_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekosuu_0 As DashLineShape
    Public WithEvents _Eofsety_4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsety_3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsety_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsety_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsety_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekankaku_4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekankaku_3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekankaku_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekankaku_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Ekankaku_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsetx_4 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsetx_3 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsetx_2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsetx_1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Eofsetx_0 As Microsoft.VisualBasic.PowerPacks.LineShape
    Public WithEvents _Esounyu_1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents _Esounyu_0 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents _suu_0 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents _suu_1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents warksize As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Max_fc2 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Max_fc1 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents drect_label2 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Prebox As System.Windows.Forms.PictureBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents EKx As LineShapeArray
    Public WithEvents Ekaisuu As LineShapeArray
    Public WithEvents Ekankaku As LineShapeArray
    Public WithEvents Ekosuu As LineShapeArray
    Public WithEvents Eofsetx As LineShapeArray
    Public WithEvents Eofsety As LineShapeArray
    Public WithEvents Esousaku As LineShapeArray
    Public WithEvents Esounyu As OvalShapeArray
    Public WithEvents suu As OvalShapeArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me._EKx_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._EKx_0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._EKx_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._EKx_3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._EKx_4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Esousaku_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Esousaku_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Esousaku_0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekaisuu_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekaisuu_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekaisuu_0 = New DashLineShape()
        Me._Ekosuu_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekosuu_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekosuu_0 = New DashLineShape()
        Me._Eofsety_4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsety_3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsety_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsety_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsety_0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekankaku_4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekankaku_3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekankaku_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekankaku_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Ekankaku_0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsetx_4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsetx_3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsetx_2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsetx_1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Eofsetx_0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me._Esounyu_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me._Esounyu_0 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me._suu_0 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me._suu_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.DownButton3 = New UpDownButton()
        Me.UpButton3 = New UpDownButton()
        Me.DownButton2 = New UpDownButton()
        Me.UpButton2 = New UpDownButton()
        Me.DownButton1 = New UpDownButton()
        Me.UpButton1 = New UpDownButton()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.span_x = New System.Windows.Forms.TextBox()
        Me.Tsuuryou = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.span_xy = New System.Windows.Forms.TextBox()
        Me.fukusha_count2 = New System.Windows.Forms.TextBox()
        Me.fukusha_count1 = New System.Windows.Forms.TextBox()
        Me.LineIndex = New System.Windows.Forms.TextBox()
        Me.ofset_x = New System.Windows.Forms.TextBox()
        Me.ofset_y = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.zukeisize = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LSuuryou = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.warksize = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Max_fc2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Max_fc1 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.drect_label2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Picture2 = New System.Windows.Forms.Panel()
        Me.Prebox = New System.Windows.Forms.PictureBox()
        Me.EKx = New LineShapeArray(Me.components)
        Me.Ekaisuu = New LineShapeArray(Me.components)
        Me.Ekankaku = New LineShapeArray(Me.components)
        Me.Ekosuu = New LineShapeArray(Me.components)
        Me.Eofsetx = New LineShapeArray(Me.components)
        Me.Eofsety = New LineShapeArray(Me.components)
        Me.Esousaku = New LineShapeArray(Me.components)
        Me.Esounyu = New OvalShapeArray(Me.components)
        Me.suu = New OvalShapeArray(Me.components)
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Picture2.SuspendLayout()
        CType(Me.Prebox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EKx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ekaisuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ekankaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ekosuu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Eofsetx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Eofsety, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Esousaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Esounyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.suu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._EKx_2, Me._EKx_0, Me._EKx_1, Me._EKx_3, Me._EKx_4, Me._Esousaku_2, Me._Esousaku_1, Me._Esousaku_0, Me._Ekaisuu_2, Me._Ekaisuu_1, Me._Ekaisuu_0, Me._Ekosuu_2, Me._Ekosuu_1, Me._Ekosuu_0, Me._Eofsety_4, Me._Eofsety_3, Me._Eofsety_2, Me._Eofsety_1, Me._Eofsety_0, Me._Ekankaku_4, Me._Ekankaku_3, Me._Ekankaku_2, Me._Ekankaku_1, Me._Ekankaku_0, Me._Eofsetx_4, Me._Eofsetx_3, Me._Eofsetx_2, Me._Eofsetx_1, Me._Eofsetx_0, Me._Esounyu_1, Me._Esounyu_0, Me._suu_0, Me._suu_1, Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(517, 308)
        Me.ShapeContainer1.TabIndex = 41
        Me.ShapeContainer1.TabStop = False
        '
        '_EKx_2
        '
        Me._EKx_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EKx_2.Enabled = False
        Me.EKx.SetIndex(Me._EKx_2, CType(2, Short))
        Me._EKx_2.Name = "_EKx_2"
        Me._EKx_2.X1 = 437
        Me._EKx_2.X2 = 458
        Me._EKx_2.Y1 = 150
        Me._EKx_2.Y2 = 150
        '
        '_EKx_0
        '
        Me._EKx_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EKx_0.Enabled = False
        Me.EKx.SetIndex(Me._EKx_0, CType(0, Short))
        Me._EKx_0.Name = "_EKx_0"
        Me._EKx_0.X1 = 436
        Me._EKx_0.X2 = 441
        Me._EKx_0.Y1 = 150
        Me._EKx_0.Y2 = 140
        '
        '_EKx_1
        '
        Me._EKx_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EKx_1.Enabled = False
        Me.EKx.SetIndex(Me._EKx_1, CType(1, Short))
        Me._EKx_1.Name = "_EKx_1"
        Me._EKx_1.X1 = 436
        Me._EKx_1.X2 = 441
        Me._EKx_1.Y1 = 150
        Me._EKx_1.Y2 = 160
        '
        '_EKx_3
        '
        Me._EKx_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EKx_3.Enabled = False
        Me.EKx.SetIndex(Me._EKx_3, CType(3, Short))
        Me._EKx_3.Name = "_EKx_3"
        Me._EKx_3.X1 = 454
        Me._EKx_3.X2 = 458
        Me._EKx_3.Y1 = 142
        Me._EKx_3.Y2 = 150
        '
        '_EKx_4
        '
        Me._EKx_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._EKx_4.Enabled = False
        Me.EKx.SetIndex(Me._EKx_4, CType(4, Short))
        Me._EKx_4.Name = "_EKx_4"
        Me._EKx_4.X1 = 454
        Me._EKx_4.X2 = 458
        Me._EKx_4.Y1 = 159
        Me._EKx_4.Y2 = 150
        '
        '_Esousaku_2
        '
        Me._Esousaku_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Esousaku_2.Enabled = False
        Me.Esousaku.SetIndex(Me._Esousaku_2, CType(2, Short))
        Me._Esousaku_2.Name = "_Esousaku_2"
        Me._Esousaku_2.X1 = 475
        Me._Esousaku_2.X2 = 465
        Me._Esousaku_2.Y1 = 235
        Me._Esousaku_2.Y2 = 230
        '
        '_Esousaku_1
        '
        Me._Esousaku_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Esousaku_1.Enabled = False
        Me.Esousaku.SetIndex(Me._Esousaku_1, CType(1, Short))
        Me._Esousaku_1.Name = "_Esousaku_1"
        Me._Esousaku_1.X1 = 455
        Me._Esousaku_1.X2 = 465
        Me._Esousaku_1.Y1 = 235
        Me._Esousaku_1.Y2 = 230
        '
        '_Esousaku_0
        '
        Me._Esousaku_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Esousaku_0.Enabled = False
        Me.Esousaku.SetIndex(Me._Esousaku_0, CType(0, Short))
        Me._Esousaku_0.Name = "_Esousaku_0"
        Me._Esousaku_0.X1 = 465
        Me._Esousaku_0.X2 = 465
        Me._Esousaku_0.Y1 = 255
        Me._Esousaku_0.Y2 = 230
        '
        '_Ekaisuu_2
        '
        Me._Ekaisuu_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekaisuu_2.Enabled = False
        Me.Ekaisuu.SetIndex(Me._Ekaisuu_2, CType(2, Short))
        Me._Ekaisuu_2.Name = "_Ekaisuu_2"
        Me._Ekaisuu_2.X1 = 385
        Me._Ekaisuu_2.X2 = 390
        Me._Ekaisuu_2.Y1 = 270
        Me._Ekaisuu_2.Y2 = 260
        '
        '_Ekaisuu_1
        '
        Me._Ekaisuu_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekaisuu_1.Enabled = False
        Me.Ekaisuu.SetIndex(Me._Ekaisuu_1, CType(1, Short))
        Me._Ekaisuu_1.Name = "_Ekaisuu_1"
        Me._Ekaisuu_1.X1 = 385
        Me._Ekaisuu_1.X2 = 390
        Me._Ekaisuu_1.Y1 = 250
        Me._Ekaisuu_1.Y2 = 260
        '
        '_Ekaisuu_0
        '
        Me._Ekaisuu_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekaisuu_0.BorderStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me._Ekaisuu_0.Enabled = False
        Me.Ekaisuu.SetIndex(Me._Ekaisuu_0, CType(0, Short))
        Me._Ekaisuu_0.Name = "_Ekaisuu_0"
        Me._Ekaisuu_0.X1 = 355
        Me._Ekaisuu_0.X2 = 395
        Me._Ekaisuu_0.Y1 = 260
        Me._Ekaisuu_0.Y2 = 260
        '
        '_Ekosuu_2
        '
        Me._Ekosuu_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekosuu_2.Enabled = False
        Me.Ekosuu.SetIndex(Me._Ekosuu_2, CType(2, Short))
        Me._Ekosuu_2.Name = "_Ekosuu_2"
        Me._Ekosuu_2.X1 = 375
        Me._Ekosuu_2.X2 = 365
        Me._Ekosuu_2.Y1 = 155
        Me._Ekosuu_2.Y2 = 150
        '
        '_Ekosuu_1
        '
        Me._Ekosuu_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekosuu_1.Enabled = False
        Me.Ekosuu.SetIndex(Me._Ekosuu_1, CType(1, Short))
        Me._Ekosuu_1.Name = "_Ekosuu_1"
        Me._Ekosuu_1.X1 = 355
        Me._Ekosuu_1.X2 = 365
        Me._Ekosuu_1.Y1 = 155
        Me._Ekosuu_1.Y2 = 150
        '
        '_Ekosuu_0
        '
        Me._Ekosuu_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekosuu_0.BorderStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me._Ekosuu_0.Enabled = False
        Me.Ekosuu.SetIndex(Me._Ekosuu_0, CType(0, Short))
        Me._Ekosuu_0.Name = "_Ekosuu_0"
        Me._Ekosuu_0.X1 = 365
        Me._Ekosuu_0.X2 = 365
        Me._Ekosuu_0.Y1 = 205
        Me._Ekosuu_0.Y2 = 150
        '
        '_Eofsety_4
        '
        Me._Eofsety_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsety_4.Enabled = False
        Me.Eofsety.SetIndex(Me._Eofsety_4, CType(4, Short))
        Me._Eofsety_4.Name = "_Eofsety_4"
        Me._Eofsety_4.X1 = 380
        Me._Eofsety_4.X2 = 385
        Me._Eofsety_4.Y1 = 230
        Me._Eofsety_4.Y2 = 220
        '
        '_Eofsety_3
        '
        Me._Eofsety_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsety_3.Enabled = False
        Me.Eofsety.SetIndex(Me._Eofsety_3, CType(3, Short))
        Me._Eofsety_3.Name = "_Eofsety_3"
        Me._Eofsety_3.X1 = 380
        Me._Eofsety_3.X2 = 385
        Me._Eofsety_3.Y1 = 210
        Me._Eofsety_3.Y2 = 220
        '
        '_Eofsety_2
        '
        Me._Eofsety_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsety_2.Enabled = False
        Me.Eofsety.SetIndex(Me._Eofsety_2, CType(2, Short))
        Me._Eofsety_2.Name = "_Eofsety_2"
        Me._Eofsety_2.X1 = 350
        Me._Eofsety_2.X2 = 355
        Me._Eofsety_2.Y1 = 220
        Me._Eofsety_2.Y2 = 230
        '
        '_Eofsety_1
        '
        Me._Eofsety_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsety_1.Enabled = False
        Me.Eofsety.SetIndex(Me._Eofsety_1, CType(1, Short))
        Me._Eofsety_1.Name = "_Eofsety_1"
        Me._Eofsety_1.X1 = 350
        Me._Eofsety_1.X2 = 355
        Me._Eofsety_1.Y1 = 220
        Me._Eofsety_1.Y2 = 210
        '
        '_Eofsety_0
        '
        Me._Eofsety_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsety_0.Enabled = False
        Me.Eofsety.SetIndex(Me._Eofsety_0, CType(0, Short))
        Me._Eofsety_0.Name = "_Eofsety_0"
        Me._Eofsety_0.X1 = 350
        Me._Eofsety_0.X2 = 385
        Me._Eofsety_0.Y1 = 220
        Me._Eofsety_0.Y2 = 220
        '
        '_Ekankaku_4
        '
        Me._Ekankaku_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekankaku_4.Enabled = False
        Me.Ekankaku.SetIndex(Me._Ekankaku_4, CType(4, Short))
        Me._Ekankaku_4.Name = "_Ekankaku_4"
        Me._Ekankaku_4.X1 = 410
        Me._Ekankaku_4.X2 = 420
        Me._Ekankaku_4.Y1 = 175
        Me._Ekankaku_4.Y2 = 180
        '
        '_Ekankaku_3
        '
        Me._Ekankaku_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekankaku_3.Enabled = False
        Me.Ekankaku.SetIndex(Me._Ekankaku_3, CType(3, Short))
        Me._Ekankaku_3.Name = "_Ekankaku_3"
        Me._Ekankaku_3.X1 = 410
        Me._Ekankaku_3.X2 = 400
        Me._Ekankaku_3.Y1 = 175
        Me._Ekankaku_3.Y2 = 180
        '
        '_Ekankaku_2
        '
        Me._Ekankaku_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekankaku_2.Enabled = False
        Me.Ekankaku.SetIndex(Me._Ekankaku_2, CType(2, Short))
        Me._Ekankaku_2.Name = "_Ekankaku_2"
        Me._Ekankaku_2.X1 = 400
        Me._Ekankaku_2.X2 = 410
        Me._Ekankaku_2.Y1 = 190
        Me._Ekankaku_2.Y2 = 195
        '
        '_Ekankaku_1
        '
        Me._Ekankaku_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekankaku_1.Enabled = False
        Me.Ekankaku.SetIndex(Me._Ekankaku_1, CType(1, Short))
        Me._Ekankaku_1.Name = "_Ekankaku_1"
        Me._Ekankaku_1.X1 = 420
        Me._Ekankaku_1.X2 = 410
        Me._Ekankaku_1.Y1 = 190
        Me._Ekankaku_1.Y2 = 195
        '
        '_Ekankaku_0
        '
        Me._Ekankaku_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Ekankaku_0.Enabled = False
        Me.Ekankaku.SetIndex(Me._Ekankaku_0, CType(0, Short))
        Me._Ekankaku_0.Name = "_Ekankaku_0"
        Me._Ekankaku_0.X1 = 410
        Me._Ekankaku_0.X2 = 410
        Me._Ekankaku_0.Y1 = 175
        Me._Ekankaku_0.Y2 = 195
        '
        '_Eofsetx_4
        '
        Me._Eofsetx_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsetx_4.Enabled = False
        Me.Eofsetx.SetIndex(Me._Eofsetx_4, CType(4, Short))
        Me._Eofsetx_4.Name = "_Eofsetx_4"
        Me._Eofsetx_4.X1 = 400
        Me._Eofsetx_4.X2 = 410
        Me._Eofsetx_4.Y1 = 270
        Me._Eofsetx_4.Y2 = 275
        '
        '_Eofsetx_3
        '
        Me._Eofsetx_3.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsetx_3.Enabled = False
        Me.Eofsetx.SetIndex(Me._Eofsetx_3, CType(3, Short))
        Me._Eofsetx_3.Name = "_Eofsetx_3"
        Me._Eofsetx_3.X1 = 410
        Me._Eofsetx_3.X2 = 420
        Me._Eofsetx_3.Y1 = 275
        Me._Eofsetx_3.Y2 = 270
        '
        '_Eofsetx_2
        '
        Me._Eofsetx_2.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsetx_2.Enabled = False
        Me.Eofsetx.SetIndex(Me._Eofsetx_2, CType(2, Short))
        Me._Eofsetx_2.Name = "_Eofsetx_2"
        Me._Eofsetx_2.X1 = 410
        Me._Eofsetx_2.X2 = 420
        Me._Eofsetx_2.Y1 = 245
        Me._Eofsetx_2.Y2 = 250
        '
        '_Eofsetx_1
        '
        Me._Eofsetx_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsetx_1.Enabled = False
        Me.Eofsetx.SetIndex(Me._Eofsetx_1, CType(1, Short))
        Me._Eofsetx_1.Name = "_Eofsetx_1"
        Me._Eofsetx_1.X1 = 410
        Me._Eofsetx_1.X2 = 400
        Me._Eofsetx_1.Y1 = 245
        Me._Eofsetx_1.Y2 = 250
        '
        '_Eofsetx_0
        '
        Me._Eofsetx_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Eofsetx_0.Enabled = False
        Me.Eofsetx.SetIndex(Me._Eofsetx_0, CType(0, Short))
        Me._Eofsetx_0.Name = "_Eofsetx_0"
        Me._Eofsetx_0.X1 = 410
        Me._Eofsetx_0.X2 = 410
        Me._Eofsetx_0.Y1 = 245
        Me._Eofsetx_0.Y2 = 275
        '
        '_Esounyu_1
        '
        Me._Esounyu_1.BackColor = System.Drawing.SystemColors.Window
        Me._Esounyu_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Esounyu_1.Enabled = False
        Me._Esounyu_1.FillColor = System.Drawing.Color.Black
        Me._Esounyu_1.FillStyle = CType(-1, Microsoft.VisualBasic.PowerPacks.FillStyle)
        Me.Esounyu.SetIndex(Me._Esounyu_1, CType(1, Short))
        Me._Esounyu_1.Location = New System.Drawing.Point(485, 220)
        Me._Esounyu_1.Name = "_Esounyu_1"
        Me._Esounyu_1.Size = New System.Drawing.Size(6, 6)
        '
        '_Esounyu_0
        '
        Me._Esounyu_0.BackColor = System.Drawing.SystemColors.Window
        Me._Esounyu_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Esounyu_0.Enabled = False
        Me._Esounyu_0.FillColor = System.Drawing.Color.Black
        Me._Esounyu_0.FillStyle = CType(-1, Microsoft.VisualBasic.PowerPacks.FillStyle)
        Me.Esounyu.SetIndex(Me._Esounyu_0, CType(0, Short))
        Me._Esounyu_0.Location = New System.Drawing.Point(460, 220)
        Me._Esounyu_0.Name = "_Esounyu_0"
        Me._Esounyu_0.Size = New System.Drawing.Size(6, 6)
        '
        '_suu_0
        '
        Me._suu_0.BackColor = System.Drawing.SystemColors.Window
        Me._suu_0.BorderColor = System.Drawing.SystemColors.WindowText
        Me._suu_0.Enabled = False
        Me._suu_0.FillColor = System.Drawing.Color.Black
        Me.suu.SetIndex(Me._suu_0, CType(0, Short))
        Me._suu_0.Location = New System.Drawing.Point(385, 195)
        Me._suu_0.Name = "_suu_0"
        Me._suu_0.Size = New System.Drawing.Size(51, 51)
        '
        '_suu_1
        '
        Me._suu_1.BackColor = System.Drawing.SystemColors.Window
        Me._suu_1.BorderColor = System.Drawing.SystemColors.WindowText
        Me._suu_1.Enabled = False
        Me._suu_1.FillColor = System.Drawing.Color.Black
        Me.suu.SetIndex(Me._suu_1, CType(1, Short))
        Me._suu_1.Location = New System.Drawing.Point(385, 125)
        Me._suu_1.Name = "_suu_1"
        Me._suu_1.Size = New System.Drawing.Size(51, 51)
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.Enabled = False
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(350, 115)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(156, 161)
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(456, 344)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(73, 24)
        Me.Command3.TabIndex = 2
        Me.Command3.Text = "ｷｬﾝｾﾙ"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(352, 344)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(73, 22)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "OK"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(533, 339)
        Me.SSTab1.TabIndex = 0
        Me.SSTab1.TabStop = False
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(525, 313)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "配列設定"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me.DownButton3)
        Me.Picture1.Controls.Add(Me.UpButton3)
        Me.Picture1.Controls.Add(Me.DownButton2)
        Me.Picture1.Controls.Add(Me.UpButton2)
        Me.Picture1.Controls.Add(Me.DownButton1)
        Me.Picture1.Controls.Add(Me.UpButton1)
        Me.Picture1.Controls.Add(Me.Command4)
        Me.Picture1.Controls.Add(Me.Command2)
        Me.Picture1.Controls.Add(Me.span_x)
        Me.Picture1.Controls.Add(Me.Tsuuryou)
        Me.Picture1.Controls.Add(Me.Text1)
        Me.Picture1.Controls.Add(Me.span_xy)
        Me.Picture1.Controls.Add(Me.fukusha_count2)
        Me.Picture1.Controls.Add(Me.fukusha_count1)
        Me.Picture1.Controls.Add(Me.LineIndex)
        Me.Picture1.Controls.Add(Me.ofset_x)
        Me.Picture1.Controls.Add(Me.ofset_y)
        Me.Picture1.Controls.Add(Me.Label18)
        Me.Picture1.Controls.Add(Me.Label17)
        Me.Picture1.Controls.Add(Me.Label16)
        Me.Picture1.Controls.Add(Me.zukeisize)
        Me.Picture1.Controls.Add(Me.Label15)
        Me.Picture1.Controls.Add(Me.LSuuryou)
        Me.Picture1.Controls.Add(Me.Label9)
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Controls.Add(Me.Label1)
        Me.Picture1.Controls.Add(Me.warksize)
        Me.Picture1.Controls.Add(Me.Label14)
        Me.Picture1.Controls.Add(Me.Label13)
        Me.Picture1.Controls.Add(Me.Label12)
        Me.Picture1.Controls.Add(Me.Label11)
        Me.Picture1.Controls.Add(Me.Label10)
        Me.Picture1.Controls.Add(Me.Max_fc2)
        Me.Picture1.Controls.Add(Me.Label8)
        Me.Picture1.Controls.Add(Me.Max_fc1)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Controls.Add(Me.Label5)
        Me.Picture1.Controls.Add(Me.Label4)
        Me.Picture1.Controls.Add(Me.drect_label2)
        Me.Picture1.Controls.Add(Me.Label2)
        Me.Picture1.Controls.Add(Me.ShapeContainer1)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(4, 2)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(517, 308)
        Me.Picture1.TabIndex = 0
        '
        'DownButton3
        '
        Me.DownButton3.BackColor = System.Drawing.SystemColors.Control
        Me.DownButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DownButton3.Location = New System.Drawing.Point(208, 197)
        Me.DownButton3.Name = "DownButton3"
        Me.DownButton3.Size = New System.Drawing.Size(18, 13)
        Me.DownButton3.TabIndex = 40
        Me.DownButton3.TabStop = False
        Me.DownButton3.UpDownKind = UpDownButton.Kind.Down
        Me.DownButton3.UpDownOrientation = UpDownButton.Orientation.Vertical
        Me.DownButton3.UseVisualStyleBackColor = False
        '
        'UpButton3
        '
        Me.UpButton3.BackColor = System.Drawing.SystemColors.Control
        Me.UpButton3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpButton3.Location = New System.Drawing.Point(208, 184)
        Me.UpButton3.Name = "UpButton3"
        Me.UpButton3.Size = New System.Drawing.Size(18, 13)
        Me.UpButton3.TabIndex = 39
        Me.UpButton3.TabStop = False
        Me.UpButton3.UpDownKind = UpDownButton.Kind.Up
        Me.UpButton3.UpDownOrientation = UpDownButton.Orientation.Vertical
        Me.UpButton3.UseVisualStyleBackColor = False
        '
        'DownButton2
        '
        Me.DownButton2.BackColor = System.Drawing.SystemColors.Control
        Me.DownButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DownButton2.Location = New System.Drawing.Point(208, 157)
        Me.DownButton2.Name = "DownButton2"
        Me.DownButton2.Size = New System.Drawing.Size(18, 13)
        Me.DownButton2.TabIndex = 38
        Me.DownButton2.TabStop = False
        Me.DownButton2.UpDownKind = UpDownButton.Kind.Down
        Me.DownButton2.UpDownOrientation = UpDownButton.Orientation.Vertical
        Me.DownButton2.UseVisualStyleBackColor = False
        '
        'UpButton2
        '
        Me.UpButton2.BackColor = System.Drawing.SystemColors.Control
        Me.UpButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpButton2.Location = New System.Drawing.Point(208, 144)
        Me.UpButton2.Name = "UpButton2"
        Me.UpButton2.Size = New System.Drawing.Size(18, 13)
        Me.UpButton2.TabIndex = 37
        Me.UpButton2.TabStop = False
        Me.UpButton2.UpDownKind = UpDownButton.Kind.Up
        Me.UpButton2.UpDownOrientation = UpDownButton.Orientation.Vertical
        Me.UpButton2.UseVisualStyleBackColor = False
        '
        'DownButton1
        '
        Me.DownButton1.BackColor = System.Drawing.SystemColors.Control
        Me.DownButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DownButton1.Location = New System.Drawing.Point(141, 16)
        Me.DownButton1.Name = "DownButton1"
        Me.DownButton1.Size = New System.Drawing.Size(29, 33)
        Me.DownButton1.TabIndex = 36
        Me.DownButton1.TabStop = False
        Me.DownButton1.UpDownKind = UpDownButton.Kind.Down
        Me.DownButton1.UpDownOrientation = UpDownButton.Orientation.Horizontal
        Me.DownButton1.UseVisualStyleBackColor = False
        '
        'UpButton1
        '
        Me.UpButton1.BackColor = System.Drawing.SystemColors.Control
        Me.UpButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UpButton1.Location = New System.Drawing.Point(171, 16)
        Me.UpButton1.Name = "UpButton1"
        Me.UpButton1.Size = New System.Drawing.Size(29, 33)
        Me.UpButton1.TabIndex = 35
        Me.UpButton1.TabStop = False
        Me.UpButton1.UpDownKind = UpDownButton.Kind.Up
        Me.UpButton1.UpDownOrientation = UpDownButton.Orientation.Horizontal
        Me.UpButton1.UseVisualStyleBackColor = False
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(208, 16)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(65, 33)
        Me.Command4.TabIndex = 7
        Me.Command4.Text = "挿入"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(272, 16)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(65, 33)
        Me.Command2.TabIndex = 8
        Me.Command2.Text = "削除"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'span_x
        '
        Me.span_x.BackColor = System.Drawing.SystemColors.Window
        Me.span_x.ForeColor = System.Drawing.SystemColors.WindowText
        Me.span_x.Location = New System.Drawing.Point(112, 104)
        Me.span_x.MaxLength = 0
        Me.span_x.Multiline = True
        Me.span_x.Name = "span_x"
        Me.span_x.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.span_x.Size = New System.Drawing.Size(71, 27)
        Me.span_x.TabIndex = 2
        Me.span_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Tsuuryou
        '
        Me.Tsuuryou.BackColor = System.Drawing.SystemColors.Window
        Me.Tsuuryou.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tsuuryou.Location = New System.Drawing.Point(135, 224)
        Me.Tsuuryou.MaxLength = 0
        Me.Tsuuryou.Multiline = True
        Me.Tsuuryou.Name = "Tsuuryou"
        Me.Tsuuryou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tsuuryou.Size = New System.Drawing.Size(71, 27)
        Me.Tsuuryou.TabIndex = 6
        Me.Tsuuryou.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(352, 8)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(161, 91)
        Me.Text1.TabIndex = 26
        Me.Text1.TabStop = False
        '
        'span_xy
        '
        Me.span_xy.BackColor = System.Drawing.SystemColors.Window
        Me.span_xy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.span_xy.Location = New System.Drawing.Point(247, 104)
        Me.span_xy.MaxLength = 0
        Me.span_xy.Multiline = True
        Me.span_xy.Name = "span_xy"
        Me.span_xy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.span_xy.Size = New System.Drawing.Size(71, 27)
        Me.span_xy.TabIndex = 3
        Me.span_xy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fukusha_count2
        '
        Me.fukusha_count2.BackColor = System.Drawing.SystemColors.Window
        Me.fukusha_count2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fukusha_count2.Location = New System.Drawing.Point(135, 184)
        Me.fukusha_count2.MaxLength = 0
        Me.fukusha_count2.Multiline = True
        Me.fukusha_count2.Name = "fukusha_count2"
        Me.fukusha_count2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fukusha_count2.Size = New System.Drawing.Size(71, 27)
        Me.fukusha_count2.TabIndex = 5
        Me.fukusha_count2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fukusha_count1
        '
        Me.fukusha_count1.BackColor = System.Drawing.SystemColors.Window
        Me.fukusha_count1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fukusha_count1.Location = New System.Drawing.Point(135, 144)
        Me.fukusha_count1.MaxLength = 0
        Me.fukusha_count1.Multiline = True
        Me.fukusha_count1.Name = "fukusha_count1"
        Me.fukusha_count1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fukusha_count1.Size = New System.Drawing.Size(71, 27)
        Me.fukusha_count1.TabIndex = 4
        Me.fukusha_count1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LineIndex
        '
        Me.LineIndex.BackColor = System.Drawing.SystemColors.Window
        Me.LineIndex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LineIndex.Location = New System.Drawing.Point(64, 18)
        Me.LineIndex.MaxLength = 0
        Me.LineIndex.Multiline = True
        Me.LineIndex.Name = "LineIndex"
        Me.LineIndex.ReadOnly = True
        Me.LineIndex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LineIndex.Size = New System.Drawing.Size(22, 27)
        Me.LineIndex.TabIndex = 9
        Me.LineIndex.TabStop = False
        '
        'ofset_x
        '
        Me.ofset_x.BackColor = System.Drawing.SystemColors.Window
        Me.ofset_x.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ofset_x.Location = New System.Drawing.Point(112, 65)
        Me.ofset_x.MaxLength = 0
        Me.ofset_x.Multiline = True
        Me.ofset_x.Name = "ofset_x"
        Me.ofset_x.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ofset_x.Size = New System.Drawing.Size(72, 27)
        Me.ofset_x.TabIndex = 0
        Me.ofset_x.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ofset_y
        '
        Me.ofset_y.BackColor = System.Drawing.SystemColors.Window
        Me.ofset_y.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ofset_y.Location = New System.Drawing.Point(248, 65)
        Me.ofset_y.MaxLength = 0
        Me.ofset_y.Multiline = True
        Me.ofset_y.Name = "ofset_y"
        Me.ofset_y.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ofset_y.Size = New System.Drawing.Size(69, 27)
        Me.ofset_y.TabIndex = 1
        Me.ofset_y.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(96, 115)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(14, 12)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "X:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(224, 115)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(14, 12)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = "Y:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(320, 120)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(23, 12)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "mm"
        '
        'zukeisize
        '
        Me.zukeisize.AutoSize = True
        Me.zukeisize.BackColor = System.Drawing.SystemColors.Control
        Me.zukeisize.Cursor = System.Windows.Forms.Cursors.Default
        Me.zukeisize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zukeisize.Location = New System.Drawing.Point(184, 279)
        Me.zukeisize.Name = "zukeisize"
        Me.zukeisize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.zukeisize.Size = New System.Drawing.Size(11, 12)
        Me.zukeisize.TabIndex = 31
        Me.zukeisize.Text = "x"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(66, 279)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(70, 12)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "図形サイズ"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LSuuryou
        '
        Me.LSuuryou.AutoSize = True
        Me.LSuuryou.BackColor = System.Drawing.SystemColors.Control
        Me.LSuuryou.Cursor = System.Windows.Forms.Cursors.Default
        Me.LSuuryou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LSuuryou.Location = New System.Drawing.Point(288, 232)
        Me.LSuuryou.Name = "LSuuryou"
        Me.LSuuryou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LSuuryou.Size = New System.Drawing.Size(17, 12)
        Me.LSuuryou.TabIndex = 29
        Me.LSuuryou.Text = "個"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(232, 232)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "最大"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(81, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "全数量"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(232, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "最大"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(232, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "最大"
        '
        'warksize
        '
        Me.warksize.AutoSize = True
        Me.warksize.BackColor = System.Drawing.SystemColors.Control
        Me.warksize.Cursor = System.Windows.Forms.Cursors.Default
        Me.warksize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.warksize.Location = New System.Drawing.Point(184, 264)
        Me.warksize.Name = "warksize"
        Me.warksize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.warksize.Size = New System.Drawing.Size(11, 12)
        Me.warksize.TabIndex = 23
        Me.warksize.Text = "x"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(192, 120)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(23, 12)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "mm"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(18, 115)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "間隔"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(192, 80)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(23, 12)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "mm"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(320, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(23, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "mm"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(44, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(92, 15)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "ワークサイズ"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Max_fc2
        '
        Me.Max_fc2.AutoSize = True
        Me.Max_fc2.BackColor = System.Drawing.SystemColors.Control
        Me.Max_fc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Max_fc2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Max_fc2.Location = New System.Drawing.Point(288, 192)
        Me.Max_fc2.Name = "Max_fc2"
        Me.Max_fc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Max_fc2.Size = New System.Drawing.Size(17, 12)
        Me.Max_fc2.TabIndex = 17
        Me.Max_fc2.Text = "回"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(17, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(82, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "リンクコピー回数:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Max_fc1
        '
        Me.Max_fc1.AutoSize = True
        Me.Max_fc1.BackColor = System.Drawing.SystemColors.Control
        Me.Max_fc1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Max_fc1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Max_fc1.Location = New System.Drawing.Point(288, 152)
        Me.Max_fc1.Name = "Max_fc1"
        Me.Max_fc1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Max_fc1.Size = New System.Drawing.Size(17, 12)
        Me.Max_fc1.TabIndex = 15
        Me.Max_fc1.Text = "個"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(17, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(82, 12)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "リンクコピー個数:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(224, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(14, 12)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Y:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(96, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(14, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "X:"
        '
        'drect_label2
        '
        Me.drect_label2.AutoSize = True
        Me.drect_label2.BackColor = System.Drawing.SystemColors.Control
        Me.drect_label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.drect_label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.drect_label2.Location = New System.Drawing.Point(19, 30)
        Me.drect_label2.Name = "drect_label2"
        Me.drect_label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.drect_label2.Size = New System.Drawing.Size(97, 12)
        Me.drect_label2.TabIndex = 11
        Me.drect_label2.Text = "                 列目"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "オフセット"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(525, 313)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "プレビュー"
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.Controls.Add(Me.Prebox)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(4, 2)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(517, 292)
        Me.Picture2.TabIndex = 0
        '
        'Prebox
        '
        Me.Prebox.BackColor = System.Drawing.SystemColors.Window
        Me.Prebox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Prebox.Cursor = System.Windows.Forms.Cursors.Default
        Me.Prebox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Prebox.Location = New System.Drawing.Point(176, 84)
        Me.Prebox.Name = "Prebox"
        Me.Prebox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Prebox.Size = New System.Drawing.Size(148, 127)
        Me.Prebox.TabIndex = 0
        Me.Prebox.TabStop = False
        Me.Prebox.Visible = False
        '
        'HaichiSettei
        '
        Me.AcceptButton = Me.Command1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command3
        Me.ClientSize = New System.Drawing.Size(535, 369)
        Me.ControlBox = False
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(167, 144)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HaichiSettei"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "配列コピー"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        CType(Me.Prebox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EKx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ekaisuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ekankaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Ekosuu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Eofsetx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Eofsety, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Esousaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Esounyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.suu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
