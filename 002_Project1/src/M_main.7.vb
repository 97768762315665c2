' Declares the structures used across the program (group and layer settings for a drawing,
' registration-mark (トンボ) geometry, ini and cfg settings records, and Pack:=2 layouts for undo
' data) and implements a one-step undo/redo for drawing edits. UndoSet and RedoSet copy the state
' of the active drawing, indexed by Eizumenid, into the module-level UndoBuf and RedoBuf: its
' scale and origin, plus the data block, memory table and edit flags when the flag is 2. UndoOnly
' and Redo write a saved state back. They switch Eizumenid and SsRitu to the saved drawing, clear
' and redraw it, then return to the caller's drawing and scale. All four set the Undo and Redo
' menu items, toolbar buttons and UnRedo flags, and UndoRedoBlock turns both off. The remaining
' routines reset a drawing's settings, compute data extents, release the edit object and look up
' resource strings.
Option Strict Off
Option Explicit On
Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports Project1.LayerDataEdit
Imports Project1.ExternalFileAccess
Imports System.Runtime.InteropServices

Partial Module M_main

#Region "定数宣言"
    '-API関数----------------------------------------start
    ' プロセス構造体
    Structure SECURITY_ATTRIBUTES
        ''' <summary>
        ''' Field layout of the Win32 SECURITY_ATTRIBUTES record, with the descriptor pointer held
        ''' as a 32-bit Integer.
        ''' </summary>
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Boolean
    End Structure

    ''' <summary>
    ''' Integer x/y point, matching the Win32 POINT layout; the registration-mark corners below are
    ''' stored in it.
    ''' </summary>
    Structure POINTAPI
        Public x As Integer
        Public y As Integer
        ''' <summary>
        ''' Copies both coordinates from src into this instance. Because it is a structure method, a
        ''' call on a field such as TomboInfo.Origin updates that field in place.
        ''' </summary>
        Public Sub Initialize(ByVal src As POINTAPI)
            x = src.x
            y = src.y
        End Sub
    End Structure
    '-API関数----------------------------------------end 

#End Region

