' Declares the value types this module shares: cut-condition records that pair feature flags with
' their parameters, and fixed-layout structures meant for marshaling to native code. The
' structures hold data only and contain no methods. The Sequential structures need their field
' order and field sizes kept as written, because native code reads them byte by byte. Option
' Strict Off here permits late binding and implicit narrowing conversions in this file.
Option Strict Off

Imports System.Runtime.InteropServices

Partial Module PlotModule
    ''' <summary>
    ''' Seven independent Boolean switches, each enabling one detailed cut feature named in its
    ''' field comment; a new value starts with all of them False.
    ''' </summary>
    Public Structure STR_CUTCONDITION_DetealSettingActive
        Dim CutAngleForCircle_Active As Boolean    '自動コーナーコントロール
        Dim ArcCutSpeed_Active As Boolean          '自動円弧カット速度コントロール
        Dim StartPenPressCorrect_Active As Boolean '始点での加圧補正
        Dim Mindiameter_Active As Boolean          '微小円半径０．５ｍｍ以下の角度コントロール
        Dim CircleThetaCorrect_Active As Boolean   '円用θ角度の補正
        Dim CircleCutCount_Active As Boolean       '高速エアー吸引時の円のカット回数
        Dim Flute_Active As Boolean                'フルートカット
    End Structure

    ''' <summary>
    ''' One row of cut conditions: the Short fields identify the unit, cut and pen, and the Single
    ''' fields carry the process values, in the units noted beside each field.
    ''' </summary>
    Public Structure CUTCONDITION_grdJoken
        Dim UnitNo As Short      'ユニットNo.ユニットの番号
        Dim CutNo As Short       'カットNo.
        Dim PenNo As Short       'ペンNo.ペンの番号
        Dim Press As Single      '加圧VC('KD圧力(MPa)
        Dim CutDown As Single    'カットダウン
        Dim Speed As Single      'スピード VC('KD速度(mm/s)
        Dim Number As Short      '設定点数
        Dim CutDir As Short      '回転方向 VC('KD切断方向(1=CW.2=CCW)
        Dim Rpm As Single        '回転数  VC('KD回転数(rpm * 1000)
        Dim ZSpeed As Short      '刃降下開始速度
        Dim VUncut As Single     'VUncut値
        Dim VOffset As Single    'VOffset値
    End Structure

    ''' <summary>
    ''' Most features here are a Boolean flag followed by the values it governs, for example
    ''' ArcCutSpeedFlag then ArcCutSpeed, and MinDiameterFlag then the Min fields.
    ''' </summary>
    Public Structure CUTCONDITION_grdCondSet
        Dim WorkThickness As Single         '材料厚
        Dim CircleOverCut As Short          '円用オーバーカット量 s
        Dim StartPressFlag As Boolean       '開始ペン加圧補正　ﾂｷ
        Dim StartPress As Single            '開始ペン加圧補正量 s
        Dim ArcCutSpeedFlag As Boolean      '自動円弧カット
        Dim ArcCutSpeed As Short            '自動円弧カット　制限速度
        Dim MinDiameterFlag As Boolean      '微小円、自動コーナーコントロール
        Dim MinMumr As Single               '最小ペン半径 s
        Dim MinArc As Single                '最小角度　s
        Dim MinUnit As Short
        Dim MinTool As Short
        Dim MinCutterID As Short
        Dim MinPress As Short
        Dim MinZPos As Single
        Dim MinSpeed As Short
        Dim MinZSpeed As Single
        ''' <summary>
        ''' The angle values form a grid of three units by seven slots, Unit1Deg1 through Unit3Deg7,
        ''' 21 Single fields in all; they are separate fields, not an array, so code must name each
        ''' one.
        ''' </summary>
        Dim DegSetFlag As Boolean           '角度別　開始下降速度補正
        Dim Unit1Deg1 As Single             '角度１　s
        Dim Unit1Deg2 As Single             '角度２　s
        Dim Unit1Deg3 As Single             '角度３　s
        Dim Unit1Deg4 As Single             '角度４　s
        Dim Unit1Deg5 As Single             '角度５　s
        Dim Unit1Deg6 As Single             '角度６　s
        Dim Unit1Deg7 As Single
        Dim Unit2Deg1 As Single             '角度１　s
        Dim Unit2Deg2 As Single             '角度２　s
        Dim Unit2Deg3 As Single             '角度３　s
        Dim Unit2Deg4 As Single             '角度４　s
        Dim Unit2Deg5 As Single             '角度５　s
        Dim Unit2Deg6 As Single             '角度６　s
        Dim Unit2Deg7 As Single
        Dim Unit3Deg1 As Single             '角度１　s
        Dim Unit3Deg2 As Single             '角度２　s
        Dim Unit3Deg3 As Single             '角度３　s
        Dim Unit3Deg4 As Single             '角度４　s
        Dim Unit3Deg5 As Single             '角度５　s
        Dim Unit3Deg6 As Single             '角度６　s
        Dim Unit3Deg7 As Single             '角度７　s
        Dim CircleCutCountFlag As Boolean   '高速エアー吸引時の円のカット回数　フラグ
        Dim CircleCutCountDiameter As Single    '心の円の最大径
        Dim CircleCutCountPlusCutTimes As Short '心の円の最大径でのオーバーカット回数
        Dim mUseOutFlag As Boolean          '搬送時ナイフ刃のオーバーカット　有り無し
        Dim mAdStEndFlag As Boolean         ' 始点終点の加減速 %%%%%%%%%%%%%
        Dim mDrillFlag As Boolean           ' 初めにドリルする %%%%%%%%%%%%%
        Dim mJointSetFlag As Boolean
        Dim mJointNum As Short
        Dim mJointL As Single
        Dim mJointH As Single
        Dim mJointPause As Boolean          ' ジョイント一時停止時 %%%%%
        Dim vPos As Short                   ' VC('KD刃位置(0=上.1=下.2
        Dim mFinishCutFlag As Boolean       ''取り代カットのフラグ
        Dim mFinishOffset As Single         ''取り代のオフセット
        Dim mHatchingSetFlag As Boolean     ''ハッチング
        Dim mHatchSpace As Single           ''ハッチングのオフセット値
        Dim mHatchType As Short             ''ハッチングの送り側
        Dim mHatchRemain As Short           ''0:内側、1:外側
        Dim vFoldW As Single                ' VC('KD折曲幅(mm)
        Dim vDirFlag As Boolean             ' VC('KD切断方向フラグ(True
        Dim vZUncutSingle As Single         ' VC('KDシングル山折UNCUT量(mm)
        Dim vZUncutDouble As Single         ' VC('KDダブル山折UNCUT量(mm)
        Dim vFoldWSingle As Single          ' VC('KDダブルの中央のシング
        Dim vTheta As Single                ' VC('KD角度(度 *
        Dim vCutFoldSingleWay As Single     ' VC('KD山折カットめくり量(
        Dim vCutFoldDoubleWay As Single     ' VC('KD山折カットめくり量(
        ''' <summary>
        ''' The five Flute fields group one feature: FluteFlag plus its press, Z position, angle and
        ''' speed.
        ''' </summary>
        Dim FluteFlag As Boolean            ' vt.core.model.ParameterObjectF0.FluteFlag
        Dim FlutePress As Single            ' vt.core.model.ParameterObjectF0.FlutePress
        Dim FluteZPos As Single             ' vt.core.model.ParameterObjectF0.FluteZPos
        Dim FluteDeg As Short               ' vt.core.model.ParameterObjectF0.FluteDeg
        Dim FluteSpeed As Short             ' vt.core.model.ParameterObjectF0.FluteSpeed
    End Structure

    '**** 受信した作業中のポイントの情報
    <StructLayout(LayoutKind.Sequential)> Public Structure MgPOINTINFO
        ''' <summary>
        ''' Count of points received for the current work, per the field comment.
        ''' </summary>
        Dim number As Integer '受信した作業中のポイントの数
        ''' <summary>
        ''' ByValArray with SizeConst 3999 marshals the array inline as exactly 3999 Doubles; on a
        ''' new structure the field is Nothing, so it must be allocated, for example New
        ''' Double(3998) {}, before marshaling.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3999)> Dim point() As Double '座標, NC, プロセスコントロール, 複合情報を含んだカットデータの配列
    End Structure

    ''' <summary>
    ''' Start and end coordinates of one element as four Singles, 16 bytes in sequence.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure ElementZahyo
        Dim sx As Single
        Dim sy As Single
        Dim Ex As Single
        Dim Ey As Single
    End Structure

    ''' <summary>
    ''' Five 32-bit fields in the order of the Win32 OVERLAPPED structure, 20 bytes; with hEvent
    ''' held as Integer, the layout matches the 32-bit form of that structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure OVERLAPPED
        Dim Internal As Integer
        Dim InternalHigh As Integer
        Dim Offset As Integer
        Dim OffsetHigh As Integer
        Dim hEvent As Integer
    End Structure

    ''' <summary>
    ''' Follows the Win32 DCB layout; DCBlength is expected to hold the structure's marshaled size
    ''' before the value is passed to the serial-port functions.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure DCB
        Dim DCBlength As Integer
        Dim BaudRate As Integer
        ''' <summary>
        ''' fFlow1, fFlow2 and fDummy2 together fill the 32 bits that Win32 packs as flow-control
        ''' bit flags, so single flags are set by masking bits within these bytes.
        ''' </summary>
        Dim fFlow1 As Byte
        Dim fFlow2 As Byte
        Dim fDummy2 As Short
        Dim wReserved As Short
        Dim XonLim As Short
        Dim XoffLim As Short
        Dim ByteSize As Byte
        Dim Parity As Byte
        Dim StopBits As Byte
        Dim XonChar As Byte
        Dim XoffChar As Byte
        Dim ErrorChar As Byte
        Dim EofChar As Byte
        Dim EvtChar As Byte
        ''' <summary>
        ''' Trailing Short that completes the layout; removing it changes the marshaled size.
        ''' </summary>
        Dim wReserved1 As Short
    End Structure

End Module
