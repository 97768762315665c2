' Declares the Setup form's fields. A DXF settings tab has a checkbox, a combo box and a picture
' box for each of eight colors (black, red, yellow, green, cyan, blue, magenta and a user color),
' plus controls for text and dimension layer colors and comment output. Private state follows,
' then a table of Short index constants. The constants list the eight colors in one fixed order
' twice, so a color's condition slot and its check slot can be computed from each other. Option
' Strict Off lets the class use implicit narrowing conversions and late binding.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Setup
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Friend WithEvents Comment_OutPut As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Grid columns for comment output, pen speed and pen pressure, the same three settings the
    ''' comment text boxes and radio buttons further down deal with.
    ''' </summary>
    Friend WithEvents Comment_PenSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Comment_PenPress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DXFSettings_TabPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each color has three controls sharing a suffix: CheckBox_X, ComboBox_X and PictureBox_X,
    ''' declared in the reverse of the index-constant order; the yellow picture box alone is named
    ''' PictureBoxYellow, without the underscore.
    ''' </summary>
    Friend WithEvents CheckBox_userColor As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Magenta As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Blue As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Cyan As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Green As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Yellow As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Red As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Black As System.Windows.Forms.CheckBox
    Friend WithEvents ComboBox_userColor As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Magenta As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Blue As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Cyan As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Green As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Yellow As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Red As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Black As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox_userColor As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Magenta As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Blue As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Cyan As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Green As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBoxYellow As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Red As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Black As System.Windows.Forms.PictureBox
    Friend WithEvents Label_ColorCutCondition As System.Windows.Forms.Label
    Friend WithEvents Label_DXFdiscription As System.Windows.Forms.Label
    Friend WithEvents GroupBox_comment As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Text As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox_DimLayerColor As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_TextLayerColor As System.Windows.Forms.PictureBox
    Friend WithEvents Label_DimentionColor As System.Windows.Forms.Label
    Friend WithEvents Label_TextColor As System.Windows.Forms.Label
    Friend WithEvents CheckBox_DimentionDivide As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_TextDivide As System.Windows.Forms.CheckBox
    Friend WithEvents Label_ColorOutPut As System.Windows.Forms.Label
    Friend WithEvents PictureBox_CommentColor As System.Windows.Forms.PictureBox
    Friend WithEvents Label_commentColor As System.Windows.Forms.Label
    Friend WithEvents Label_CommentSpeedUnit As System.Windows.Forms.Label
    Friend WithEvents Label_CommentSpeed As System.Windows.Forms.Label
    Friend WithEvents TextBox_CommentSpeed As System.Windows.Forms.TextBox
    Friend WithEvents Label_CommentPressUnit As System.Windows.Forms.Label
    Friend WithEvents Label_CommentPress As System.Windows.Forms.Label
    Friend WithEvents TextBox_CommentPress As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_CommentNonPlot As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_CommentPen As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' None of these fields has an initializer, so they start as Nothing, False or 0 until code
    ''' sets them.
    ''' </summary>
    Dim SetPlotterName As String
    Dim tempString As String
    Dim fLptSelected As Boolean
    Dim fOriginNoSelect As Boolean
    ''' <summary>
    ''' Declared as Short, so any position stored here must lie within -32768 to 32767.
    ''' </summary>
    Dim endPositionValue As Short

    'キー選択時の制御用
    Dim bClickAllSelectFlag_HeightText As Boolean
    Dim bClickAllSelectFlag_WidthText As Boolean
    Dim bClickAllSelectFlag_DBBackupFolderText As Boolean
    Dim bClickAllSelectFlag_SamePointWidthText As Boolean
    Dim bClickAllSelectFlag_MakeLineDisText As Boolean      '2016.07.10
    Dim bClickAllSelectFlag_MakeLineDegText As Boolean      '2016.07.10

    ''' <summary>
    ''' Holds one value of the StrIniFileData type declared in M_main.
    ''' </summary>
    Dim SaveINIFileData As M_main.StrIniFileData

    'クリックされた列との行に対応する値を取得
    '0-based indexing numbers
    Public Const Black_CondID_idx As Short = 0
    Public Const Red_CondID_idx As Short = 1
    Public Const Yellow_CondID_idx As Short = 2
    Public Const Green_CondID_idx As Short = 3
    Public Const Cyan_CondID_idx As Short = 4
    Public Const Blue_CondID_idx As Short = 5
    Public Const Magenta_CondID_idx As Short = 6
    Public Const UserColor_CondID_idx As Short = 7
    Public Const Black_check_idx As Short = 8
    Public Const Red_check_idx As Short = 9
    Public Const Yellow_check_idx As Short = 10
    Public Const Green_check_idx As Short = 11
    Public Const Cyan_check_idx As Short = 12
    Public Const Blue_check_idx As Short = 13
    Public Const Magenta_check_idx As Short = 14
    Public Const UserColor_check_idx As Short = 15
    ''' <summary>
    ''' Slot 16 holds the user color itself, apart from its condition slot 7 and check slot 15.
    ''' </summary>
    Public Const UserColor_idx As Short = 16

    ''' <summary>
    ''' Slots 17 to 20 continue the numbering with a color and a check slot for the text layer (17,
    ''' 18) and the dimension layer (19, 20), so the 21 indices run from 0 to 20 with no gap and
    ''' none used twice.
    ''' </summary>
    Public Const TextLayerColor_idx As Short = 17
    Public Const TextLayercheck_idx As Short = 18
    Public Const DimLayerColor_idx As Short = 19
    Public Const DimLayercheck_idx As Short = 20

    ''' <summary>
    ''' Public and Integer, so other code can read or set it directly; it stays 0 until assigned.
    ''' </summary>
    Public BeforeColor As Integer

End Class