#Region "構造体"
    ''' <summary>
    ''' Registration-mark settings: four rectangle corners for TomboType 0, and a free-form point
    ''' list with its count for TomboType 1.
    ''' </summary>
    Structure TomboInfo
        'トンボ形状
        'チェック状況

        Dim Tomboflag As Boolean
        Dim Origin As POINTAPI  'トンボ検索をする場合（矩形）    
        Dim SecondPt As POINTAPI
        Dim ThirdPt As POINTAPI
        Dim ForthPt As POINTAPI
        Dim FreeTomboflag 'トンボ検索をする場合（自由）    
        Dim FreeTomboCount As Short
        Dim FreeTomboSet() As DPoint
        Dim TomboType As Short 'トンボタイプ(0:矩形,1:自由)

        ''' <summary>
        ''' Makes this value a copy of src. The free-form point array is cloned rather than shared,
        ''' so editing the copy leaves src's array unchanged.
        ''' </summary>
        Public Sub Initialize(ByVal src As TomboInfo)
            Tomboflag = src.Tomboflag

            ' Each corner is copied through POINTAPI.Initialize, so the fields of this structure
            ' receive src's x and y.
            Origin.Initialize(src.Origin)
            SecondPt.Initialize(src.SecondPt)
            ThirdPt.Initialize(src.ThirdPt)
            ForthPt.Initialize(src.ForthPt)

            FreeTomboflag = src.FreeTomboflag
            FreeTomboCount = src.FreeTomboCount
            ' FreeTomboSet gets a copy of src's array, or a new array of 1001 elements, indices 0 to
            ' 1000, when src has none.
            If src.FreeTomboSet Is Nothing Then
                ReDim FreeTomboSet(1000)
            Else
                FreeTomboSet = CType(src.FreeTomboSet.Clone(), DPoint())
            End If

            TomboType = src.TomboType

        End Sub
    End Structure

    ''' <summary>
    ''' Settings for one layer: visibility, cut flag, display colour and the colour read from the
    ''' source file.
    ''' </summary>
    Structure Layer
        Dim View As Boolean
        Dim Cut As Boolean
        Dim Color As Integer
        Dim ReadColor As Integer
        Public Sub Initialize(ByVal src As Layer)
            View = src.View
            Cut = src.Cut
            Color = src.Color
            ReadColor = src.ReadColor
        End Sub
    End Structure

    ''' <summary>
    ''' Pairs a DXF layer name and colour with a Short data-set index.
    ''' </summary>
    Structure DXFLayer  'DXFで使用する
        Dim Color As Integer
        Dim Name As String
        Dim DataSetIndex As Short
    End Structure

    ''' <summary>
    ''' Display and edit state of one drawing (element of jele3). It holds scales, grid, origin,
    ''' current edit type and factors, eight layers and registration-mark info. LayerData is Nothing
    ''' until Initialize is called.
    ''' </summary>
    Structure Group
        Dim ritu As Single             'そのときの描画倍率
        Dim NowRitu As Single          '描画倍率
        Dim Grid_ONOFF As Boolean      '表示用 チェックON時にTrue
        Dim Grid_Ctl As Boolean  '表示用 グリッドの表示、非表示状態を記録
        Dim G_SpanX As Single          'グリッドの間隔がここに入る
        Dim G_SpanY As Single          'グリッドの間隔がここに入る
        Dim AutoGroup As Byte          '表示用 チェックがONのときは1,OFFは0
        Dim AutoGroup2 As Byte         '表示用 チェックがONのときは1,OFFは0
        Dim WK_Flag As Short           '現在の編集の種類を格納 (0:反転 1:拡大・縮小　2:回転)
        Dim WK_HL As Single            '現在の水平倍率
        Dim WK_VR As Single            '現在の垂直倍率
        Dim Kitenx As Single           '起点X座標
        Dim Kiteny As Single           '起点Y座標
        Dim Delete As Short            '切削データの中にいくつあるか
        Dim Inchi_Read As Byte         '変換時に使用（インチ・ミリエラーにあるやつ）
        Dim High_GDP As Byte           'グリッド間隔をあわせた時に使用
        Dim First_Read As Boolean      '第1空打データ取得（flute)
        ''' <summary>
        ''' SizeConst 8 matches the eight elements, indices 0 to 7, that Initialize allocates.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Dim LayerData() As Layer '８レイヤー
        Dim TomboInfoStruct As TomboInfo 'トンボ情報
        Dim ToggleSetting As Boolean '選択可否
        ''' <summary>
        ''' Allocates the eight layer slots. Any earlier LayerData contents are discarded, because
        ''' ReDim without Preserve replaces the array.
        ''' </summary>
        Public Sub Initialize()
            ReDim LayerData(7) '第0～7レイヤ
        End Sub
        ''' <summary>
        ''' Copies src into this value. Initialize() must run first so that LayerData has its eight
        ''' slots before the loop fills them. If src.LayerData is Nothing or has fewer than eight
        ''' elements, the loop throws. ToggleSetting is not copied and keeps its current value.
        ''' </summary>
        Public Sub Initialize(ByVal src As Group)
            Initialize()
            ritu = src.ritu
            NowRitu = src.NowRitu
            Grid_ONOFF = src.Grid_ONOFF
            Grid_Ctl = src.Grid_Ctl
            G_SpanX = src.G_SpanX
            G_SpanY = src.G_SpanY
            AutoGroup = src.AutoGroup
            AutoGroup2 = src.AutoGroup2
            WK_Flag = src.WK_Flag
            WK_HL = src.WK_HL
            WK_VR = src.WK_VR
            Kitenx = src.Kitenx
            Kiteny = src.Kiteny
            Delete = src.Delete
            Inchi_Read = src.Inchi_Read
            High_GDP = src.High_GDP
            First_Read = src.First_Read
            Dim i As Short

            ' Loops over LayerData's own bounds, 0 to 7, and reads src.LayerData at the same
            ' indices.
            For i = LBound(LayerData) To UBound(LayerData)
                LayerData(i).Initialize(src.LayerData(i))
            Next
            TomboInfoStruct.Initialize(src.TomboInfoStruct)
        End Sub
    End Structure

    ''' <summary>
    ''' The whole ini settings record, grouped by area: plotter, communication, DXF, output, cut
    ''' preview and other.
    ''' </summary>
    Structure StrIniFileData
        Dim Plotter As StrIniPlotterData
        Dim Communication As StrIniComData
        Dim DXF As StrIniDXFData
        Dim OutputSetting As StrIniOutputSettingData
        Dim CutPreviewSetting As StrIniCutPreviewSettingData
        Dim Other As StrIniOtherData
    End Structure

    ''' <summary>
    ''' Plotter section of the ini settings. Tool and Station stay Nothing until Initialize is
    ''' called.
    ''' </summary>
    Structure StrIniPlotterData
        Dim UserWidth As Single
        Dim UserHeight As Single
        Dim Origin As Short
        Dim UsePlotter As String
        Dim Tool As Integer()
        Dim ZPosSetMethod As Short
        Dim Station As Integer()
        ''' <summary>
        ''' Gives Tool and Station six elements each, indices 0 to 5.
        ''' </summary>
        Public Sub Initialize()
            ReDim Tool(5)
            ReDim Station(5)
        End Sub
    End Structure

    Structure StrIniComData
        Dim PortType As String
        Dim ComIPAddressFlag As Boolean
        Dim ComIPAddressName As String
        Dim PortName As String
        Dim Baudrate As Integer
        Dim DataBit As Byte
        Dim StopBit As Short
        Dim Parity As Short
        Dim HandShake As Boolean
    End Structure

    Structure StrIniDXFData
        Dim ReadInch As Boolean
        Dim AutoGroup As Boolean
        Dim LayerDialogOpen As Boolean
        Dim DXFReadType As Short
    End Structure
    ''' <summary>
    ''' Output options from the ini settings. CompletedOrder selects data order (0) or shortest
    ''' travel (1).
    ''' </summary>
    Structure StrIniOutputSettingData
        Dim CompletedOrder As Short '0:データ順，1:最小移動距離
        Dim OutputAreaPenDown As Boolean
        Dim DivideCut As Boolean
        Dim StartBlowerON As Boolean
        Dim EndBlowerOFF As Boolean
        Dim AllPenOutput As Boolean
        Dim AllPenOutputPress As Single
        Dim AllPenOutputSpeed As Single
        Dim EndHeadLocateFlag As Boolean
        Dim EndHeadLocate As Short
        Dim EndHeadLocateOffsetX As Single
        Dim EndHeadLocateOffsetY As Single
        Dim TomboCopyType As Short
        Dim TomboCopyCountX As Short
        Dim TomboCopyCountY As Short
        Dim TomboCopyOffsetX As Single
        Dim TomboCopyOffsetY As Single
        Dim TomboSearchPosFirst As Short
        Dim TomboSearchPosAfter As Short
        Dim TomboSizeAdjust As Boolean
        Dim ReverseCut As Boolean
        Dim ReverseCutDirection As Short
        Dim EdgeFlag As Boolean
        Dim EdgeCorner As Short
        Dim EdgeWay As Short
        Dim FluteOutput As Boolean
        Dim FluteDirection As Short
        Dim TraceOutputSpeed As Single
    End Structure

    Structure StrIniCutPreviewSettingData
        Dim CutDirectionCheck As Boolean
        Dim CCWColor As Integer
        Dim CWColor As Integer
        Dim CutDirectionArrowCheck As Boolean
        Dim CutDirectionArrowColor As Integer
        Dim StartPosCheck As Boolean
        Dim StartPosColor As Integer
        Dim EndPosCheck As Boolean
        Dim EndPosColor As Integer
        Dim HeadMoveCheck As Boolean
        Dim HeadMoveColor As Integer
        Dim CutOrderCheck As Boolean
        Dim CutOrderColor As Integer
        Dim ToolPosCheck As Boolean
        Dim ToolPosColor As Integer
        Dim OriginalLineCheck As Boolean
        Dim OriginalLineColor As Integer
        Dim VCutLineCheck As Boolean
        Dim VCutLineColor As Integer
    End Structure

    Structure StrIniOtherData
        Dim DBBackupFlag As Boolean
        Dim DBBackupFolder As String
        Dim DXFPath As String
        Dim MDTPath As String
        Dim SamePointWidth As Single
        Dim MakeLineDis As Single
        Dim MakeLineDeg As Single
        Dim DivisionCutFlag As Boolean
        Dim DivisionCutValue As Single
        Dim OffsetSaveFlag As Boolean
        Dim OffsetSaveX As Single
        Dim OffsetSaveY As Single
        Dim MenuIconSize As Single
        Dim CommentOutput As Boolean
        Dim CommentPress As Single
        Dim CommentSpeed As Single
        Dim CommentLayerColor As Integer
    End Structure

    Structure StrCfgFileData
        Dim Config As StrCfgConfigData
        Dim Tool As StrCfgToolData
        Dim Command As StrCfgCommandData
    End Structure

    ''' <summary>
    ''' Machine description from the cfg file: model, default port settings, size, capability flags
    ''' and parameter ranges. The arrays are allocated by Initialize.
    ''' </summary>
    Structure StrCfgConfigData
        Dim ModelName As String
        Dim SeriesName As String
        Dim OutputPich As Single
        Dim CommandType As String
        Dim MachineType As Short
        Dim Origin As Short
        Dim UnitStation As Short
        Dim DefaultBaudrate As Integer
        Dim DefaultDatabit As Byte
        Dim DefaultStopbit As Short
        Dim DefaultParity As Short
        Dim DefaultHandshake As Boolean
        Dim Width As Single
        Dim Height As Single
        Dim SpeedUnit As String
        Dim ArcTheta As Boolean
        Dim ArcThetaMin As Single()
        Dim ArcThetaMax As Single()
        Dim ArcThetaNum As Short
        Dim StartingPressure As Boolean
        Dim StartingPressureMax As Single
        Dim OriginSelect As Boolean
        Dim DetectTombo As Boolean
        Dim ReverseCut As Boolean
        Dim SquareTombo As Boolean
        Dim OutTombo As Boolean
        Dim InTombo As Boolean
        Dim FreeTombo As Boolean
        Dim TomboCopyOffset As Boolean
        Dim CameraOption As Boolean
        Dim OutputArea As Boolean
        Dim Milling As Boolean
        Dim SerialCommunication As Boolean
        Dim USBCommunication As Boolean
        Dim EthernetCommunication As Boolean
        Dim PortNumber As Integer
        Dim VCut As Boolean
        Dim Scaling As Boolean
        Dim StatusGet As Boolean
        Dim ToolInfoGet As Short
        Dim MachineInfoUnitNum As Short
        Dim MachineInfoUnitName As Short()
        Dim WorkThicknessSet As Boolean
        Dim WorkThicknessGet As Short
        Dim WorkThicknessParam As StrToolParam
        Dim UnitKindGet As Short
        Dim ToggleCut As Boolean
        Dim TraceOutput As Boolean
        Dim TraceUnitID As Short
        Dim TraceSPID As Short
        Dim ArcCutEnable As Boolean
        Dim FluteEnable As Boolean
        Dim FluteDegParam As StrToolParam
        Dim FluteMinLine As Short
        Dim Zcommand As Boolean
        ''' <summary>
        ''' Allocates seven entries (0 to 6) each for ArcThetaMin and ArcThetaMax, and one entry for
        ''' MachineInfoUnitName.
        ''' </summary>
        Public Sub Initialize()
            ReDim ArcThetaMin(6)
            ReDim ArcThetaMax(6)
            ReDim MachineInfoUnitName(0)
        End Sub
    End Structure

    ''' <summary>
    ''' Range and default for one numeric setting, together with its decimal-place count.
    ''' </summary>
    Structure StrToolParam
        Dim MaxParam As Single
        Dim MinParam As Single
        Dim DefaultParam As Single
        Dim DecimalPoint As Short
    End Structure

    ''' <summary>
    ''' Unit, tool and unit-kind tables from the cfg file. The Number* counts give how many entries
    ''' of UnitData, ToolData and UnitKind are in use.
    ''' </summary>
    Structure StrCfgToolData
        Dim UnitSelect As Boolean
        Dim ToolNameSelect As Boolean
        Dim ToolNumberSelect As Boolean
        Dim NumberOfUnit As Short
        Dim NumberOfTool As Short
        Dim NumberOfUnitKind As Short
        Dim UnitData As StrUnit()
        Dim ToolData As StrTool()
        Dim UnitKind As StrUnitKind()
        Dim PenPressParam As StrToolParam
        Dim PenSpeedParam As StrToolParam
        Dim BaseToolParam As StrTool
        Dim MaxToolNo As Short
        Dim PenNoTool As StrPenNo()

        ''' <summary>
        ''' Gives each of the first NumberOfUnit units a SelectTool array of ToolNum elements (0 to
        ''' ToolNum-1). ToolNum 0 gives empty arrays. UnitData must already hold at least
        ''' NumberOfUnit entries, or the loop throws.
        ''' </summary>
        Public Sub SetUnitDataToolNum(ToolNum As Short)
            If NumberOfUnit = 0 Then Exit Sub
            Dim i As Integer

            For i = 0 To NumberOfUnit - 1
                ReDim UnitData(i).SelectTool(ToolNum - 1)
            Next
        End Sub

        ''' <summary>
        ''' Same as SetUnitDataToolNum, for the first NumberOfUnitKind entries of UnitKind.
        ''' </summary>
        Public Sub SetUnitKindToolNum(ToolNum As Short)
            If NumberOfUnitKind = 0 Then Exit Sub
            Dim i As Integer

            For i = 0 To NumberOfUnitKind - 1
                ReDim UnitKind(i).SelectTool(ToolNum - 1)
            Next
        End Sub

        ''' <summary>
        ''' Resets the tables to one unit, one tool and one unit kind. The arrays are allocated
        ''' before the SetUnit*ToolNum calls, because those calls index into them. Each SelectTool
        ''' ends with one element, and PenNoTool gets six entries (0 to 5).
        ''' </summary>
        Public Sub Initialize()
            NumberOfUnit = 1
            NumberOfTool = 1
            NumberOfUnitKind = 1
            ReDim UnitData(NumberOfUnit - 1)
            ReDim ToolData(NumberOfTool - 1)
            ReDim UnitKind(NumberOfUnitKind - 1)
            SetUnitDataToolNum(NumberOfTool)
            SetUnitKindToolNum(NumberOfTool)
            ReDim PenNoTool(5)
        End Sub

    End Structure

    Structure StrPenNo
        Dim UnitName As Short
        Dim ToolName As Short
    End Structure

    Structure StrUnit
        Dim Name As Short
        Dim SelectTool As Boolean()
    End Structure

    Structure StrUnitKind
        Dim Name As Short
        Dim ID As Short
        Dim HighPress As Boolean
        Dim Milling As Boolean
        Dim SelectTool As Boolean()
    End Structure

    Structure StrTool
        Dim Name As Short
        Dim SPID As Short
        Dim StatusToolID As Short
        Dim TypeMilling As Boolean
        Dim TypeVCut As Boolean
        Dim HighPress As Boolean
        Dim PressTypeG As Boolean
        Dim BladeSet As Boolean
        Dim PressSet As Boolean
        Dim PressParam As StrToolParam
        Dim ZPosSet As Boolean
        Dim ZPosParam As StrToolParam
        Dim SpeedSet As Boolean
        Dim SpeedParam As StrToolParam
        Dim CuttingCountSet As Boolean
        Dim CuttingCountParam As StrToolParam
        Dim UpDownCutSet As Boolean
        Dim RpmSet As Boolean
        Dim RpmParam As StrToolParam
        Dim ZSpeedSet As Boolean
        Dim ZSpeedParam As StrToolParam
        Dim VUncutSet As Boolean
        Dim VUncutParam As StrToolParam
        Dim VOffsetSet As Boolean
        Dim VOffsetParam As StrToolParam
    End Structure

    Structure StrCfgCommandData
        Dim START As String
        Dim PENDOWN As String
        Dim PENUP As String
        Dim LINE As String
        Dim ARC As String
        Dim CIRCLE As String
        Dim ELLIPSE As String
        Dim SPLINE As String
        Dim CONSPLINE As String
        Dim PRESS_G As String
        Dim PRESS_LV As String
        Dim SPEED As String
        Dim TOOLSET As String
        Dim MOVE As String
        Dim SCALE As String
        Dim ENDCommand As String
        Dim OPTIONCommand As String
        Dim STARTPRESS As String
        Dim THETA As String
        Dim LINESTART As String
        Dim CUTOUTLENGTH As String
        Dim CUTTERBREAK As String
        Dim CUTAREA As String
        Dim CUTAREARELEASE As String
        Dim ZDOWN As String
        Dim SCULPPOSITION As String
        Dim VCUT As String
        Dim VSET As String
        Dim TOOLGET As String
        Dim OUTPUTAREA As String
        Dim EDGERECOGNITION As String
        Dim REVERSECUTFRO As String
        Dim REVERSECUTREV As String
        Dim NOPENUPCIRCLE As String
        Dim GETPENSTATUS As String
        Dim BLOWEROFF As String
        Dim BLOWERON As String
        Dim TOMBODISTANCE As String
        Dim TOMBORECOGNITION As String
        Dim TOMBORECOGNITIONCAMERA As String : Dim TOMBOCOPY As String
        Dim ZSPEED As String
    End Structure

    Structure TextDataType
        Dim McamText As String
        Dim Width As Single
        Dim Height As Single
        Dim angle As Short
    End Structure
