Imports VB = Microsoft.VisualBasic

Module debug_m
    ''' <summary>
    ''' Declare statements marshal String arguments as ANSI by default. StringBuilder arguments are
    ''' output buffers filled by the library, so the caller must give them enough capacity before
    ''' the call.
    ''' </summary>
    Public Declare Function GetLANPortName Lib "LANFunction" (ByVal index As Short, ByVal inf As System.Text.StringBuilder) As Boolean
    Public Declare Function LANPortOpen Lib "LANFunction" (ByVal inf As String, ByVal portNumber As Short) As Integer
    Public Declare Function LANPortClose Lib "LANFunction" () As Integer
    Public Declare Function LANReadBuff Lib "LANFunction" (ByVal inf As System.Text.StringBuilder, ByVal index As Integer) As Integer
    Public Declare Function LANReadBuffClear Lib "LANFunction" () As Integer
    Public Declare Function LANPortWrite Lib "LANFunction" (ByVal index As Integer, ByVal inf As String) As Boolean
    Public Declare Function LANPortOpenForStatus Lib "LANFunction" (ByVal inf As String) As Integer
    ''' <summary>
    ''' The Byte array is passed as a pointer to its first element, and size tells the library how
    ''' many bytes it may write into it.
    ''' </summary>
    Public Declare Function LANReadBuffForStatus Lib "LANFunction" (ByVal buff() As Byte, ByVal size As Integer) As Integer
    Public Declare Function LANPortCloseForStatus Lib "LANFunction" () As Integer

    ''' <summary>
    ''' DeviceName and GuidName are output buffers that need capacity set before the call. openErr
    ''' is passed ByRef so the library can write a status value back to the caller.
    ''' </summary>
    Public Declare Function GetUSBPortName Lib "USBFunction" (ByVal index As Short, ByVal DeviceName As System.Text.StringBuilder, ByVal GuidName As System.Text.StringBuilder, ByRef openErr As Integer) As Boolean
    Public Declare Function USBPortOpen Lib "USBFunction" (ByVal portName As String) As Integer
    Public Declare Function USBPortClose Lib "USBFunction" () As Integer
    Public Declare Function USBPortWrite Lib "USBFunction" (ByVal index As Integer, ByVal inf As String) As Boolean

    ''' <summary>
    ''' These kernel32 calls work with the GMEM_ flags declared further down. A movable block must
    ''' be locked with GlobalLock to get a usable address, and unlocked before it is passed to
    ''' GlobalFree.
    ''' </summary>
    Public Declare Function GlobalUnlock Lib "kernel32" (ByVal hMem As System.IntPtr) As Integer

    Public Declare Function GlobalAlloc Lib "kernel32" (ByVal wFlags As Integer, ByVal dwBytes As Integer) As System.IntPtr

    Public Declare Function GlobalLock Lib "kernel32" (ByVal hMem As System.IntPtr) As System.IntPtr


    Public Declare Function GlobalFree Lib "kernel32" (ByVal hMem As System.IntPtr) As System.IntPtr


    Public Declare Function PolyBezier Lib "gdi32" (ByVal hDC As Integer, ByRef Points As DPoint, ByVal PointNum As Integer) As Integer


    ''' <summary>
    ''' Pack:=2 puts each field on at most a two-byte boundary, and the link fields are 32-bit
    ''' Integer values rather than IntPtr, so this layout has a fixed size whatever the process
    ''' bitness. It has no UiVCut or TextAlign fields, unlike DataElement.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure DataElement_x86
        Public uiType As Short
        Public uiGroupID As Short
        Public uiLayerID As Short
        Public X1 As Single
        Public Y1 As Single
        Public X2 As Single
        Public Y2 As Single
        Public angle As Single
        Public UishapeID As Short
        Public Uiflag As Short
        Public TextValue As Short
        Public TextIndex As Short
        ''' <summary>
        ''' ByValArray with SizeConst 2 embeds the array inline in the record. Initialize must run
        ''' first so that Reserve holds exactly those two elements (indices 0 and 1) when the
        ''' structure is marshaled.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)>
        Public Reserve() As Integer
        Public LpBefore As Integer
        Public Lpafter As Integer
        Public Sub Initialize()
            ReDim Reserve(1)
        End Sub
    End Structure

    ''' <summary>
    ''' Uses default sequential layout with IntPtr links, so its marshaled size follows the process
    ''' bitness. This is the record that GetEle2 and SetElementWrapper copy, and whose Lpafter
    ''' DebugPrintG follows from one element to the next.
    ''' </summary>
    Public Structure DataElement

        Public uiType As Short
        Public uiGroupID As Short
        Public uiLayerID As Short
        Public X1 As Single
        Public Y1 As Single
        Public X2 As Single
        Public Y2 As Single
        Public angle As Single
        Public UishapeID As Short
        Public Uiflag As Short
        Public UiVCut As Short
        Public TextValue As Short
        Public TextIndex As Short
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)>
        Public Reserve() As Integer
        Public LpBefore As IntPtr
        Public Lpafter As IntPtr
        Public TextAlign As Single
        Public TextAlign_X As Single
        Public TextAlign_Y As Single
        Public Sub Initialize()
            ReDim Reserve(1)
        End Sub
    End Structure

    Public Structure PointSpline
        Public X1 As Single
        Public Y1 As Single
    End Structure

    Public Structure FloatRect
        Public rectLeft As Single
        Public Top As Single
        Public rectRight As Single
        Public Bottom As Single
    End Structure

    ''' <summary>
    ''' This is the 32-bit, two-byte-packed counterpart of M_MinData. It has Integer links and no
    ''' uiLayerID or layer-chain fields.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure M_MinData_x86

        Public Bounds As FloatRect
        Public uiGroupID As Short
        Public uiCount As Short
        Public OrderChanged As Short
        Public Reserve2 As Short
        ''' <summary>
        ''' SizeConst 3 matches ReDim Reserve(2) in Initialize, which creates indices 0 to 2.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Public Reserve() As Integer
        Public Lpstart As Integer
        Public LpBefore As Integer
        Public Lpafter As Integer
        Public Sub Initialize()
            ReDim Reserve(2)
        End Sub
    End Structure

    ''' <summary>
    ''' Lpstart holds the address of the record's first DataElement, and LpBefore/Lpafter link
    ''' M_MinData records within a group. lpLayerPrev/lpLayerNext link the same records within a
    ''' layer, so one record sits in two chains at once: DebugPrintG follows Lpafter and
    ''' DebugPrintLayer follows lpLayerNext.
    ''' </summary>
    Public Structure M_MinData

        Public Bounds As FloatRect
        Public uiGroupID As Short
        Public uiLayerID As Short
        Public uiCount As Short
        Public OrderChanged As Short
        Public Reserve2 As Short
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Public Reserve() As Integer
        Public Lpstart As IntPtr
        Public LpBefore As IntPtr
        Public Lpafter As IntPtr
        Public lpLayerPrev As IntPtr
        Public lpLayerNext As IntPtr
        Public Sub Initialize()
            ReDim Reserve(2)
        End Sub
    End Structure

    ''' <summary>
    ''' This is the 32-bit, two-byte-packed counterpart of M_GroupData. Its Reserve is four Shorts
    ''' and it has no link-copy fields.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure M_GroupData_x86
        Public Bounds As FloatRect
        Public uiGroupID As Short
        Public uiCount As Short
        Public OfsetX As Single
        Public OfsetY As Single
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4)>
        Public Reserve() As Short
        Public Lpstart As Integer
        Public LpBefore As Integer
        Public Lpafter As Integer
        Public Sub Initialize()
            ReDim Reserve(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Lpstart points to the group's first M_MinData and Lpafter to the next group. uiCount is the
    ''' number of M_MinData records DebugPrintG reads, starting from Lpstart.
    ''' </summary>
    Public Structure M_GroupData
        Public Bounds As FloatRect
        Public uiGroupID As Short
        Public uiCount As Short
        Public OfsetX As Single
        Public OfsetY As Single
        <System.Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4)>
        Public Reserve() As Short
        Public Lpstart As IntPtr
        Public LpBefore As IntPtr
        Public Lpafter As IntPtr
        Public LinkCopyCount As Short
        Public LinkCopySourceGroupID As Short
        Public Sub Initialize()
            ReDim Reserve(3)
        End Sub
    End Structure

    ''' <summary>
    ''' Native layer record: lpStart is the layer's first M_MinData and lpPrev/lpNext link the
    ''' layers. Members declared with Dim inside a Structure are Public.
    ''' </summary>
    Public Structure M_Layer
        Dim layerID As Short
        Dim lpStart As IntPtr
        Dim dataCount As Integer
        Dim lpPrev As IntPtr
        Dim lpNext As IntPtr
        ''' <summary>
        ''' Clears every link to IntPtr.Zero, which the walkers in this module treat as the end of a
        ''' chain, and sets layerID to -1.
        ''' </summary>
        Public Sub Initialize()
            layerID = -1
            lpStart = IntPtr.Zero
            dataCount = 0
            lpPrev = IntPtr.Zero
            lpNext = IntPtr.Zero
        End Sub
    End Structure

    ''' <summary>
    ''' Managed per-layer settings kept in layerTableData, one list per drawing.
    ''' DebugPrintLayerTable writes each entry as a tab-separated row.
    ''' </summary>
    Public Structure LayerTable
        Dim layerID As Short
        Dim layerName As String
        Dim layerColor As Integer
        Dim working As Boolean
        Dim show As Boolean
        Dim output As Boolean
        Dim conditionID As Short

        ''' <summary>
        ''' A new entry defaults to shown and output-enabled, not working, with ID, color and
        ''' condition ID all 0.
        ''' </summary>
        Public Sub Initialize()
            layerID = 0
            layerName = ""
            layerColor = 0
            working = False
            show = True
            output = True
            conditionID = 0
        End Sub
    End Structure

    Public Structure CUTCONDITION
        Public Press As Short
        Public Number As Short
        Public CutNo As Short
        Public PenNo As Short
        Public Speed As Short
        Public CutDown As Single
    End Structure

    Public Structure FloatPoint
        Dim X As Single
        Dim Y As Single
    End Structure

    Public Structure DPoint
        Public X As Double
        Public Y As Double
    End Structure

    ''' <summary>
    ''' StUnit and StTool are arrays that stay Nothing until code assigns them. The module-wide
    ''' instance is staData.
    ''' </summary>
    Public Structure StatusData
        Public plotStat As Integer
        Public mmScan As Integer
        Public mmFeed As Integer
        Public cutSet As Short
        Public toggleOrign As Short
        Public cutState As Short
        Public toggleArea As Short
        Public thicknessMain As Integer
        Public thicknessSub As Integer
        Public vacuum1 As Short
        Public vacuum2 As Short
        Public StUnit As Short()
        Public StTool As Short()
        Public CameraCond As Boolean
        Public TableExpand As Short
    End Structure

    ''' <summary>
    ''' RtlMoveMemory copies Length bytes, and the ByRef structure side is marshaled to or from its
    ''' unmanaged layout. Length must therefore be that structure's Marshal.SizeOf, as the wrappers
    ''' below pass. These Get* forms copy from a native address into a managed structure.
    ''' </summary>
    Public Declare Sub GetLayer Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As M_Layer, ByVal Source As IntPtr, ByVal Length As Integer)
    Public Declare Sub GetGroup Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As M_GroupData, ByVal Source As IntPtr, ByVal Length As Integer)
    Public Declare Sub GetMim Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As M_MinData, ByVal Source As IntPtr, ByVal Length As Integer)
    Public Declare Sub GetEle Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As DataElement, ByVal Source As IntPtr, ByVal Length As Integer)
    ''' <summary>
    ''' Reads one pointer-sized value from Source into Destination, which gives the address stored
    ''' at that location.
    ''' </summary>
    Public Declare Sub Getmemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IntPtr, ByVal Source As IntPtr, ByVal Length As Integer)


    ''' <summary>
    ''' These Set* forms copy in the other direction, from a managed structure to a native address,
    ''' with the same Length rule.
    ''' </summary>
    Public Declare Sub SetLayer Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByRef Source As M_Layer, ByVal Length As Integer)
    Public Declare Sub SetGroup Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByRef Source As M_GroupData, ByVal Length As Integer)
    Public Declare Sub SetMim Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByRef Source As M_MinData, ByVal Length As Integer)
    Public Declare Sub SetEle Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByRef Source As DataElement, ByVal Length As Integer)
    Public Declare Sub Setmemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByRef Source As IntPtr, ByVal Length As Integer)
    ''' <summary>
    ''' Copies raw bytes between two native addresses, with no structure marshaling on either side.
    ''' </summary>
    Public Declare Sub SetDataTOmemory Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As IntPtr, ByVal Source As IntPtr, ByVal Length As Integer)
    ''' <summary>
    ''' The codes form one consecutive run from kReadTimeOver to kStatusGetErr, each one greater
    ''' than the last by one. A new code therefore continues the sequence after the last value.
    ''' </summary>
    Public Enum ErrorCode As Integer
        kReadTimeOver = 28673               'タイムアウト
        kFixedOverflow = 28674				'カッターを降ろしたまま位置決めを行った
        kFixedUnderflow = 28675				'カッターを上げたまま位置決めを行った
        kPlotOutError = 28676				'プロットモードでない時に送られた
        kSerialNumberError = 28677			'シリアル番号エラー
        kPasswordError = 28678				'パスワードが違う
        kUserCanceled = 28679				'ユーザーキャンセル
        kDemoFileNotFound = 28680			'デモファイルが見つからない
        kDemoTimeout = 28681				'デモタイムオーバー
        kUnknownError = 28682				'その他のエラー
        kTooManyTombo = 28683				'トンボマークの個数が多い
        kTomboNotFound = 28684				'トンボマークが検出されない
        kTomboInvalid = 28685				'トンボマークの大きさが不正
        kTomboNotDetected = 28686			'トンボマーククリアー領域にとんぼが検出された
        kTomboSizeError = 28687				'トンボマークの大きさがマシンの仕様を越えていた
        kFileNotFound = 28688				'輪郭データファイルが見つからない
        kPathFinderError = 28689			'経路追跡可能な素材が検出されない
        kModifyPathError = 28690			'経路修正のための追跡が出来ない
        kMediaNameError = 28691				'素材名が見つからない
        kNoDataError = 28692				'輪郭データが無い
        kPortNotFound = 28693				'カットプレーンのINIセクションがない
        kTillingError = 28694				'タイリングエラー
        kForceExit = 28695					'強制的にプロセス終了
        kUSBHardwareErr = 28696				'ＵＳＢインターフェースにエラー発生（USB切断）
        kCutConditionSelectErr = 28697		'カット条件を選択できない
        kImpossibleArtErr = 28698			'スキャン可能な図面情報がない
        kImpossibleArt2Err = 28699			'指定図面情報がスキャンできない
        kInternetConnectErr = 28700			'インターネット接続エラー
        kFitErr = 28701						'適合していない
        kLangFileNotFound = 28702           '言語ファイルがない
        kTilingDataNotFound = 28703			' タイリング用データが存在しない
        kNotGaltenexPlotter = 28704           ' ネットワークルールに合っていない
        kDOMInitializeErr = 28705           ' DOMオブジェクトの作成に失敗
        kDOMParamErr = 28706                ' DOMのパラメータがありません
        kXMLFileReadingErr = 28707          ' XMLファイルの読み込みに失敗しました．
        kXMLFileWritingErr = 28708          ' XMLファイルの書き込みに失敗しました．
        kCutConditionFileFormatErr = 28709  ' カット条件ファイルの形式が規定のものと異なります。
        kOverlapedMediaNameErr = 28710      ' 素材名が既存の素材名と重複しています。
        kCutConditionNameNotFound = 28711   ' 追加するカット条件のファイルが見つかりません。
        kNoDataError2 = 28712               ' オニオンファイルにカット条件がありません。
        kFunctionNotSupport = 28713         ' 未対応の機能です。
        kHotFolderNotFound = 28714          ' ホットフォルダが見つかりません。
        kTomboNotInPrintLayer = 28715       ' 印刷条件のトンボ検出枚数より多い検出枚数が検出された
        kMediaUndetectingErr = 28716
        kTLOutputFolderNotFound = 28717     ' タイリング出力先と図面種類のフォルダがありません。
        kUSBPortNotFoundErr = 28718         'USBポート未検出エラー
        kLANPortNotFoundErr = 28719         'LANポート未検出エラー
        kSerialPortNotFoundErr = 28720      'シリアルポート未検出エラー
        kPortNotSelectedErr = 28721         'ポート未選択エラー
        kFavoriteSetSizeErr = 28722         'お気に入りの数が既定数内にない
        kJsonFileReadingErr = 28723         'JSON形式のファイルの読み込みエラー
        kFunctionNotSupportAI = 28724       ' AI未対応機能
        kGuestLoginErr = 28725				' ゲストとしてログイン
        kGetPositionErr = 28726             ' 位置取得エラー
        kCalibrationDataNotFound = 28727    ' キャリブレーションデータがない
        kCameraNotFound = 28728             ' カメラ無し
        kInkEmptyErr = 28729				' インクエンプティ
        kCoatDBFileFormatErr = 28730        ' コートDBのファイル形式エラー
        kCoatDBMismatchErr = 28731          ' コートDBの機種と異なる
        kCoatDBFormatVerErr = 28732         ' コートDBのフォーマットバージョンエラー
        kCoatDBDeleteErr = 28733            ' コートDBの削除に失敗
        kCoatDBAddErr = 28734               ' コートDBの追加に失敗
        kEditModeErr = 28735                ' 編集モード
        kNotGigabitErr = 28736              ' Not Giga bit Lan
        kCannotFoundFreeOrgRMErr = 28737    ' 無料データ原点の空き場所がない
        kTooManyFreeRMErr = 28738           ' 無料データ数が上限まで達している
        kCameraNotReadyID = 28739           ' カメラの準備完了待ちエラー
        kLANFunctionDllReadErr = 28740      ' DLL実行Lan通信のDLL読み込み失敗
        kStatusPortOpenErr = 28741          ' Status用ポート不正
        kStatusGetErr = 28742               ' Statusデータ取得失敗
    End Enum

    ''' <summary>
    ''' Flags for GlobalAlloc. Several names share a value: GMEM_DDESHARE and GMEM_SHARE,
    ''' GMEM_NOT_BANKED and GMEM_LOWER, and GMEM_DISCARDED and GMEM_NOTIFY.
    ''' </summary>
    Public Const GMEM_DDESHARE = &H2000
    Public Const GMEM_DISCARDABLE = &H100
    Public Const GMEM_DISCARDED = &H4000
    Public Const GMEM_FIXED = &H0
    Public Const GMEM_INVALID_HANDLE = &H8000
    Public Const GMEM_LOCKCOUNT = &HFF
    Public Const GMEM_MODIFY = &H80
    Public Const GMEM_MOVEABLE = &H2
    Public Const GMEM_NOCOMPACT = &H10
    Public Const GMEM_NODISCARD = &H20
    Public Const GMEM_NOT_BANKED = &H1000
    Public Const GMEM_LOWER = &H1000
    Public Const GMEM_NOTIFY = &H4000
    Public Const GMEM_SHARE = &H2000
    Public Const GMEM_VALID_FLAGS = &H7F72
    Public Const GMEM_ZEROINIT = &H40
    ''' <summary>
    ''' GPTR equals GMEM_FIXED Or GMEM_ZEROINIT: a fixed, zero-filled block whose handle is also its
    ''' address, so it needs no GlobalLock.
    ''' </summary>
    Public Const GPTR = &H40
    ''' <summary>
    ''' &amp;HFFFFFF is white in the 0x00BBGGRR integer form that ColorTranslator.ToOle also
    ''' produces.
    ''' </summary>
    Public Const BackColor As Integer = &HFFFFFF

    ''' <summary>
    ''' Per-drawing table of native buffer addresses and cutting settings. Etmemory holds one table
    ''' per drawing, indexed by Eizumenid, while EtmemoryBuff and TempBoad each hold a single table.
    ''' </summary>
    Public Structure Memorytable
        Public Som As IntPtr '// データ配列の先頭のアドレス
        Public Sof As IntPtr '// データ配列の末尾+1のアドレス
        Public Soc As IntPtr '// データ配列の量的先頭のアドレス
        Public Noa As IntPtr '//予備の
        Public Bom As IntPtr '//頂点　data配列の先頭
        Public Boe As IntPtr '//頂点　data配列の末尾+1
        Public Boc As IntPtr '//頂点　data配列の量的な末尾+1
        Public Gid As Short   '//無いデーターのグループID
        Public cID As Integer  '//切断条件テーブルのID
        Public Sog As IntPtr
        Public Bog As IntPtr
        Public Sol As IntPtr '//レイヤーリスト先頭
        Public Bol As IntPtr '//レイヤーリスト末尾
        Public LayerCnt As Short   '//データーに含まれるレイヤーの総数
        Public MaterialNo As Short '//素材No.追加NO.
        Public AtsusaNo As Short    '//厚さNo.
        Public CondNo As Short  '//条件を変えた時、最終処理No.を格納する
        Public Dummy1 As Short '//予備
        Public Dummy2 As Integer  '//予備
        Public Dummy3 As Integer  '//予備
        Public Dummy4 As Integer  '//予備
        Public Dummy5 As Integer  '//予備
        Public Dummy6 As Integer  '//予備
        Public SamePointWidth As Single  '//同一点幅ミリ数を入れる
        Public MakeLineDis As Single  '// ２線で使用
        Public MakeLineDeg As Single  '// ２線で使用
        Public MinRPress As Short
        Public MinRSpeed As Single  '//最小Ｒ加速中の速度
        Public MinRToolNo As Short  '// 最小Ｒ切断に使用しているツール番号
        Public MinRCutterId As Short    '//カッター素材ID ７２,７５等
        Public PORCUT As Short
        Public fAllPen As Boolean
        Public AllPenPress As Short
        Public AllPenSpeed As Single
        Public StartPress As Short
        Public EndPosID As Short
        Public Deg1 As Single '// ツール１の角度
        Public Deg2 As Single '// ツール２の角度
        Public Deg3 As Single '// ツール３の角度
        Public Deg4 As Single '// ツール４の角度
        Public Deg5 As Single '// ツール５の角度
        Public Deg6 As Single '// ツール６の角度
        Public Deg7 As Single '// ツール６の副角度
        Public subDeg1 As Single    '// 副角度１の角度
        Public subDeg2 As Single '// 副角度２の角度
        Public subDeg3 As Single '// 副角度３の角度
        Public subDeg4 As Single '// 副角度４の角度
        Public subDeg5 As Single '// 副角度５の角度
        Public subDeg6 As Single '// 副角度６の角度
        Public subDeg7 As Single '// 副角度６の副角度
        Public MinR As Single   '//最小Ｒ角
        Public MinArc As Single '//最小Ｒ角度
        Public EndOffsetX As Single '//輪郭終端の字突き出し量　ｘ
        Public EndOffsetY As Single '//輪郭終端の字突き出し量　ｙ
        Public Work As Boolean
        Public BreakCheck As Boolean
        Public BreakLength As Single
        Public MinimumDiameter As Single
        Public PlusCutTimes As Byte    'G100000.IniのｷｰCT1002 15以降で使用１の時有効 0の時は無効

        Public mUseOut As Short
        Public mAdStEnd As Short
        Public mDrill As Short
        Public mJointSet As Short
        Public mJointNum As Short
        Public mJointL As Single
        Public mJointH As Single
        Public mJointPause As Short
        Public mWorkThickness As Single '//ワーク切断厚み Ver.1.8.8

        Public mFinishCut As Short
        Public mFinishOffset As Single
        Public mHatching As Short
        Public mHatchSpace As Single
        Public mHatchType As Short
        Public mHatchRemain As Short

        'v731-2
        Public vZdownPos As Single
        Public vFoldW As Single '折曲げ幅
        Public vPos As Short
        Public vDir As Short

    End Structure


    Public Const STAT_NOTR1 = 0
    Public Const STAT_NOTR2 = 4
    Public Const STAT_ROCAL1 = 16
    Public Const STAT_ROCAL2 = 17
    Public Const STAT_ROCAL3 = 18
    Public Const STAT_REMOTE1 = 32
    Public Const STAT_REMOTE2 = 33

    Public ReadEleData() As DataElement
    Public vCutWay As Short	'// 切断方向 debug

    Public Etmemory() As Memorytable
    Public EtmemoryBuff As Memorytable
    Public TempBoad As Memorytable
    Public EiCondNo As Short = -1

    Public ElMhandle As IntPtr
    Public Eladress As IntPtr
    ''' <summary>
    ''' Selects the current drawing in Etmemory, layerTableData and the DebugPrint routines. It must
    ''' be within the bounds of each collection before they are indexed with it.
    ''' </summary>
    Public Eizumenid As Short
    Public E_Mindata As M_MinData
    Public E_Groupdata As M_GroupData
    Public EDrawModule As Object
    Public staData As StatusData
    ''' <summary>
    ''' The outer list is per drawing and the inner list is per layer, so
    ''' layerTableData(Eizumenid)(n) is layer entry n of the current drawing.
    ''' </summary>
    Public layerTableData As New List(Of List(Of LayerTable))
    Public UndoLayerTableData As New List(Of LayerTable)
    Public RedoLayerTableData As New List(Of LayerTable)
    Public UndoLayerFlag As Boolean = False
    Public RedoLayerFlag As Boolean = False
    Public EditProgramFlag As Boolean = False
    Public BeforeDXFReadLayerCount As Short = 0
    Public StatusPortOpenErrFlag As Boolean = True
    Public StatusGetErrFlag As Boolean = True
    Public StatusGetEtcErrFlag As Boolean = True
    ''' <summary>
    ''' Upper bounds 1 and 101 make a 2 by 102 array, with indices 0..1 by 0..101.
    ''' </summary>
    Public SaveTempCondition(1, 101) As CUTCONDITION
    Public EobjSetProp As New ClassProperty
    ''' <summary>
    ''' Copies one M_Layer from ads into Destination. On IntPtr.Zero it copies nothing, so
    ''' Destination keeps whatever it held before, and callers must allow for that.
    ''' </summary>
    Public Sub GetLayerWrapper(ByRef Destination As M_Layer, ByVal ads As IntPtr)
        If (ads = IntPtr.Zero) Then
        Else
            GetLayer(Destination, ads, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_Layer)))
        End If
    End Sub
    ''' <summary>
    ''' Same zero-address rule as GetLayerWrapper, applied to an M_GroupData record.
    ''' </summary>
    Public Sub GetGroup2(ByRef Destination As M_GroupData, ByVal ads As IntPtr)
        If (ads = IntPtr.Zero) Then
        Else
            GetGroup(Destination, ads, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_GroupData)))
        End If

    End Sub
    ''' <summary>
    ''' Same zero-address rule, applied to an M_MinData record. DebugPrintG depends on it: if a
    ''' record's address is zero, the previous contents of CheckMin remain.
    ''' </summary>
    Public Sub GetMim2(ByRef Destination As M_MinData, ByVal ads As IntPtr)
        If (ads = IntPtr.Zero) Then
        Else
            GetMim(Destination, ads, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_MinData)))
        End If

    End Sub
    ''' <summary>
    ''' Same zero-address rule, applied to a DataElement. The byte count comes from Marshal.SizeOf,
    ''' so it follows the IntPtr width.
    ''' </summary>
    Public Sub GetEle2(ByRef Destination As DataElement, ByVal ads As IntPtr)
        If (ads = IntPtr.Zero) Then
        Else
            GetEle(Destination, ads, System.Runtime.InteropServices.Marshal.SizeOf(GetType(DataElement)))
        End If


    End Sub
    ''' <summary>
    ''' Writes the structure named Destination, which is the data source, to address ads. The
    ''' structure arrives ByVal, so the caller's variable is never changed, and a zero address
    ''' writes nothing.
    ''' </summary>
    Public Sub SetLayerWrapper(ByVal ads As IntPtr, ByVal Destination As M_Layer)
        If (ads = IntPtr.Zero) Then
        Else
            SetLayer(ads, Destination, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_Layer)))
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as SetLayerWrapper, writing an M_GroupData record to ads.
    ''' </summary>
    Public Sub SetGroupWrapper(ByVal ads As IntPtr, ByVal Destination As M_GroupData)
        If (ads = IntPtr.Zero) Then
        Else
            SetGroup(ads, Destination, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_GroupData)))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, writing an M_MinData record to ads.
    ''' </summary>
    Public Sub SetMimWrapper(ByVal ads As IntPtr, ByVal Destination As M_MinData)
        If (ads = IntPtr.Zero) Then
        Else
            SetMim(ads, Destination, System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_MinData)))
        End If
    End Sub
    ''' <summary>
    ''' Same pattern, writing a DataElement record to ads.
    ''' </summary>
    Public Sub SetElementWrapper(ByVal ads As IntPtr, ByVal Destination As DataElement)
        If (ads = IntPtr.Zero) Then
        Else
            SetEle(ads, Destination, System.Runtime.InteropServices.Marshal.SizeOf(GetType(DataElement)))
        End If

    End Sub


    ''' <summary>
    ''' Dumps the group chain that starts at ReadAdress. For each group it writes the group line,
    ''' then uiCount M_MinData records taken from Lpstart along Lpafter, and after each of those,
    ''' that record's uiCount elements taken from its Lpstart along Lpafter. For example, a group
    ''' with uiCount 2 whose records have uiCount 3 and 1 yields one group line, two Mim_data blocks
    ''' and four element lines.
    ''' </summary>
    Public Sub DebugPrintG(ByVal ReadAdress As IntPtr)
        On Error GoTo ErrorHandler
        Dim CheckGroupData As M_GroupData
        Dim CheckMin As M_MinData
        Dim CheckEle As DataElement
        Dim i As Short
        Dim j As Short
        Dim boin As Single
        Dim right As Single
        Dim top As Single
        Dim bottom As Single
        Dim AddressStr As String
        ' FreeFile returns an unused file number, which is stored in DXF_m.FileNum and shared with
        ' other code that uses that field.
        DXF_m.FileNum = VB.FreeFile
        Dim tmpadress As IntPtr
        ' Initialize gives each Reserve array its declared size before the Get wrappers marshal
        ' native bytes into these structures.
        CheckGroupData.Initialize()
        CheckMin.Initialize()
        CheckEle.Initialize()

        tmpadress = ReadAdress
        MDIForm1.ComD1Save.Filter = "*.txt|*.txt"
        MDIForm1.ComD1Save.FileName = ""
        MDIForm1.ComD1Save.DefaultExt = "txt"
        MDIForm1.ComD1Save.OverwritePrompt = True
        Dim DialogResult = MDIForm1.ComD1Save.ShowDialog()
        ' Any existing file is deleted first, so opening in Append mode starts from an empty file.
        If Dir(MDIForm1.ComD1Save.FileName, vbNormal) <> "" Then
            Kill(MDIForm1.ComD1Save.FileName)
        End If
        FileOpen(DXF_m.FileNum, MDIForm1.ComD1Save.FileName, OpenMode.Append)

        ' Only the group chain ends on a zero address. The two inner walks are bounded by the
        ' uiCount values instead.
        Do While tmpadress <> IntPtr.Zero
            GetGroup2(CheckGroupData, tmpadress) 'ｸﾞﾙｰﾌﾟの内容を取り出す

            WriteLine(DXF_m.FileNum, "group_data")
            boin = CheckGroupData.Bounds.rectLeft
            right = CheckGroupData.Bounds.rectRight
            top = CheckGroupData.Bounds.Top
            bottom = CheckGroupData.Bounds.Bottom
            AddressStr = ""
            ' Bounds are written as left, bottom, right, top to match the label, which is not the
            ' FloatRect field order.
            AddressStr = "[groupID] " & CheckGroupData.uiGroupID.ToString & "[uiCount] " & CheckGroupData.uiCount.ToString & "[linkCopyCount] " & CheckGroupData.LinkCopyCount.ToString & "[linkCopySource] " & CheckGroupData.LinkCopySourceGroupID.ToString & "[adress] " & tmpadress.ToInt64.ToString & "[before] " & CheckGroupData.LpBefore.ToInt64.ToString & "[after] " & CheckGroupData.Lpafter.ToInt64.ToString & "[start] " & CheckGroupData.Lpstart.ToInt64.ToString & "[offset X,Y] " & CheckGroupData.OfsetX.ToString & " " & CheckGroupData.OfsetY.ToString & "[bounding L,B,R,T] " & boin.ToString & " " & bottom.ToString & " " & right.ToString & " " & top.ToString

            WriteLine(DXF_m.FileNum, AddressStr)
            ' tmpadress is reused by the inner walks. CheckGroupData still holds its own Lpafter,
            ' so the step to the next group at the end of the loop is unaffected.
            tmpadress = CheckGroupData.Lpstart 'ここには、先頭のMimデータのアドレスが入っている
            For i = 1 To CheckGroupData.uiCount
                ' If the address is zero, GetMim2 leaves CheckMin unchanged, and the values of the
                ' previous record are written again.
                GetMim2(CheckMin, tmpadress) 'ﾃﾞｰﾀ構造体の内容を取り出す
                WriteLine(DXF_m.FileNum, "Mim_data")
                boin = CheckMin.Bounds.rectLeft
                right = CheckMin.Bounds.rectRight
                top = CheckMin.Bounds.Top
                bottom = CheckMin.Bounds.Bottom
                AddressStr = ""
                AddressStr = "[groupID] " & CheckMin.uiGroupID.ToString & "[uiLayerID] " & CheckMin.uiLayerID.ToString & "[uiCount] " & CheckMin.uiCount.ToString & "[adress] " & tmpadress.ToInt64.ToString & "[before] " & CheckMin.LpBefore.ToInt64.ToString & "[after] " & CheckMin.Lpafter.ToInt64.ToString & "[start] " & CheckMin.Lpstart.ToInt64.ToString & "[LayerPrev] " & CheckMin.lpLayerPrev.ToInt64.ToString & "[LayerNext] " & CheckMin.lpLayerNext.ToInt64.ToString & "[bounding L,B,R,T] " & boin.ToString & " " & bottom.ToString & " " & right.ToString & " " & top.ToString

                WriteLine(DXF_m.FileNum, AddressStr)
                WriteLine(DXF_m.FileNum, "Ele_data")
                tmpadress = CheckMin.Lpstart 'ここには、次のデータのアドレスが入っている
                For j = 1 To CheckMin.uiCount
                    GetEle2(CheckEle, tmpadress)
                    AddressStr = ""
                    ' Element lines carry only identity, link, type and flag fields. Coordinates
                    ' are not written.
                    AddressStr = "[groupID] " & CheckEle.uiGroupID.ToString & "[uiLayerID] " & CheckEle.uiLayerID.ToString & "[adress] " & tmpadress.ToInt64.ToString & "[before] " & CheckEle.LpBefore.ToInt64.ToString & "[after] " & CheckEle.Lpafter.ToInt64.ToString & "[uiType] " & CheckEle.uiType.ToString & "[Uiflag] " & CheckEle.Uiflag.ToString
                    WriteLine(DXF_m.FileNum, AddressStr)
                    tmpadress = CheckEle.Lpafter 'ここには、次のデータのアドレスが入っている
                Next
                tmpadress = CheckMin.Lpafter 'ここには、次のMimデータのアドレスが入っている
            Next
            tmpadress = CheckGroupData.Lpafter 'ここには、次のGroupdataのアドレスが入っている
        Loop
        ' ChDir puts the current directory back to the application folder, since a file dialog can
        ' change it.
        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub
