' Holds the program-wide shared state: Win32 registry and cursor declarations with their access
' masks, Short constants that act as option codes for origin, Z position, tombo, edge and DXF
' settings, capacity limits and unit factors, and module-level fields for DXF reading, text,
' undo/redo and the INI and CFG settings. The module's shared constructor prepares DefDXF the
' first time any member of the module is touched. InitializeINIFileData and InitializeCFGFileData
' overwrite INIFileData and CFGFileData with built-in defaults. Each first calls Initialize on the
' nested records it fills, so those calls must stay ahead of the indexed writes that follow.
' Option Strict Off lets implicit narrowing conversions compile anywhere in this module.
Option Strict Off
Option Explicit On
Partial Module M_main
    '===============<< 宣言部 >>==========================================================
    'オートＤＸＦ集合
    Public DefDXF As Group
    'オートＤＸＦグループ集合
    Public jele3() As Group
    'リアルグループ集合
    Dim maxx As Single
    ''' <summary>
    ''' Together with maxx, these private Singles hold a minimum and maximum X and Y extent that
    ''' only code inside this module can reach.
    ''' </summary>
    Dim minix As Single
    Dim miniy As Single
    Dim maxy As Single

    'ES レジスタ関連
    Public Const READ_CONTROL As Integer = &H20000
    ''' <summary>
    ''' Both STANDARD_RIGHTS_READ and STANDARD_RIGHTS_WRITE equal READ_CONTROL (&amp;H20000), so the
    ''' read mask and the write mask share that bit.
    ''' </summary>
    Public Const STANDARD_RIGHTS_READ As Integer = (READ_CONTROL)
    Public Const STANDARD_RIGHTS_WRITE As Integer = (READ_CONTROL)
    ''' <summary>
    ''' &amp;H1S is a Short literal of value 1 that widens to Integer without loss.
    ''' </summary>
    Public Const KEY_QUERY_VALUE As Integer = &H1S
    Public Const STANDARD_RIGHTS_ALL As Integer = &H1F0000
    ''' <summary>
    ''' As a VB hex literal, &amp;H80000000 is the Integer -2147483648 because it sets the sign bit;
    ''' the same 32-bit pattern reaches the hKey argument of the Reg* declarations.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const SYNCHRONIZE As Integer = &H100000
    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_EVENT As Integer = &H1
    Public Const KEY_NOTIFY As Integer = &H10
    Public Const KEY_SET_VALUE As Integer = &H2
    ''' <summary>
    ''' Worked value: &amp;H20000 Or &amp;H1 Or &amp;H8 Or &amp;H10 = &amp;H20019; And Not
    ''' SYNCHRONIZE clears only &amp;H100000, which is not set, so KEY_READ stays &amp;H20019.
    ''' </summary>
    Public Const KEY_READ As Integer = (STANDARD_RIGHTS_READ Or KEY_QUERY_VALUE _
                              Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY) And (Not SYNCHRONIZE)
    ''' <summary>
    ''' Worked value: &amp;H20000 Or &amp;H2 Or &amp;H4 = &amp;H20006; the SYNCHRONIZE mask again
    ''' leaves it unchanged.
    ''' </summary>
    Public Const KEY_WRITE As Integer = (STANDARD_RIGHTS_WRITE Or KEY_SET_VALUE _
                              Or KEY_CREATE_SUB_KEY) And (Not SYNCHRONIZE)
    Public Const REG_OPTION_NON_VOLATILE As Short = 0  ' Key is preserved when system is rebooted
    ''' <summary>
    ''' &amp;H1&amp; is a Long literal of value 1, which fits the Integer constant without loss.
    ''' </summary>
    Public Const REG_CREATED_NEW_KEY As Integer = &H1& ' New Registry Key created
    ''' <summary>
    ''' Worked value: &amp;H1F0000 Or &amp;H3F = &amp;H1F003F; And Not &amp;H100000 clears a bit
    ''' that is set here, so KEY_ALL_ACCESS ends up as &amp;HF003F.
    ''' </summary>
    Public Const KEY_ALL_ACCESS As Integer = ((STANDARD_RIGHTS_ALL Or KEY_QUERY_VALUE _
                              Or KEY_SET_VALUE Or _
                              KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or _
                              KEY_CREATE_LINK) And (Not SYNCHRONIZE))
    ''' <summary>
    ''' The Reg* functions return 0 on success, so callers compare their results against this
    ''' constant.
    ''' </summary>
    Public Const ERROR_SUCCESS As Short = 0
    ''' <summary>
    ''' REG_SZ, REG_EXPAND_SZ and REG_LINK are value-type codes that go into the dwType argument of
    ''' RegSetValueEx.
    ''' </summary>
    Public Const REG_SZ As Short = 1 'Unicode nul terminated string
    Public Const REG_EXPAND_SZ As Short = 2   'Unicode nul terminated string with environment variable
    Public Const REG_LINK As Short = 6

    ''' <summary>
    ''' The "A" aliases bind the ANSI entry points, so String arguments are marshaled as ANSI text;
    ''' handles and status codes are 32-bit Integers, and phkResult receives the opened key handle,
    ''' which has to be released with RegCloseKey.
    ''' </summary>
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
    ''' <summary>
    ''' phkResult receives the created or opened key, and lpdwDisposition reports which of the two
    ''' happened; REG_CREATED_NEW_KEY is the value that marks a new key.
    ''' </summary>
    Public Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByVal lpSecurityAttributes As String, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    ''' <summary>
    ''' cbData is the byte length of lpData; for REG_SZ data the count is expected to include the
    ''' terminating null character.
    ''' </summary>
    Public Declare Function RegSetValueEx Lib "advapi32.dll" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" Alias "RegCloseKey" (ByVal hKey As Integer) As Integer
    ''' <summary>
    ''' SetCursorPos moves the mouse pointer to screen pixel coordinates, and GetCursorPos fills a
    ''' POINTAPI passed ByRef with the current position.
    ''' </summary>
    Public Declare Function SetCursorPos Lib "user32" Alias "SetCursorPos" (ByVal x As Integer, ByVal y As Integer) As Integer
    Public Declare Function GetCursorPos Lib "user32" Alias "GetCursorPos" (ByRef lpPoint As POINTAPI) As Integer

    'Origin
    Public Const ORIGIN_LB As Short = 0
    Public Const ORIGIN_RB As Short = 1
    Public Const ORIGIN_LT As Short = 2
    Public Const ORIGIN_RT As Short = 3
    Public Const ORIGIN_CENTER As Short = 4
    Public Const ORIGIN_OFFSET As Short = 5

    'ZPosition
    Public Const ZPOSMETHOD_FELT0 As Short = 0
    Public Const ZPOSMETHOD_MEDIA0 As Short = 1

    '作図完了後の順
    Public Const COMPLETEDORDER_MIM As Short = 0
    Public Const COMPLETEDORDER_DRAW As Short = 1

    'Tombo Copy Direction
    Public Const TOMBOCOPYTYPE_MULTI As Short = 0
    Public Const TOMBOCOPYTYPE_SINGLE As Short = 1

    'Tombo図印読み取り位置
    Public Const TOMBOSERCHPOS_1_LB As Short = 1
    Public Const TOMBOSERCHPOS_2_LBLT As Short = 2
    Public Const TOMBOSERCHPOS_2_LBRB As Short = 3
    Public Const TOMBOSERCHPOS_3_LBLTRB As Short = 4
    Public Const TOMBOSERCHPOS_4 As Short = 5

    'Tombo逆方向発生
    Public Const TOMBOREVERSEDIRECTION_X As Short = 0
    Public Const TOMBOREVERSEDIRECTION_Y As Short = 1

    'EdgeWay
    Public Const EDGEWAY_CXY As Short = 0
    Public Const EDGEWAY_CX As Short = 1
    Public Const EDGEWAY_CY As Short = 2
    Public Const EDGEWAY_C As Short = 3

    'DXF読み込み時
    Public Const DXFREADTYPE_LAYER As Short = 0
    Public Const DXFREADTYPE_COLOR As Short = 1

    '装置から設定を取得するか？
    Public Const GETPLOTTERDATA_CANNOT As Short = 0
    Public Const GETPLOTTERDATA_STATUS As Short = 1
    Public Const GETPLOTTERDATA_COMMAND As Short = 2

    ''' <summary>
    ''' Pi to 14 decimal places, a little short of full Double precision.
    ''' </summary>
    Public Const PAI As Double = 3.14159265358979
    ''' <summary>
    ''' 16777216 is 2^24, which is 16 MiB when counted in bytes.
    ''' </summary>
    Public Const lmemoryspace As Integer = 16777216
    ''' <summary>
    ''' Capacity caps for MIM, element, group, preview and output counts; the output cap is ten
    ''' times the MIM cap.
    ''' </summary>
    Public Const MAXMIM_COUNT As Integer = 30000
    Public Const MAXELEMENT_COUNT As Integer = 30000
    Public Const MAXGROUP_COUNT As Integer = 30000
    Public Const MAXPREVIEWMIM_COUNT As Integer = 100000
    Public Const MAXOUTPUTMIM_COUNT As Integer = 300000
    Public Const ByteValue As Integer = 64
    ''' <summary>
    ''' There are 1440 twips in an inch, and 1440 / 25.4 = 56.69, rounded here to 56.7 twips per
    ''' millimetre.
    ''' </summary>
    Public Const TwipPerMM As Single = 56.7F
    Public Const RulerSpan As Integer = 20
    ''' <summary>
    ''' The value is 25.4 / 72, the millimetres in one typographic point; for example, 10 points ×
    ''' 0.3527777 = 3.53 mm.
    ''' </summary>
    Public Const pointPERmm As Single = 0.3527777F
    ''' <summary>
    ''' A distance tolerance of one thousandth of a unit.
    ''' </summary>
    Public Const MinDistance As Double = 0.001
    Public Const MaxFreeTombo As Integer = 2048
    ''' <summary>
    ''' ZD_Default and ZD_Minimum hold the same command text.
    ''' </summary>
    Public Const ZD_Default As String = "ZD0,1;"
    Public Const ZD_Minimum As String = "ZD0,1;"

    ''' <summary>
    ''' The language code defaults to "JP" until other code assigns it.
    ''' </summary>
    Public AppLang As String = "JP"
    Public yokohaba As Single
    Public tatehaba As Single
    ''' <summary>
    ''' UNewfig starts as an unsized array of Form1 and needs a ReDim before any element is
    ''' assigned.
    ''' </summary>
    Public UNewfig() As Form1
    Public ERlineH As Integer
    Public UnloadFlag As Integer
    Public CurId As Short
    Public HPGLJIKKOU As Boolean
    Public EcFname As String
    Public SsRitu As Single
    Public EsMinix As Single
    Public EsMiniy As Single
    Public EsMaxx As Single
    Public EsMaxy As Single
    'get hpgl data,村に一軸したデータをセットまでの工程
    Public SHape_Adrs As IntPtr
    Public ElDatacount As Integer
    Public ElElecount As Integer
    Public EFirstReadMImdata As Integer
    Public CounterOverErr As Boolean 'パソコンのカウンターが満カウントに成ったとき 1998/03/23
    Public PathCountOver As Boolean '開放パスカウントが最大値を超えたエラー 1998/03/23
    Public OldDxfReadCancel As Boolean 'サスペンスでの再読込を中断する場合、データを全てキャンセルする
    Public SpDraw As Boolean '特殊描画処理かどうか
    ''' <summary>
    ''' MyResourceMan is bound to the project's resource manager when the module initializes;
    ''' MyResourceCulture starts as Nothing.
    ''' </summary>
    Public MyResourceMan As System.Resources.ResourceManager = My.Resources.ResourceManager
    Public MyResourceCulture As System.Globalization.CultureInfo
    ''' <summary>
    ''' Bound 7 gives eight elements, indexes 0 through 7.
    ''' </summary>
    Public CamLayerColor(7) As Integer 'DXFデータ作図後のLayer枠色データ
    Public DBbackup As Boolean 'データベースを保存する Y/N
    Public DBBackUpPath As String 'バックアップディレクトリパス
    Public EsHPGLPath As String


    'オートＤＸＦ関連下線部5月28日

    Public DXFreadL() As DXFLayer

    'DXF Read時のYレイヤーというもの
    Public DXFReadLayerList As New List(Of DXFLayer)

    '基準レイヤー
    Public SaveLayer As Layer

    Public TextCount As Integer
    ''' <summary>
    ''' DxfText starts unsized; TextCount sits beside it as the count of its entries.
    ''' </summary>
    Public DxfText() As TextDataType

    'DXFテキストデータ
    Public Textbuff As TextDataType
    Public ETextHeight As Single
    Public ETextWidth As Single

    Dim Scu_At As SECURITY_ATTRIBUTES

    ''' <summary>
    ''' Flags and buffers for the undo and redo steps.
    ''' </summary>
    Public Undoflag As Short
    Public Redoflag As Short
    Public RedoBuf As UndoRedo
    Public UndoBuf As UndoRedo
    Public CanselFlag As Boolean
    Public Work_Type As Short 'USE 用紙の種類
    Public DaysLeft As Short  'USE 期限が切れるまで残り何日か
    Public PrintSpaceLeft As Single 'USE 用紙印字可能座標
    Public PrintSpaceBottom As Single 'USE 用紙印字可能座標
    Public PrintMode As Short  '1:花押編集, 0:インレタート

    ''' <summary>
    ''' The two Initialize methods below write their defaults into these two records.
    ''' </summary>
    Public INIFileData As StrIniFileData
    Public CFGFileData As StrCfgFileData
    Public INIReadFirst As Boolean

    ''' <summary>
    ''' Both layer-dialog flags start False.
    ''' </summary>
    Public LayerDialogOpen_DXFView As Boolean = False
    Public LayerDialogOpen_DXFView_PosSet As Boolean = False

    '===================================================================================================
    Private INIFILENAME As String = "CAMLINK.INI"
    Public MYSETTING_FOLDER_NAME As String = "CAMLINK2"
    Public DATA_BASE_FOLDER_NAME As String = "DataBase" ''追加　複数のIniファイルが存在可能にするため
    Public MACHINE_CFG_FOLDER_NAME As String = "MachineCFGFile"

    ''' <summary>
    ''' In a Module, Sub New is the shared constructor: it runs once, before the first access to any
    ''' member, so DefDXF.Initialize has already run by the time other code reads DefDXF.
    ''' </summary>
    Sub New()
        DefDXF.Initialize()
    End Sub

    '===============<< 関数・関連プロシージャ >>===================================================
    Public Sub InitializeINIFileData()
        ' This Initialize call must come before the Tool and Station writes below, which index six
        ' slots, 0 through 5.
        INIFileData.Plotter.Initialize()
        INIFileData.Plotter.UsePlotter = "CFXSeries"
        INIFileData.Plotter.UserWidth = 0.0
        INIFileData.Plotter.UserHeight = 0.0
        INIFileData.Plotter.Origin = ORIGIN_LB
        INIFileData.Plotter.Tool(0) = 1
        INIFileData.Plotter.Tool(1) = 1
        INIFileData.Plotter.Tool(2) = 1
        INIFileData.Plotter.Tool(3) = 1
        INIFileData.Plotter.Tool(4) = 1
        INIFileData.Plotter.Tool(5) = 1
        INIFileData.Plotter.Station(0) = 900
        INIFileData.Plotter.Station(1) = 900
        INIFileData.Plotter.Station(2) = 900
        INIFileData.Plotter.Station(3) = 900
        INIFileData.Plotter.Station(4) = 900
        INIFileData.Plotter.Station(5) = 900
        INIFileData.Plotter.ZPosSetMethod = ZPOSMETHOD_FELT0

        ' Serial defaults: 9600 baud and 8 data bits with handshaking on; StopBit and Parity are
        ' stored as the codes 0.
        INIFileData.Communication.PortType = "Serial"
        INIFileData.Communication.ComIPAddressFlag = False
        INIFileData.Communication.ComIPAddressName = ""
        INIFileData.Communication.PortName = ""
        INIFileData.Communication.Baudrate = 9600
        INIFileData.Communication.DataBit = 8
        INIFileData.Communication.StopBit = 0
        INIFileData.Communication.Parity = 0
        INIFileData.Communication.HandShake = True

        ' DXF defaults: no inch reading, automatic grouping on, and the layer dialog opened on
        ' read.
        INIFileData.DXF.ReadInch = False
        INIFileData.DXF.AutoGroup = True
        INIFileData.DXF.LayerDialogOpen = True
        INIFileData.DXF.DXFReadType = DXFREADTYPE_LAYER

        INIFileData.Other.DBBackupFlag = False
        INIFileData.Other.DBBackupFolder = ""
        INIFileData.Other.DXFPath = ""
        INIFileData.Other.MDTPath = ""
        ' SamePointWidth and MakeLineDis both default to 0.01.
        INIFileData.Other.SamePointWidth = 0.01
        INIFileData.Other.MakeLineDis = 0.01
        INIFileData.Other.MakeLineDeg = 0.0
        INIFileData.Other.DivisionCutFlag = False
        ' DivisionCutValue is preset to 1.0 even though DivisionCutFlag starts False.
        INIFileData.Other.DivisionCutValue = 1.0
        INIFileData.Other.OffsetSaveFlag = False
        INIFileData.Other.OffsetSaveX = 0.0
        INIFileData.Other.OffsetSaveY = 0.0
        INIFileData.Other.MenuIconSize = 0.0

        INIFileData.Other.CommentOutput = False
        ' The comment-output cut defaults are pressure 50.0 and speed 100.0, while CommentOutput
        ' itself is off.
        INIFileData.Other.CommentPress = 50.0    '裁断圧力 70.0[N] => 50.0[N]に変更
        INIFileData.Other.CommentSpeed = 100.0
        INIFileData.Other.CommentLayerColor = 0

        INIFileData.OutputSetting.CompletedOrder = COMPLETEDORDER_MIM
        INIFileData.OutputSetting.OutputAreaPenDown = True
        INIFileData.OutputSetting.DivideCut = False
        INIFileData.OutputSetting.StartBlowerON = False
        INIFileData.OutputSetting.EndBlowerOFF = False
        INIFileData.OutputSetting.AllPenOutput = False
        INIFileData.OutputSetting.AllPenOutputPress = 0.0
        INIFileData.OutputSetting.AllPenOutputSpeed = 0.0
        INIFileData.OutputSetting.TraceOutputSpeed = 0.0
        INIFileData.OutputSetting.EndHeadLocateFlag = False
        INIFileData.OutputSetting.EndHeadLocate = ORIGIN_LB
        INIFileData.OutputSetting.EndHeadLocateOffsetX = 0.0
        INIFileData.OutputSetting.EndHeadLocateOffsetY = 0.0
        INIFileData.OutputSetting.TomboCopyType = TOMBOCOPYTYPE_MULTI
        ' The tombo copy defaults are one copy in each direction with a 10.0 offset in X and Y.
        INIFileData.OutputSetting.TomboCopyCountX = 1
        INIFileData.OutputSetting.TomboCopyCountY = 1
        INIFileData.OutputSetting.TomboCopyOffsetX = 10.0
        INIFileData.OutputSetting.TomboCopyOffsetY = 10.0
        INIFileData.OutputSetting.TomboSearchPosFirst = TOMBOSERCHPOS_4
        INIFileData.OutputSetting.TomboSearchPosAfter = TOMBOSERCHPOS_4
        INIFileData.OutputSetting.TomboSizeAdjust = True
        INIFileData.OutputSetting.ReverseCut = False
        INIFileData.OutputSetting.ReverseCutDirection = TOMBOREVERSEDIRECTION_Y
        INIFileData.OutputSetting.EdgeFlag = False
        INIFileData.OutputSetting.EdgeCorner = 0
        INIFileData.OutputSetting.EdgeWay = EDGEWAY_CXY
        INIFileData.OutputSetting.FluteOutput = False
        INIFileData.OutputSetting.FluteDirection = 0

        INIFileData.CutPreviewSetting.CutDirectionCheck = True
        ' ColorTranslator.ToOle packs each colour as an integer in &H00BBGGRR order, for example
        ' Color.Red → &HFF (255) and Color.Blue → &HFF0000 (16711680); ColorTranslator.FromOle
        ' turns these back into the same colours.
        INIFileData.CutPreviewSetting.CCWColor = ColorTranslator.ToOle(Color.Black)
        INIFileData.CutPreviewSetting.CWColor = ColorTranslator.ToOle(Color.Red)
        INIFileData.CutPreviewSetting.CutDirectionArrowCheck = False
        INIFileData.CutPreviewSetting.CutDirectionArrowColor = ColorTranslator.ToOle(Color.Blue)
        INIFileData.CutPreviewSetting.StartPosCheck = True
        INIFileData.CutPreviewSetting.StartPosColor = ColorTranslator.ToOle(Color.Blue)
        INIFileData.CutPreviewSetting.EndPosCheck = True
        INIFileData.CutPreviewSetting.EndPosColor = ColorTranslator.ToOle(Color.Orange)
        INIFileData.CutPreviewSetting.HeadMoveCheck = False
        INIFileData.CutPreviewSetting.HeadMoveColor = ColorTranslator.ToOle(Color.Yellow)
        INIFileData.CutPreviewSetting.CutOrderCheck = False
        INIFileData.CutPreviewSetting.CutOrderColor = ColorTranslator.ToOle(Color.Black)
        INIFileData.CutPreviewSetting.ToolPosCheck = True
        INIFileData.CutPreviewSetting.ToolPosColor = ColorTranslator.ToOle(Color.LightGreen)
        INIFileData.CutPreviewSetting.OriginalLineCheck = True
        INIFileData.CutPreviewSetting.OriginalLineColor = ColorTranslator.ToOle(Color.LightGray)
        INIFileData.CutPreviewSetting.VCutLineCheck = True
        INIFileData.CutPreviewSetting.VCutLineColor = ColorTranslator.ToOle(Color.Green)
    End Sub

    ''' <summary>
    ''' Fills CFGFileData with defaults for a generic machine: Config and Tool get Initialize calls
    ''' and then field assignments, and the Command templates are all set to empty strings.
    ''' </summary>
    Public Sub InitializeCFGFileData()
        ' These two Initialize calls must run before the indexed writes below:
        ' ArcThetaMin/ArcThetaMax(0..6), MachineInfoUnitName(0), UnitData(0), ToolData(0),
        ' UnitKind(0) and PenNoTool(0).
        CFGFileData.Config.Initialize()
        CFGFileData.Tool.Initialize()

        CFGFileData.Config.ModelName = "ModelName"
        CFGFileData.Config.SeriesName = "SeriesName"
        CFGFileData.Config.OutputPich = 0.0
        CFGFileData.Config.CommandType = "MGL-IIC"
        CFGFileData.Config.MachineType = 0
        CFGFileData.Config.Origin = 0
        CFGFileData.Config.UnitStation = 722
        CFGFileData.Config.DefaultBaudrate = 9600
        CFGFileData.Config.DefaultDatabit = 8
        CFGFileData.Config.DefaultStopbit = 0
        CFGFileData.Config.DefaultParity = 0
        CFGFileData.Config.DefaultHandshake = True
        CFGFileData.Config.Width = 1000.0
        CFGFileData.Config.Height = 2000.0
        CFGFileData.Config.SpeedUnit = "mm/s"
        CFGFileData.Config.ArcTheta = False
        ' To 6 is inclusive, so the loop clears seven entries in each of the two arrays.
        For Works As Integer = 0 To 6
            CFGFileData.Config.ArcThetaMin(Works) = 0.0
            CFGFileData.Config.ArcThetaMax(Works) = 0.0
        Next Works
        CFGFileData.Config.StartingPressure = False
        CFGFileData.Config.StartingPressureMax = 0.0
        CFGFileData.Config.OriginSelect = False        '追加　原点指定可否による表示の有無
        CFGFileData.Config.DetectTombo = False               '追加　トンボ図印検出
        CFGFileData.Config.ReverseCut = False                '追加　反対側裁断モード
        CFGFileData.Config.SquareTombo = False               '追加　枠付き修正トンボ図印
        CFGFileData.Config.OutTombo = False                  '追加　大きい基準トンボ図印
        CFGFileData.Config.InTombo = False                   '追加　小さい基準トンボ図印
        CFGFileData.Config.FreeTombo = False                 '追加　自由トンボコピー
        CFGFileData.Config.TomboCopyOffset = False           '追加   トンボコピーオフセット機能
        CFGFileData.Config.CameraOption = False              '追加　カメラ付き機種
        CFGFileData.Config.OutputArea = False                '追加　型紙のみ、全体を出力可能
        CFGFileData.Config.Milling = False                   '追加　フライス
        CFGFileData.Config.SerialCommunication = True        '追加　シリアル通信
        CFGFileData.Config.USBCommunication = False          '追加　USB通信
        CFGFileData.Config.EthernetCommunication = False     '追加　Ethernet通信
        ' PortNumber gets a value even though EthernetCommunication starts False.
        CFGFileData.Config.PortNumber = 11110                '追加　Ethernet通信用ポート番号
        CFGFileData.Config.VCut = False                      '追加　Ｖカット切下図
        CFGFileData.Config.Scaling = False                   '追加　拡大縮小切下図
        CFGFileData.Config.StatusGet = False                 '追加　装置からステータスを取得するかCAMLINK側で保持するか？

        CFGFileData.Config.ToolInfoGet = 0          '追???装置からツールデータを取得するかＣＡＭＬｏｉｎｋ側で保持
        CFGFileData.Config.MachineInfoUnitNum = 0   '追???センタータッチユニット ＨＰＧＬに一つだけ
        CFGFileData.Config.MachineInfoUnitName(0) = 0 '追???センタータッチユニット ＨＰＧＬで指定する名前

        CFGFileData.Config.WorkThicknessSet = False    '追???装置からワーク厚パラメータを取得するかどうか？
        CFGFileData.Config.WorkThicknessGet = 0   '追???ワークパラメータタッチユニット ＨＰＧＬで指定する名前

        ' The work-thickness range is all zero, keeping only one decimal place.
        CFGFileData.Config.WorkThicknessParam.MaxParam = 0.0  '追???ワークパラメータの最大値
        CFGFileData.Config.WorkThicknessParam.MinParam = 0.0  '追???ワークパラメータの最小値
        CFGFileData.Config.WorkThicknessParam.DefaultParam = 0.0  '追???ワークパラメータの初期値
        CFGFileData.Config.WorkThicknessParam.DecimalPoint = 1 '追???ワークパラメータの小数点桁数

        CFGFileData.Config.UnitKindGet = 0         '追???パネルユニット機能 0:無効 1:ユニット番号 2:ユニット種類

        CFGFileData.Config.ToggleCut = False       '追???トグルカット
        CFGFileData.Config.TraceOutput = False      '追???トレース出力
        CFGFileData.Config.Zcommand = False         '追???Ｚコマンドの出力

        ' The flute angle range is 1.0 to 45.0, with its default at the lower bound.
        CFGFileData.Config.FluteDegParam.MaxParam = 45.0  '追???フルートカットの角度最大値
        CFGFileData.Config.FluteDegParam.MinParam = 1.0  '追???フルートカットの角度最小値
        CFGFileData.Config.FluteDegParam.DefaultParam = 1.0  '追???フルートカットの角度初期値
        CFGFileData.Config.FluteDegParam.DecimalPoint = 1 '追???フルートカットの角度の小数点桁数

        CFGFileData.Config.FluteMinLine = 10        '追???フルートの白抜き区間最小値

        CFGFileData.Config.TraceUnitID = 0          '追???トレース可能なユニットID
        CFGFileData.Config.TraceSPID = 0            '追???トレース可能なスピンドルID

        CFGFileData.Config.TraceSPID = 0            '追???Arc時の計算
        CFGFileData.Config.ArcCutEnable = False

        CFGFileData.Tool.UnitSelect = False             '装置からユニットデータを取得するかどうか？
        CFGFileData.Tool.ToolNameSelect = False         '装置からユニット名称を取得するかどうか？
        CFGFileData.Tool.ToolNumberSelect = False       '装置からユニット枚数を取得するかどうか？
        CFGFileData.Tool.NumberOfUnit = 1               '装置パネルに含まれるユニット数
        CFGFileData.Tool.NumberOfTool = 1               'Settingにて選択可能なツール数
        CFGFileData.Tool.NumberOfUnitKind = 1           '追加　選択可能なユニットの種類数
        ' Unit slot 0 selects tool 0, and tool slot 0 then receives its name, spindle ID and
        ' parameter ranges.
        CFGFileData.Tool.UnitData(0).Name = 900
        CFGFileData.Tool.UnitData(0).SelectTool(0) = True
        CFGFileData.Tool.ToolData(0).Name = 319
        CFGFileData.Tool.ToolData(0).SPID = 10 ''追加１０ロットについては旧(TSF20Bと20ﾛｯﾄ，TLF20B8と8ﾛｯﾄ）と新(TSF20Bと10ﾛｯﾄ，TLF20B8と10ﾛｯﾄ）の二つがある
        '                             ''TSF20Bの場合にはスピンドルモーターがＳＡ形かＧ形で違いが生じる．
        '                             ''増刀のため１０にしてもモーター自体は同じ（ことにする)
        CFGFileData.Tool.ToolData(0).StatusToolID = -1
        CFGFileData.Tool.ToolData(0).TypeMilling = False

        CFGFileData.Tool.ToolData(0).TypeVCut = False
        CFGFileData.Tool.ToolData(0).HighPress = False
        CFGFileData.Tool.ToolData(0).PressTypeG = False
        CFGFileData.Tool.ToolData(0).BladeSet = False
        CFGFileData.Tool.ToolData(0).PressSet = True
        ' Each parameter block has the same shape (MaxParam, MinParam, DefaultParam,
        ' DecimalPoint); for press, the default of 60.0 lies inside the range 10.0 to 100.0.
        CFGFileData.Tool.ToolData(0).PressParam.MaxParam = 100.0      'TSF20B では５０－１５０ｇとする？SDP-3ではｇではないので
        CFGFileData.Tool.ToolData(0).PressParam.MinParam = 10.0      ''暫定値
        CFGFileData.Tool.ToolData(0).PressParam.DefaultParam = 60.0      ''初期値
        CFGFileData.Tool.ToolData(0).PressParam.DecimalPoint = 1
        CFGFileData.Tool.ToolData(0).ZPosSet = False
        CFGFileData.Tool.ToolData(0).ZPosParam.MaxParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.MinParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.DefaultParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.DecimalPoint = 1
        CFGFileData.Tool.ToolData(0).SpeedSet = True
        CFGFileData.Tool.ToolData(0).SpeedParam.MaxParam = 100.0      ''TSF20B　では５ｍｍ 0-100mm/sec・60-6000mm/min
        CFGFileData.Tool.ToolData(0).SpeedParam.MinParam = 5.0      ''暫定値
        CFGFileData.Tool.ToolData(0).SpeedParam.DefaultParam = 10.0     ''初期値
        CFGFileData.Tool.ToolData(0).SpeedParam.DecimalPoint = 1
        CFGFileData.Tool.ToolData(0).CuttingCountSet = True
        CFGFileData.Tool.ToolData(0).CuttingCountParam.MaxParam = 99.0
        CFGFileData.Tool.ToolData(0).CuttingCountParam.MinParam = 1.0
        CFGFileData.Tool.ToolData(0).CuttingCountParam.DefaultParam = 1.0
        CFGFileData.Tool.ToolData(0).CuttingCountParam.DecimalPoint = 1
        CFGFileData.Tool.ToolData(0).UpDownCutSet = False
        CFGFileData.Tool.ToolData(0).RpmSet = False
        CFGFileData.Tool.ToolData(0).RpmParam.MaxParam = 0.0
        CFGFileData.Tool.ToolData(0).RpmParam.MinParam = 0.0
        CFGFileData.Tool.ToolData(0).RpmParam.DefaultParam = 0.0
        CFGFileData.Tool.ToolData(0).RpmParam.DecimalPoint = 1
        CFGFileData.Tool.ToolData(0).ZPosSet = False
        CFGFileData.Tool.ToolData(0).ZPosParam.MaxParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.MinParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.DefaultParam = 0.0
        CFGFileData.Tool.ToolData(0).ZPosParam.DecimalPoint = 1
        'デフォルトユニット
        CFGFileData.Tool.UnitKind(0).Name = 8001
        CFGFileData.Tool.UnitKind(0).ID = 1
        CFGFileData.Tool.UnitKind(0).HighPress = False
        CFGFileData.Tool.UnitKind(0).Milling = False
        CFGFileData.Tool.UnitKind(0).SelectTool(0) = False
        ' The pen press and pen speed ranges copy those of ToolData(0): press 10 to 100 with
        ' default 60, speed 5 to 100 with default 10.
        CFGFileData.Tool.PenPressParam.MaxParam = 100.0
        CFGFileData.Tool.PenPressParam.MinParam = 10.0
        CFGFileData.Tool.PenPressParam.DefaultParam = 60.0
        CFGFileData.Tool.PenPressParam.DecimalPoint = 1
        CFGFileData.Tool.PenSpeedParam.MaxParam = 100.0
        CFGFileData.Tool.PenSpeedParam.MinParam = 5.0
        CFGFileData.Tool.PenSpeedParam.DefaultParam = 10.0
        CFGFileData.Tool.PenSpeedParam.DecimalPoint = 1
        'ペン
        CFGFileData.Tool.BaseToolParam.Name = 0
        CFGFileData.Tool.BaseToolParam.SPID = 0
        CFGFileData.Tool.BaseToolParam.StatusToolID = -1
        CFGFileData.Tool.BaseToolParam.TypeMilling = False
        CFGFileData.Tool.BaseToolParam.TypeVCut = False
        CFGFileData.Tool.BaseToolParam.HighPress = False
        CFGFileData.Tool.BaseToolParam.PressTypeG = False
        CFGFileData.Tool.BaseToolParam.BladeSet = True
        CFGFileData.Tool.BaseToolParam.PressSet = True
        CFGFileData.Tool.BaseToolParam.PressParam.MaxParam = 100.0
        CFGFileData.Tool.BaseToolParam.PressParam.MinParam = 10.0
        CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam = 60.0
        CFGFileData.Tool.BaseToolParam.PressParam.DecimalPoint = 1
        CFGFileData.Tool.BaseToolParam.ZPosSet = False
        CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint = 1
        CFGFileData.Tool.BaseToolParam.SpeedSet = True
        CFGFileData.Tool.BaseToolParam.SpeedParam.MaxParam = 100.0
        CFGFileData.Tool.BaseToolParam.SpeedParam.MinParam = 5.0
        CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam = 10.0
        CFGFileData.Tool.BaseToolParam.SpeedParam.DecimalPoint = 1
        CFGFileData.Tool.BaseToolParam.CuttingCountSet = True
        CFGFileData.Tool.BaseToolParam.CuttingCountParam.MaxParam = 99.0
        CFGFileData.Tool.BaseToolParam.CuttingCountParam.MinParam = 1.0
        CFGFileData.Tool.BaseToolParam.CuttingCountParam.DefaultParam = 1.0
        CFGFileData.Tool.BaseToolParam.CuttingCountParam.DecimalPoint = 1
        CFGFileData.Tool.BaseToolParam.UpDownCutSet = False
        CFGFileData.Tool.BaseToolParam.RpmSet = False
        CFGFileData.Tool.BaseToolParam.RpmParam.MaxParam = 0.0
        CFGFileData.Tool.BaseToolParam.RpmParam.MinParam = 0.0
        CFGFileData.Tool.BaseToolParam.RpmParam.DefaultParam = 0.0
        CFGFileData.Tool.BaseToolParam.RpmParam.DecimalPoint = 1
        CFGFileData.Tool.BaseToolParam.ZPosSet = False
        CFGFileData.Tool.BaseToolParam.ZPosParam.MaxParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.MinParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam = 0.0
        CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint = 1

        ' PenNoTool(0) pairs unit 900 with tool 319, the same names given to UnitData(0) and
        ' ToolData(0) above.
        CFGFileData.Tool.MaxToolNo = 1
        CFGFileData.Tool.PenNoTool(0).UnitName = 900
        CFGFileData.Tool.PenNoTool(0).ToolName = 319


        ' Command gets no Initialize call; each template string is reset to empty one field at a
        ' time.
        CFGFileData.Command.START = ""
        CFGFileData.Command.PENDOWN = ""
        CFGFileData.Command.PENUP = ""
        CFGFileData.Command.LINE = ""
        CFGFileData.Command.ARC = ""
        CFGFileData.Command.CIRCLE = ""
        CFGFileData.Command.ELLIPSE = ""
        CFGFileData.Command.SPLINE = ""
        CFGFileData.Command.CONSPLINE = ""
        CFGFileData.Command.PRESS_G = ""
        CFGFileData.Command.PRESS_LV = ""
        CFGFileData.Command.SPEED = ""
        CFGFileData.Command.TOOLSET = ""
        CFGFileData.Command.MOVE = ""
        CFGFileData.Command.SCALE = ""
        CFGFileData.Command.ENDCommand = ""
        CFGFileData.Command.OPTIONCommand = ""
        CFGFileData.Command.STARTPRESS = ""
        CFGFileData.Command.THETA = ""
        CFGFileData.Command.LINESTART = ""
        CFGFileData.Command.CUTOUTLENGTH = ""
        CFGFileData.Command.CUTAREA = ""
        CFGFileData.Command.CUTAREARELEASE = ""
        CFGFileData.Command.ZDOWN = ""
        CFGFileData.Command.SCULPPOSITION = ""
        CFGFileData.Command.VCUT = ""
        CFGFileData.Command.VSET = ""
        CFGFileData.Command.TOOLGET = ""
        CFGFileData.Command.OUTPUTAREA = ""
        CFGFileData.Command.EDGERECOGNITION = ""
        CFGFileData.Command.REVERSECUTFRO = ""
        CFGFileData.Command.REVERSECUTREV = ""
        CFGFileData.Command.NOPENUPCIRCLE = ""
        CFGFileData.Command.GETPENSTATUS = ""
        CFGFileData.Command.BLOWEROFF = ""
        CFGFileData.Command.BLOWERON = ""
        CFGFileData.Command.TOMBODISTANCE = ""
        CFGFileData.Command.TOMBORECOGNITION = ""
        CFGFileData.Command.TOMBORECOGNITIONCAMERA = ""
        CFGFileData.Command.TOMBOCOPY = ""

        ' ZSPEED is reset to empty like the other templates.
        CFGFileData.Command.ZSPEED = ""
    End Sub
End Module