#End Region

#Region "UNDO用"
    ''' <summary>
    ''' Fixed Pack:=2 layout of Layer. Its Boolean fields are stored as 2-byte Shorts so that the
    ''' marshalled size is fixed.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Structure Layer_x86 'MDI中でデータ作成するのに使用
        Dim View As Short
        Dim Cut As Short
        Dim Color As Integer
        Dim ReadColor As Integer
    End Structure
    ''' <summary>
    ''' Pack:=2 form of TomboInfo, with Tomboflag held as a Short.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Structure TomboInfo_x86 'MDI中でデータ作成するのに使用
        Dim Tomboflag As Short
        Dim Origin As POINTAPI  'トンボ検索をする場合（矩形）    
        Dim SecondPt As POINTAPI
        Dim ThirdPt As POINTAPI
        Dim ForthPt As POINTAPI
        Dim FreeTomboflag 'トンボ検索をする場合（自由）    
        Dim freeTomboCount As Short
        Dim FreeTomboSet() As DPoint '詳細背景（トンボ）
        Dim TomboType As Short 'トンボタイプ(0:矩形,1:自由)
    End Structure
    ''' <summary>
    ''' Pack:=2 form of Group. Its Booleans are Shorts, and padding sits just before the inline
    ''' layer array. ToggleSetting has no counterpart here.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Structure Group_x86
        Dim ritu As Single
        Dim NowRitu As Single
        Dim Grid_ONOFF As Short
        Dim Grid_Ctl As Short
        Dim G_SpanX As Single
        Dim G_SpanY As Single
        Dim AutoGroup As Byte
        Dim AutoGroup2 As Byte
        Dim WK_Flag As Short
        Dim WK_HL As Single
        Dim WK_VR As Single
        Dim Kitenx As Single
        Dim Kiteny As Single
        Dim Delete As Short
        Dim Inchi_Read As Byte
        Dim High_GDP As Byte
        Dim First_Read As Short
        Dim padding As Short
        ''' <summary>
        ''' Marshalled inline as exactly eight Layer_x86 records, so Initialize must have allocated
        ''' the array first.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Dim LayerData() As Layer_x86
        Dim TomboInfoStruct As TomboInfo_x86
        ''' <summary>
        ''' Allocates eight elements (0 to 7), matching SizeConst 8.
        ''' </summary>
        Public Sub Initialize()
            ReDim LayerData(7)
        End Sub
    End Structure
    ''' <summary>
    ''' Same packed layout as Group_x86, but with seven inline layers and no registration-mark data.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Structure TempGroup
        Dim ritu As Single
        Dim NowRitu As Single
        Dim Grid_ONOFF As Short
        Dim Grid_Ctl As Short
        Dim G_SpanX As Single
        Dim G_SpanY As Single
        Dim AutoGroup As Byte
        Dim AutoGroup2 As Byte
        Dim WK_Flag As Short
        Dim WK_HL As Single
        Dim WK_VR As Single
        Dim Kitenx As Single
        Dim Kiteny As Single
        Dim Delete As Short
        Dim Inchi_Read As Byte
        Dim High_GDP As Byte
        Dim First_Read As Short
        Dim padding As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=7)> Dim LayerData() As Layer_x86
        ''' <summary>
        ''' Allocates seven elements (0 to 6), matching SizeConst 7.
        ''' </summary>
        Public Sub Initialize()
            ReDim LayerData(6)
        End Sub
    End Structure
    '
    '元に戻す・やり直し データ１組に必要なファイル
    '
    Structure UndoRedo
        Dim ritu As Single '異常時にのみ 元に戻すとき値が替わってしまうのを防ぐため
        Dim Kitenx As Single         '起点X座標
        Dim Kiteny As Single         '起点Y座標
        Dim FigId As Short
        Dim WK_Flag As Short           '現在の編集の種類を格納 (0:反転 1:拡大・縮小　2:回転)
        Dim WK_HL As Single            '現在の水平倍率
        Dim WK_VR As Single            '現在の垂直倍率
        ''' <summary>
        ''' Pointer to the saved copy of the drawing's data block, filled by SetDataTOmemory in
        ''' UndoSet or RedoSet.
        ''' </summary>
        Dim Adress As IntPtr   'データの先頭アドレス
        Dim UFirstflag As Boolean  '空打データがあるかどうかのフラグ
        Dim UnRedo As Boolean      'アンドュー,リドューの有効無効
        Dim Memory As Memorytable
    End Structure

#End Region

    ''' <summary>
    ''' Restores the drawing saved in UndoBuf. It turns off both Undo and Redo. It then points
    ''' Eizumenid and SsRitu at the saved drawing and scale, clears that drawing's surface to white
    ''' and applies the saved state. Finally it redraws and returns to the caller's drawing and
    ''' scale. Flag 1 restores only scale and origin. Flag 2 also writes back the data block, memory
    ''' table, edit flags and, when one is pending, the layer table.
    ''' </summary>
    Public Sub UndoOnly(ByRef Flag As Short)
        Dim Sf As Short
        Dim wlitu As Single
        'メニュー、ツールバーボタンを無効にする
        MDIForm1.undo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Undo").Enabled = False
        UndoBuf.UnRedo = False
        MDIForm1.redo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False
        RedoBuf.UnRedo = False

        ' Sf and wlitu keep the caller's drawing index and scale so they can be put back once the
        ' saved drawing has been redrawn.
        Sf = Eizumenid
        Eizumenid = UndoBuf.FigId
        wlitu = SsRitu
        SsRitu = UndoBuf.ritu

        ' Drawing surface of the saved drawing; the clear and redraw apply to it, not to the
        ' caller's drawing.
        EDrawObj = UNewfig(Eizumenid)
        ' 描画用のGraphicsオブジェクトの生成
        Call SetObjectGraphics(EDrawObj)
        ' 白くクリア
        Using g As Graphics = EDrawObj.CreateGraphics
            g.Clear(Color.White)
        End Using

        ' Any Flag other than 1 or 2 only clears and redraws the drawing, without restoring
        ' anything.
        Select Case Flag
            Case 1 '移動のundo
                ' When the undo targets the caller's own drawing, the saved scale becomes the one
                ' kept after the undo, and the selection tolerance follows it. For example, ritu
                ' 1.5 gives SelectGosa 3.
                If Sf = UndoBuf.FigId Then
                    wlitu = UndoBuf.ritu
                    SelectGosa = 2 * wlitu
                End If

                jele3(Eizumenid).NowRitu = UndoBuf.ritu
                jele3(Eizumenid).Kitenx = UndoBuf.Kitenx
                jele3(Eizumenid).Kiteny = UndoBuf.Kiteny

            Case 2
                '  ' 編集終了処理
                If Sf = UndoBuf.FigId Then
                    wlitu = UndoBuf.ritu
                    SelectGosa = 2 * wlitu

                End If
                jele3(Eizumenid).NowRitu = UndoBuf.ritu
                jele3(Eizumenid).Kitenx = UndoBuf.Kitenx
                jele3(Eizumenid).Kiteny = UndoBuf.Kiteny

                ' The data block is moved in the opposite direction from UndoSet. It uses the
                ' drawing's current Som, before the next line replaces the memory-table entry with
                ' the saved one.
                Call SetDataTOmemory(Etmemory(Eizumenid).Som, UndoBuf.Adress, lmemoryspace)
                ' Wrapped in a single comment: "メモリー構造体復帰"
                Etmemory(Eizumenid) = UndoBuf.Memory 'メモリー構造体復帰
                jele3(Eizumenid).First_Read = UndoBuf.UFirstflag '空打データフラグ
                jele3(Eizumenid).WK_Flag = UndoBuf.WK_Flag
                jele3(Eizumenid).WK_HL = UndoBuf.WK_HL
                jele3(Eizumenid).WK_VR = UndoBuf.WK_VR

                ' Saved layer table data is applied at most once. Both layer flags are cleared
                ' afterwards, so a following Redo does not copy layer data.
                If UndoLayerFlag = True Then
                    CopyLayerListData(UndoLayerTableData, layerTableData(Eizumenid))
                    UndoLayerFlag = False
                    RedoLayerFlag = False
                Else
                    RedoLayerFlag = False
                End If

                ' 初期化       
                Call GlobalIni()

                ' When the undo touched another drawing, that drawing only gets an arrow cursor.
                ' When it touched the caller's drawing, the selection state is checked again.
                If Sf <> UndoBuf.FigId Then
                    EDrawObj.Cursor = Cursors.Arrow
                Else
                    BottanSet()  '選択状態チェック
                End If
        End Select
        '描画データセット
        DrawDataSet()
        ' Switches back to the caller's drawing. SsRitu is set to wlitu, which is the restored
        ' scale only when the undo targeted that same drawing.
        Eizumenid = Sf
        SsRitu = wlitu

        EDrawObj = UNewfig(Eizumenid)
        ' 描画用のGraphicsオブジェクトの生成
        Call SetObjectGraphics(EDrawObj)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Restores the drawing saved in RedoBuf, using the same steps as UndoOnly. The difference is
    ''' that Undo is turned back on and Redo is turned off, so the redone edit can be undone again.
    ''' </summary>
    Public Sub Redo(ByRef Flag As Short)
        Dim Sf As Short
        Dim wlitu As Single
        'メニュー、ツールバーボタンを有効にする
        MDIForm1.undo_edit_menu.Enabled = True
        MDIForm1.Toolbar1.Items.Item("Undo").Enabled = True
        UndoBuf.UnRedo = True
        MDIForm1.redo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False
        RedoBuf.UnRedo = False
        ' As in UndoOnly, the caller's drawing and scale are kept aside while Eizumenid and SsRitu
        ' point at the saved drawing.
        Sf = Eizumenid
        wlitu = SsRitu
        SsRitu = RedoBuf.ritu
        Eizumenid = RedoBuf.FigId

        EDrawObj = UNewfig(Eizumenid)
        ' 描画用のGraphicsオブジェクトの生成
        Call SetObjectGraphics(EDrawObj)
        ' 白くクリア
        Using g As Graphics = EDrawObj.CreateGraphics
            g.Clear(Color.White)
        End Using
        ' Flag 1 restores scale and origin only. Flag 2 also writes back the data block, memory
        ' table, edit flags and layer table. Other values just clear and redraw.
        Select Case Flag
            Case 1 '移動のredo
                If Sf = RedoBuf.FigId Then
                    wlitu = RedoBuf.ritu
                    SelectGosa = 2 * wlitu
                End If
                jele3(Eizumenid).NowRitu = RedoBuf.ritu
                jele3(Eizumenid).Kitenx = RedoBuf.Kitenx
                jele3(Eizumenid).Kiteny = RedoBuf.Kiteny
            Case 2
                '  ' 編集終了処理
                If Sf = RedoBuf.FigId Then
                    wlitu = RedoBuf.ritu
                    SelectGosa = 2 * wlitu
                End If
                jele3(Eizumenid).NowRitu = RedoBuf.ritu
                jele3(Eizumenid).Kitenx = RedoBuf.Kitenx
                jele3(Eizumenid).Kiteny = RedoBuf.Kiteny


                ' Moves the saved block back into the drawing through its current Som, before the
                ' memory-table entry is replaced with the saved one.
                Call SetDataTOmemory(Etmemory(Eizumenid).Som, RedoBuf.Adress, lmemoryspace)
                Etmemory(Eizumenid) = RedoBuf.Memory 'メモリー構造体復帰
                jele3(Eizumenid).First_Read = RedoBuf.UFirstflag '空打データフラグ

                jele3(Eizumenid).WK_Flag = RedoBuf.WK_Flag
                jele3(Eizumenid).WK_HL = RedoBuf.WK_HL
                jele3(Eizumenid).WK_VR = RedoBuf.WK_VR

                ' When saved layer data is pending, it is applied and UndoLayerFlag is set, so the
                ' matching UndoOnly copies UndoLayerTableData back in.
                If RedoLayerFlag = True Then
                    CopyLayerListData(RedoLayerTableData, layerTableData(Eizumenid))
                    RedoLayerFlag = False
                    UndoLayerFlag = True
                Else
                    UndoLayerFlag = False
                End If

                ' 初期化       
                Call GlobalIni()
                If Sf <> RedoBuf.FigId Then
                    EDrawObj.Cursor = Cursors.Arrow
                Else
                    BottanSet()  '選択状態チェック
                End If
        End Select
        '描画データセット
        DrawDataSet()
        ' Returns to the caller's drawing and a matching scale, following the same rule as in
        ' UndoOnly.
        Eizumenid = Sf
        SsRitu = wlitu
        EDrawObj = UNewfig(Eizumenid)
        ' 描画用のGraphicsオブジェクトの生成
        Call SetObjectGraphics(EDrawObj)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Records the active drawing's state in UndoBuf before an edit, turns on Undo and turns off
    ''' Redo. Flag 1 stores drawing index, scale and origin. Flag 2 also copies the data block into
    ''' UndoBuf.Adress and stores the memory table, the empty-strike flag (空打) and the edit type and
    ''' factors. Undoflag keeps the flag for the caller.
    ''' </summary>
    Public Sub UndoSet(ByRef Flag As Short)
        Undoflag = Flag
        MDIForm1.undo_edit_menu.Enabled = True
        MDIForm1.Toolbar1.Items.Item("Undo").Enabled = True
        UndoBuf.UnRedo = True
        MDIForm1.redo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False
        RedoBuf.UnRedo = False
        ' The scale is stored whatever the flag, so even an unlisted flag leaves UndoBuf.ritu
        ' current.
        UndoBuf.ritu = SsRitu
        Select Case Flag
            Case 1 '移動のundo
                UndoBuf.FigId = Eizumenid
                UndoBuf.ritu = SsRitu
                UndoBuf.Kitenx = jele3(Eizumenid).Kitenx
                UndoBuf.Kiteny = jele3(Eizumenid).Kiteny

            Case 2
                UndoBuf.FigId = Eizumenid
                UndoBuf.ritu = SsRitu
                UndoBuf.Kitenx = jele3(Eizumenid).Kitenx
                UndoBuf.Kiteny = jele3(Eizumenid).Kiteny

                ' Copies the drawing's data block into the buffer at UndoBuf.Adress. UndoOnly
                ' later passes the same pair in the reverse order to write it back.
                Call SetDataTOmemory(UndoBuf.Adress, Etmemory(Eizumenid).Som, lmemoryspace)
                UndoBuf.Memory = Etmemory(Eizumenid) 'メモリー構造体の記録
                ' Copies the drawing's First_Read value into UFirstflag.
                If jele3(Eizumenid).First_Read = True Then
                    UndoBuf.UFirstflag = True '空打データフラグ
                Else
                    UndoBuf.UFirstflag = False
                End If '空打データフラグ
                UndoBuf.WK_Flag = jele3(Eizumenid).WK_Flag
                UndoBuf.WK_HL = jele3(Eizumenid).WK_HL
                UndoBuf.WK_VR = jele3(Eizumenid).WK_VR
        End Select
    End Sub

    ''' <summary>
    ''' Records the active drawing's state in RedoBuf, with the same fields as UndoSet. It does not
    ''' change menus, buttons or UnRedo flags.
    ''' </summary>
    Public Sub RedoSet(ByRef Flag As Short)
        Redoflag = Flag
        ' The scale comes from the drawing's own NowRitu, whereas UndoSet takes SsRitu.
        RedoBuf.ritu = jele3(Eizumenid).NowRitu
        Select Case Flag
            Case 1 '移動のundo
                RedoBuf.FigId = Eizumenid
                RedoBuf.Kitenx = jele3(Eizumenid).Kitenx
                RedoBuf.Kiteny = jele3(Eizumenid).Kiteny

            Case 2
                RedoBuf.FigId = Eizumenid
                RedoBuf.Kitenx = jele3(Eizumenid).Kitenx
                RedoBuf.Kiteny = jele3(Eizumenid).Kiteny


                Call SetDataTOmemory(RedoBuf.Adress, Etmemory(Eizumenid).Som, lmemoryspace)
                RedoBuf.Memory = Etmemory(Eizumenid) 'メモリー構造体の記録

                If jele3(Eizumenid).First_Read = True Then
                    RedoBuf.UFirstflag = True '空打データフラグ
                Else
                    RedoBuf.UFirstflag = False
                End If '空打データフラグ
                RedoBuf.WK_Flag = jele3(Eizumenid).WK_Flag
                RedoBuf.WK_HL = jele3(Eizumenid).WK_HL
                RedoBuf.WK_VR = jele3(Eizumenid).WK_VR
                ' Keeps the drawing's current layer table in RedoLayerTableData. Redo copies it
                ' back only while RedoLayerFlag is True.
                CopyLayerListData(layerTableData(Eizumenid), RedoLayerTableData)
        End Select
    End Sub

    ''' <summary>
    ''' Turns off Undo and Redo and drops any pending layer-table restore, so neither buffer can be
    ''' applied until UndoSet runs again.
    ''' </summary>
    Public Sub UndoRedoBlock()
        MDIForm1.undo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Undo").Enabled = False
        UndoBuf.UnRedo = False
        MDIForm1.redo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False
        RedoBuf.UnRedo = False
        UndoLayerFlag = False
        RedoLayerFlag = False
    End Sub
    ''' <summary>
    ''' Sorts the active drawing's data. On success it copies the extents found by
    ''' SeekMinimam_DXFRead into minix, miniy, maxx and maxy. On failure it sets the read count to
    ''' zero and leaves the extents as they were.
    ''' </summary>
    Private Sub MiniMax_Seek_View()
        Dim lookad As IntPtr
        lookad = Etmemory(Eizumenid).Boc
        ' SortData receives the drawing's memory table, its Sof and iReadcount. Its Boolean result
        ' decides whether extents are computed.
        If SortData(Etmemory(Eizumenid), Etmemory(Eizumenid).Sof, iReadcount) Then

            Call SeekMinimam_DXFRead()

            minix = EsMinix
            miniy = EsMiniy
            maxx = EsMaxx
            maxy = EsMaxy
        Else
            iReadcount = 0
        End If
    End Sub
    ''' <summary>
    ''' Resets the active drawing's scale, grid, delete count, edit type and empty-strike flag, and
    ''' sets the global scale to 1. Other fields, such as origin and layers, keep their values.
    ''' </summary>
    Public Sub ZumenShokika()
        With jele3(Eizumenid)
            .ritu = 0 '初期化
            .NowRitu = 1
            .Delete = 0
            .Grid_ONOFF = False
            .G_SpanX = 0
            .G_SpanY = 0
            .WK_Flag = 0
            .WK_HL = 0
            .WK_VR = 0
            .First_Read = False
        End With
        ' With SsRitu 1, the selection tolerance becomes 2 × 1 = 2.
        SsRitu = 1 '起動時の倍率設定
        SelectGosa = 2 * SsRitu '2ピクセルをドットに
    End Sub
    'リリースされていなければ解放する
    Public Sub ReleaseEditData()
        ' The temporary mouse cursor is replaced only when the edit object is a ViewWin. When
        ' E_DataEdit is already Nothing the test is False, and only the assignment below runs.
        If TypeOf (E_DataEdit) Is ViewWin Then
            MDIForm1.tempMouseIcon.Dispose()
            MDIForm1.tempMouseIcon = IconCursor(My.Resources.SCREEN)
        End If
        E_DataEdit = Nothing
    End Sub

    ''' <summary>
    ''' Returns the resource string for a numeric ID, or an empty string when the resource is
    ''' missing or empty. It never returns Nothing.
    ''' </summary>
    Public Function GetStrResID(ByVal resID As Short) As String
        Dim strRet As String = ""
        Dim strBuf As String
        ' The key is "str" followed by the ID zero-padded to four digits. For example, 12 gives
        ' "str0012".
        Dim tmp As String = "str" & resID.ToString("D4")
        strBuf = MyResourceMan.GetString(tmp, MyResourceCulture)
        ' Unlike a reference test, VB's string <> treats Nothing as "". A missing resource
        ' therefore leaves strRet at "".
        If strBuf <> "" Then
            strRet = strBuf
        End If
        Return (strRet)
    End Function

End Module