' On any error, control lands here, the directory is restored and the routine returns.
ErrorHandler:
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' Walks the layer chain from ReadAdress through lpNext. For each layer it walks that layer's
    ''' M_MinData records from lpStart through lpLayerNext, writing comma-separated values under
    ''' header lines.
    ''' </summary>
    Public Sub DebugPrintLayer(ByVal ReadAdress As IntPtr)
        On Error GoTo ErrorHandler
        Dim CheckLayer As M_Layer
        Dim CheckMin As M_MinData
        Dim tmpadress As System.IntPtr
        Dim SettmpAddress As System.IntPtr
        Dim LoopCnt As Short
        CheckLayer.Initialize()
        CheckMin.Initialize()


        DXF_m.FileNum = VB.FreeFile
        tmpadress = ReadAdress

        MDIForm1.ComD1Save.Filter = "*.txt|*.txt"
        MDIForm1.ComD1Save.FileName = ""
        MDIForm1.ComD1Save.DefaultExt = "txt"
        MDIForm1.ComD1Save.OverwritePrompt = True
        Dim DialogResult = MDIForm1.ComD1Save.ShowDialog()
        If Dir(MDIForm1.ComD1Save.FileName, vbNormal) <> "" Then
            Kill(MDIForm1.ComD1Save.FileName)
        End If
        FileOpen(DXF_m.FileNum, MDIForm1.ComD1Save.FileName, OpenMode.Append)

        Do While tmpadress <> IntPtr.Zero
            GetLayerWrapper(CheckLayer, tmpadress)
            WriteLine(DXF_m.FileNum, "Layer")
            WriteLine(DXF_m.FileNum, "nowLayerPtr, layerID, dataCount, lpStart, lpPrev, lpNext")
            ' WriteLine with several arguments writes them on one line separated by commas, in the
            ' same column order as the header above.
            WriteLine(DXF_m.FileNum, tmpadress.ToInt64, CheckLayer.layerID, CheckLayer.dataCount, CheckLayer.lpStart.ToInt64, CheckLayer.lpPrev.ToInt64, CheckLayer.lpNext.ToInt64)
            SettmpAddress = CheckLayer.lpStart
            LoopCnt = 0
            WriteLine(DXF_m.FileNum, "nowMinPtr, uiGroupID, uiCount, Lpstart, LpBefore, Lpafter, lpLayerPrev, lpLayerNext, uiLayerID")
            ' This walk uses the layer chain links (lpLayerNext), not the group links that
            ' DebugPrintG follows.
            Do While SettmpAddress <> IntPtr.Zero
                GetMim2(CheckMin, SettmpAddress)
                WriteLine(DXF_m.FileNum, "Layer_Min")
                WriteLine(DXF_m.FileNum, SettmpAddress.ToInt64, CheckMin.uiGroupID, CheckMin.uiCount, CheckMin.Lpstart.ToInt64, CheckMin.LpBefore.ToInt64, CheckMin.Lpafter.ToInt64, CheckMin.lpLayerPrev.ToInt64, CheckMin.lpLayerNext.ToInt64, CheckMin.uiLayerID)
                SettmpAddress = CheckMin.lpLayerNext
                LoopCnt = LoopCnt + 1
                ' LoopCnt reaches 101 just after the 101st record is written, so each layer dumps
                ' at most 101 records. The outer layer walk has no such limit.
                If LoopCnt > 100 Then
                    Exit Do
                End If
            Loop
            tmpadress = CheckLayer.lpNext
        Loop
        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub
ErrorHandler:
        ChDir(My.Application.Info.DirectoryPath)
    End Sub
    ''' <summary>
    ''' Writes the current drawing's layer table as tab-separated rows. The header names ID,
    ''' working, shown, output, color, layer name and output condition ID, in the same order as each
    ''' row.
    ''' </summary>
    Public Sub DebugPrintLayerTable()
        On Error GoTo ErrorHandler
        Dim cnt As Short
        Dim CheckLayerTable As LayerTable
        Dim WriteStr As String
        DXF_m.FileNum = VB.FreeFile


        MDIForm1.ComD1Save.Filter = "*.txt|*.txt"
        MDIForm1.ComD1Save.FileName = ""
        MDIForm1.ComD1Save.DefaultExt = "txt"
        MDIForm1.ComD1Save.OverwritePrompt = True
        Dim DialogResult = MDIForm1.ComD1Save.ShowDialog()
        If Dir(MDIForm1.ComD1Save.FileName, vbNormal) <> "" Then
            Kill(MDIForm1.ComD1Save.FileName)
        End If
        FileOpen(DXF_m.FileNum, MDIForm1.ComD1Save.FileName, OpenMode.Append)
        WriteStr = ""
        WriteStr = "ID" & vbTab & "作業中" & vbTab & "表示" & vbTab & "出力" & vbTab & "色" & vbTab & "レイヤー名" & vbTab & "出力条件ID"
        WriteLine(DXF_m.FileNum, WriteStr)
        ' cnt runs from 0 to Count - 1, so an empty table produces only the header line. An
        ' out-of-range Eizumenid raises an error, which the handler below catches.
        For cnt = 0 To layerTableData(Eizumenid).Count - 1
            WriteStr = ""
            CheckLayerTable = layerTableData(Eizumenid)(cnt)
            WriteStr = CheckLayerTable.layerID.ToString & vbTab & CheckLayerTable.working.ToString & vbTab & CheckLayerTable.show.ToString & vbTab & CheckLayerTable.output.ToString & vbTab & CheckLayerTable.layerColor.ToString & vbTab & CheckLayerTable.layerName & vbTab & CheckLayerTable.conditionID.ToString
            WriteLine(DXF_m.FileNum, WriteStr)
        Next

        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub
' Besides restoring the directory, this handler closes the file number, so a failure partway
' through still releases it.
ErrorHandler:
        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
    End Sub

    ''' <summary>
    ''' Writes the current drawing's Etmemory address fields and counters, then the marshaled size
    ''' of each record type. Comparing those sizes with the native record sizes shows whether the
    ''' managed layouts match.
    ''' </summary>
    Public Sub DebugPrintEtmemoryData()
        On Error GoTo ErrorHandler
        Dim AddressStr As String
        DXF_m.FileNum = VB.FreeFile

        MDIForm1.ComD1Save.Filter = "*.txt|*.txt"
        MDIForm1.ComD1Save.FileName = ""
        MDIForm1.ComD1Save.DefaultExt = "txt"
        MDIForm1.ComD1Save.OverwritePrompt = True
        Dim DialogResult = MDIForm1.ComD1Save.ShowDialog()
        If Dir(MDIForm1.ComD1Save.FileName, vbNormal) <> "" Then
            Kill(MDIForm1.ComD1Save.FileName)
        End If
        FileOpen(DXF_m.FileNum, MDIForm1.ComD1Save.FileName, OpenMode.Append)
        AddressStr = "図面ID: " & CStr(Eizumenid)
        WriteLine(DXF_m.FileNum, AddressStr)

        ' IntPtr.ToString writes each address as a decimal number, the same form the other dumps
        ' use through ToInt64.
        AddressStr = "Som:  " & Etmemory(Eizumenid).Som.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Sof: " & Etmemory(Eizumenid).Sof.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Soc: " & Etmemory(Eizumenid).Soc.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Noa: " & Etmemory(Eizumenid).Noa.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Bom: " & Etmemory(Eizumenid).Bom.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Boe: " & Etmemory(Eizumenid).Boe.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Boc: " & Etmemory(Eizumenid).Boc.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Gid: " & Etmemory(Eizumenid).Gid.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "cID: " & Etmemory(Eizumenid).cID.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Sog: " & Etmemory(Eizumenid).Sog.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Bog: " & Etmemory(Eizumenid).Bog.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Sol: " & Etmemory(Eizumenid).Sol.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "Bol: " & Etmemory(Eizumenid).Bol.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "LayerCnt: " & Etmemory(Eizumenid).LayerCnt.ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "データのサイズ一覧 "
        WriteLine(DXF_m.FileNum, AddressStr)
        ' Marshal.SizeOf gives the unmanaged size including padding. For types with IntPtr fields,
        ' the size depends on process bitness.
        AddressStr = "Etmemory : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(Memorytable)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "DataElement : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(DataElement)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "M_MinData : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_MinData)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "M_GroupData : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_GroupData)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "M_Layer : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_Layer)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "LayerTable : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(LayerTable)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        AddressStr = "TextDataType : " & System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_main.TextDataType)).ToString()
        WriteLine(DXF_m.FileNum, AddressStr)
        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub
ErrorHandler:
        FileClose(DXF_m.FileNum)
        ChDir(My.Application.Info.DirectoryPath)
    End Sub

    Public Sub Ele_show()
        With DXF_m.Databuff1
        End With
    End Sub

    Public Sub Min_show()
        With E_Mindata
        End With
    End Sub
    Public Sub Group_show()
        With E_Groupdata
        End With
    End Sub
    ''' <summary>
    ''' Overwrites entries 0 to 5 of M_main.CamLayerColor with fixed values. Entries 0, 2 and 3 get
    ''' black, blue and red converted by ToOle to integer colors, and entries 1, 4 and 5 get the
    ''' literal 10.
    ''' </summary>
    Public Sub SetLayerColor()
        'テスト
        M_main.CamLayerColor(0) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
        M_main.CamLayerColor(1) = 10
        M_main.CamLayerColor(2) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Blue)
        M_main.CamLayerColor(3) = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Red)


        M_main.CamLayerColor(4) = 10
        M_main.CamLayerColor(5) = 10
    End Sub

    Public Sub Zumen_show(ByRef i As Integer)
        With M_main.jele3(i)
        End With
    End Sub
    Public Sub Memory_show()
        With Etmemory(Eizumenid)
        End With
    End Sub
    Public Sub MemBuff_show()
        With EtmemoryBuff
        End With
    End Sub

End Module
