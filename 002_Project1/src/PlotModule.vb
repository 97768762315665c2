' Shared state and helpers for driving a cutting plotter. It defines the CSV file names and their
' column header rows, kernel32 declarations for port I/O and INI access, and many public globals
' that other code reads and writes while plotting. The routines keep the CondSet condition grid in
' number order and report its highest condition number. They copy the communication settings held
' in M_main.INIFileData onto the Setup form, open the configured serial, LAN or USB port, and read
' XON/XOFF flow-control bytes from it. PortConfig places the serial handle in ElUsePortHandle, and
' the XON/XOFF readers read through that handle, so PortConfig must succeed before they are used;
' ComClose and CloseLPT reset it to IntPtr.Zero.
Option Strict Off
Option Explicit On

Partial Module PlotModule
    Dim FavFileNum As Short

    ''' <summary>
    ''' Each ...File constant names a CSV file and is paired with a ...Title constant holding that
    ''' file's comma-separated column header.
    ''' </summary>
    Public Const MtlFile As String = "Materials.csv"
    Public Const MtlTitle As String = "MATID,MATNAME"
    Public Const TicFile As String = "Thickness.csv"
    Public Const TicTitle As String = "THICKNESSID,THICKNESS"
    Public Const PenFile As String = "MyPens.csv"
    Public Const PenTitle As String = "PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH"
    Public Const JokenFile As String = "Conditions.csv"
    Public Const JokenTitle As String = "CONDNO,UNIT,TOOLNO,CUTTERNO,CUTPRESS,CUTDOWN,CUTSPEED,CUTCOUNT,CUTDIR,RPM,ZSPEED,VUNCUT,VOFFSET"
    Public Const CondSetFile As String = "MyCondSet.csv"
    ''' <summary>
    ''' The two Tmp file names are declared without title constants of their own.
    ''' </summary>
    Public Const JokenFileTmp As String = "ConditionsTmp.csv"
    Public Const CondSetFileTmp As String = "MyCondSetTmp.csv"
    ''' <summary>
    ''' Among these columns, Unit1DEG1 through Unit3DEG7 form three units of seven angle fields
    ''' each, 21 columns in all.
    ''' </summary>
    Public Const CondSetTitle As String = "CONDNO,mWorkTHICKNESS,CircleOverCut,SITAFLAG,STARTPRESS,MinDiameter,MINMUMR,MINARC,MINUnit,MINTOOL,MINRCUTTERID,MINPRESS,MINRZPOS,MINRSPEED,MINRZSPEED,DEGSet,Unit1DEG1,Unit1DEG2,Unit1DEG3,Unit1DEG4,Unit1DEG5,Unit1DEG6,Unit1DEG7,Unit2DEG1,Unit2DEG2,Unit2DEG3,Unit2DEG4,Unit2DEG5,Unit2DEG6,Unit2DEG7,Unit3DEG1,Unit3DEG2,Unit3DEG3,Unit3DEG4,Unit3DEG5,Unit3DEG6,Unit3DEG7,CircleCutCount,CircleCutCountDiameter,CircleCutCountPlusCutTimes,mUseOut,mAdStEnd,mJointSet,mJointNum,mJointL,mJointH,mJointPause,mFinishCut,mFinishOffset,vPos,vFoldW,vDir,vZUncutSingle,vZUncutDouble,vFoldWSingle,vTheta,vCutFoldSingleWay,vCutFoldDoubleWay,ArcCutSpeedflag,ArcCutSpeed,FluteFlag,FlutePressure,FluteZpos,FluteDeg,mDrill,mHatching,mHatchSpace,mHatchType,mHatchRemain,FluteSpeed"
    Public Const CutConditionNameFileName As String = "OutputConditionNameData.csv"
    Public Const CutConditionNameFileTitle As String = "CONDNO,CONDNAME"
    Public Const FavSetFile As String = "FavSettings.csv"
    ''' <summary>
    ''' The first eight columns hold a cutting condition ID for each DXF colour slot (black, red,
    ''' yellow, green, cyan, blue, magenta, other). The next eight hold the matching output columns,
    ''' in the same slot order. Five layer columns follow, for 21 in all.
    ''' </summary>
    Public Const FavSetTitle As String = "DXFblack_CutCondID,DXFred_CutCondID,DXFyellow_CutCondID,DXFgreen_CutCondID,DXFcyan_CutCondID,DXFblue_CutCondID,DXFmagenta_CutCondID,DXFother_CutCondID,DXFblack_Output,DXFred_Output,DXFyellow_Output,DXFgreen_Output,DXFcyan_Output,DXFblue_Output,DXFmagenta_Output,DXFother_Output,DXFother_Color,TextLayer_color,TextLayer_divide,DimentionLayer_color,DimentionLayer_divide"

    'データベース読み込み実行ファイル名
    Public Const DataBaseExeName As String = "DataBase"
    '普通の切削プレビュー用コマンドファイル名
    Public Const CutPreviewOriginalCommandFileName As String = "CutPreviewOriginalCommandFile.CFG"
    '自動処理切削プレビュー用コマンドファイル名
    Public Const CutPreviewPlotCommandFileName As String = "CutPreviewPlotCommandFile.CFG"

    Public Const kCFSMERGIN As Double = 1.0

    '----- プリンタの拡張区分 -----
    Public Const PENTYPE_SINGLE_EDGED As Short = 0S '片刃カッター
    Public Const PENTYPE_DOUBLE_EDGED As Short = 1S '両刃カッター
    '------------------------------

    '--- ツールバーのOutPut用　2013.09.10 ---
    Public Const Root_OutPlot As Short = 0
    Public Const Root_OutPlotLayer As Short = 1
    '--------------------------------------------

    '-----SendCommdで詳細を見る場合、Debugコードが走っている
    Const getStatusDebug As Boolean = False
    '-----

    Public DetealSettingActive As STR_CUTCONDITION_DetealSettingActive
    Public fOldDontRewrite As Boolean


    '切削条件の取得に必要な定数
    Public Const MaxCondParam As Short = 101S

    '----------------------------------------------------------
    '切削条件入力（切削条件入力） 1997/4/28
    '----------------------------------------------------------

    Public DefaultCondition(MaxCondParam) As CUTCONDITION_grdJoken
    '現在の切削条件設定を読み込む用
    Public NowCondition(MaxCondParam) As CUTCONDITION_grdJoken
    ''' <summary>
    ''' Each of these three arrays is declared with upper bound MaxCondParam, so each holds 102
    ''' elements, indices 0 through 101.
    ''' </summary>
    Public TempCondition(MaxCondParam) As CUTCONDITION_grdJoken

    Public NowCutCondition_grdCondSet As CUTCONDITION_grdCondSet

#Region " 定数定義 "

    'プロジェクト	ファイル作成のための定数定義 
    Public Const GENERIC_READ As Integer = &H80000000
    ''' <summary>
    ''' These are the Win32 access-right bits for CreateFile's dwDesiredAccess. Or-ing them
    ''' (&amp;H80000000 Or &amp;H40000000 = &amp;HC0000000) requests both read and write access.
    ''' </summary>
    Public Const GENERIC_WRITE As Integer = &H40000000
    ''' <summary>
    ''' Value 4 is the Win32 creation disposition that opens an existing file or creates it when
    ''' absent.
    ''' </summary>
    Public Const OPEN_ALWAYS As Short = 4S
    ''' <summary>
    ''' CreateFile returns this value, -1, when it fails to open.
    ''' </summary>
    Public Const INVALID_HANDLE_VALUE As Integer = (-1)

#End Region

#Region " 構造体定義 "


#End Region

#Region " 関数定義 "

    'プロジェクト	関数の定義 


    Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" _
                                  (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String, _
                                   ByVal dwDesiredAccess As Integer, _
                                   ByVal dwShareMode As Integer, _
                                   ByVal lpSecurityAttributes As Integer, _
                                   ByVal dwCreationDisposition As Integer, _
                                   ByVal dwFlagsAndAttributes As Integer, _
                                   ByVal hTemplateFile As Integer) As IntPtr

    ''' <summary>
    ''' Applies a DCB (baud rate, byte size, parity, stop bits, flow control) to an open comm
    ''' handle; a nonzero return means success.
    ''' </summary>
    Public Declare Function SetCommState Lib "kernel32" _
                                  (ByVal hCommDev As IntPtr, _
                                   ByRef lpDCB As DCB) As Integer

    ''' <summary>
    ''' Fills lpDCB with the handle's current line settings; a nonzero return means success.
    ''' </summary>
    Public Declare Function GetCommState Lib "kernel32" _
                                  (ByVal nCid As IntPtr, _
                                   ByRef lpDCB As DCB) As Integer

    ''' <summary>
    ''' The buffer is declared as one ByRef Byte, so callers pass the first element of an array,
    ''' dataBuf(0). A nonzero return means the call succeeded, and lpNumberOfBytesRead receives the
    ''' count read.
    ''' </summary>
    Public Declare Function ReadFile Lib "kernel32" _
                                  (ByVal hFile As IntPtr, _
                                   ByRef lpBuffer As Byte, _
                                   ByVal nNumberOfBytesToRead As Integer, _
                                   ByRef lpNumberOfBytesRead As Integer, _
                                   ByRef lpOverlapped As OVERLAPPED) As Integer

    ''' <summary>
    ''' Declare statements marshal String arguments as ANSI by default, so nNumberOfBytesToWrite
    ''' must count bytes in that encoding, not characters.
    ''' </summary>
    Public Declare Function WriteFile Lib "kernel32" _
                                  (ByVal hFile As IntPtr, _
                                   ByVal lpBuffer As String, _
                                   ByVal nNumberOfBytesToWrite As Integer, _
                                   ByRef lpNumberOfBytesWritten As Integer, _
                                   ByRef lpOverlapped As OVERLAPPED) As Integer

    ''' <summary>
    ''' Returns nonzero on success; ComClose and CloseLPT turn that into their Boolean result.
    ''' </summary>
    Public Declare Function CloseHandle Lib "kernel32" _
                                  (ByVal hObject As IntPtr) As Integer

    ''' <summary>
    ''' These timeouts govern how long each ReadFile on the port waits, which decides whether the
    ''' XON wait loop below blocks or polls.
    ''' </summary>
    Public Declare Function SetCommTimeouts Lib "kernel32" _
                                  (ByVal hFile As IntPtr, _
                                   ByRef lpCommTimeouts As COMMTIMEOUTS) As Integer

    ''' <summary>
    ''' lpReturnedString is a caller-supplied buffer: the string passed must already be at least
    ''' nSize characters long. The return value is the number of characters copied into it.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" _
                                  Alias "GetPrivateProfileStringA" _
                                  (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDefault As String, _
                                   ByVal lpReturnedString As String, _
                                   ByVal nSize As Integer, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Writes lpString under the given section and key of the INI file named by lpFileName; a zero
    ''' return means failure.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" _
                                  Alias "WritePrivateProfileStringA" _
                                  (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, _
                                   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    Public Declare Sub Sleep Lib "kernel32" _
                                  (ByVal dwMilliseconds As Integer)

    ''' <summary>
    ''' Uses the same caller-sized buffer idiom as GetPrivateProfileString; the return value is the
    ''' length of the path written.
    ''' </summary>
    Public Declare Function GetWindowsDirectory Lib "kernel32" _
                                   Alias "GetWindowsDirectoryA" _
                                  (ByVal lpBuffer As String, _
                                   ByVal nSize As Integer) As Integer

    Public Declare Function GetLastError Lib "kernel32" () As Integer

    ''' <summary>
    ''' Aliased to kernel32's FlushFileBuffers, which pushes data still buffered for the handle out
    ''' to the device.
    ''' </summary>
    Public Declare Function FlushFileBuffer Lib "kernel32" Alias "FlushFileBuffers" (ByVal hFile As Integer) As Integer

#End Region

    Public bOutputAreaPenUp As Boolean '40230628
    '新規作成/開く
    Public bOpenWindow As Boolean
    Public bPlotOutWindow As Boolean
    Public bZDown As Boolean

    Public EelTotalByte As Integer

    Public EiCopyMtlID As Short '複写元のＩＤ＝グローバルになった
    Public EiCopyTickID As Short '複写元のＩＤ＝グローバルになった

    Public TraceOutputMode As Boolean = False
    Public VCutMinLine As Boolean = False
    Public VCutConditionOutput As Boolean = False
    Public EsCopyTickName As String '複写元の厚みのJocont

    Public bOutputArea As Boolean
    Public bTomboSensor As Boolean '段差検索
    Public EsCopyMtlName As String '複写元のJocont

    Public MakeCutPreviewOriginalCommand As Boolean = False
    Public MakeCutPreviewCommand As Boolean = False

    '=======================================================================================

    Public Const MaxCOMPortNum As Short = 50S '使用可能なＣＯＭポートの数
    ''' <summary>
    ''' GetPortStatus lists a true flag at index cnt as port COM(cnt+1), so boComPort(0) stands for
    ''' COM1. The bound of 50 gives 51 slots.
    ''' </summary>
    Public boComPort(MaxCOMPortNum) As Boolean 'ＣＯＭポート設定の内容
    Public Const MaxLANPortCount As Short = 50S
    ''' <summary>
    ''' Entries here and in boUsbPort are port names; GetPortStatus treats an empty string as an
    ''' unused slot.
    ''' </summary>
    Public boLanPort(MaxLANPortCount) As String

    Public Const MaxUSBPortCount As Short = 50S
    Public boUsbPort(MaxUSBPortCount) As String

    ''' <summary>
    ''' The bound of 2 gives three flags, indices 0 to 2.
    ''' </summary>
    Public boLptPort(2) As Boolean

    '==============================================================================================

    'UPGRADE_WARNING: 配列 EiTool の下限が 1 から 0 に変更されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE1-CD82-475D-BEBE-F3B8C42840B9"' をクリックしてください。
    Public EiTool(6S) As Short


#Region " 変数宣言 "
    Public EtTempElement As DataElement


    '２軸のときの座標位置の保存用
    '---------------------------------------------------------
    '   その他変数
    '---------------------------------------------------------
    Public AutoBlowerOff As Boolean
    Public ErTempX1 As Single
    Public ErTempX2 As Single
    Public ErTempX3 As Single
    Public ErTempY1 As Single
    Public ErTempY2 As Single
    Public ErTempY3 As Single
    Public rTempX As Single '2017.02.17
    Public rTempY As Single '2017.02.17

    Public lMimCounter As Integer
    Public lTotalMim As Integer
    Public lCutTotalCounter As Integer

    Public SpEleCounter As Short
    Public lTestMimAdr As IntPtr
    Public lNowMimAdr As IntPtr
    Public EiCGFlag As Short

    '2004.06.25　モーターストップと、MCスタートと名付けられているタイミングの間であり、
    'かつ巻き戻し処理直後でないときにはＺ降ろしを行う（巻き戻し処理直後にない判定）
    Public PZdownValue As Single

#End Region


    'f-Ext4 追加定義 --> 汎用機能追加
    Public EfErrorRet As Boolean '時間がかかる処理のエラーリターン 
    Public EfTestCancel As Boolean
    Public EfTestCutFlag As Boolean
    Public EiFileNo As Short


#Region " 変数定義 "

    'プロジェクト	 変数定義 

    'TOP通信ID
    Public ElUsePortHandle As IntPtr
    Public EsMyDocFolder As String

    '厚みＩＤとＮＯと名称の一致をとる
    Public EsComBuf As String


    '２軸用の座標保管　2005.03.09

    Public LastPosition As Short

    'データ読込用のテンポラリにグループ領域を作る　2005.03.23
    Public EtDataMemAdr As Memorytable
    Public EtDrawDataMem As Memorytable

    Public EtDrawDataGroup As M_GroupData
    '2005.09.26
    Public EtDrawDataHeader As M_MinData
    Public EtDrawDataElement As DataElement
    Public EtDrawDataElementDivi As DataElement
    Public EtDrawDataNextElement As DataElement

    Public pCombCheckFlag As Boolean
    Public pCombCommandFlag As Boolean

    Public tmpX As Double
    Public tmpY As Double


    Public AutoDivisionFlag As Boolean
    '2012.05.31
    Public EtDrawDataDiviCheckFlag As Boolean

    Public TomboFirestRecognitionTimes As Single '段差検出・１回目の認識項目
    Public TomboSecondRecgnitionTimes As Single '段差検出・２回目の認識項目

    Public pBackCutModeFlag As Boolean 'データの巻き戻し中か

    Public BackCutDirection As Single '片方方向に加工される物だったら・・・なんだ？


#End Region

    'f-Ext4 グループ関数用ポインタ
    Public ElGroupAdr As IntPtr
    Public ElMimAdr As IntPtr '一時的に持つ
    Public ElDataAdr As IntPtr '一時的に持つ

    Public EfMimComplete As Boolean '描画データが完成したかどうかを見る


    Public ErCutterOffset As Single '刃物ズレ補正ON/OFF
    Public ErXoffset As Single '原点からＸまでの距離
    Public ErYoffset As Single '原点からＹまでの距離

    'f-Ext4 変数定義
    Public ErMultiple As Single '厚みの位置合わせの中で使用
    Public EtMaxDataArea As FloatRect '原点補正後の最大値


    'c-Ext4 追加
    Public EfMimR As Boolean


    Public EfFile As Boolean '0-Xmax

    'f-Ext4 変数定義
    Public EfTest As Boolean
    Public EfComp As Boolean


    Public ElCutPress As Integer
    Public ElCutspeed As Integer

    Public ElCounter As Integer


    Public EfTestComp As Boolean
    Public EfCancel As Boolean
    Public EfAllPen As Boolean
    Public ElAllPenPress As Integer
    Public ElAllPenSpeed As Integer
    Public EfNowPen As Boolean
    Public EfNowRoller As Boolean

    'add end CLPREVIEW用の追加部分
    Public IsRetryRoller As Boolean

    'TOPテスト用
    Public EbSplineValue As Byte
    Public EfAccessDB As Boolean
    'Stratガイド追加
    Public EfStartPress As Boolean
    Public ErUserWidth As Single
    Public ErUserHeight As Single

    Public EtSplineStartElement As DataElement
    Public EtSplineEndElement As DataElement

    Public EtTemp2Element As DataElement
    Public EfFindTestMim As Boolean
    Public EfTestBeforeAdr As Boolean
    Public EfPlotterInitComp As Boolean '処理ＲＥＳＥＴの有無を判断


    Public EfVCutModel As Boolean

    '使う
    Public ElPltFile As Integer


    Public EfNoCutMinR As Boolean
    Public EfNoCutPen As Boolean
    Public ErEndX As Double
    Public ErEndY As Double

    Public EiCutterMultiple As Short



    'f-Ext4 変数定義 --> 刃物補正 
    Public ElNowToolNo As Integer 'Long -> Integer
    Public ElNowPower As Single
    Public ElNowSpeed As Single
    Public ElNowMimCounter As Integer
    Public ElSkipMimCounts As Integer
    Public ElTotalCutCounts As Integer '20080702; 1 -> 0


    Public EfReTry As Boolean

    'f-Ext4 スタートガイドにリトライ？
    Public EfHeizukeiStart As Boolean

    Public ErHighLimit As Single 'DBから持ってきた基準より = 100%という事になる
    Public ErLowLimit As Single

    Public ErHighDrawLength As Single
    Public ErLowDrawLength As Single
    Public EfPlotCancel As Boolean 'どこかでＥＳＣが押された


    Public ErHenshinZengo As Single 'ラインが前後ろに動きすぎ！！
    Public ErHenshinSayu As Single '左右に動きすぎている
    Public ErHenshinZengoLow As Single
    Public ErHenshinSayuLow As Single

    Public ErCurrentZengo As Single 'Ｚ軸
    Public ErCurrentSayu As Single

    Public EfPlusCut As Boolean

    ''' <summary>
    ''' Entry point in the MgDataAccess native library; both arguments are raw pointers passed by
    ''' value.
    ''' </summary>
    Public Declare Function MgFreeTomboSort Lib "MgDataAccess" (ByVal tPointInfo As IntPtr, ByVal tSortPoint As IntPtr) As ULong

    ''' <summary>
    ''' Inserts one condition row into CondSet.grdJoken while keeping column 0 in ascending
    ''' condition-number order. The scan stops at the first blank row or the first row whose number
    ''' is greater than pICon, and the new row goes in before it. A duplicate number therefore lands
    ''' after the existing equal entries. Example: with rows numbered 1, 3 and 5 and pICon = 4, the
    ''' scan stops at index 2, the row holding 5. The new row takes index 2, and the row holding 5
    ''' moves to index 3.
    ''' </summary>
    Public Sub AddJyoken(ByVal pLAtu As Single, ByVal pLKai As Short, ByVal pICon As Short, ByVal pICutter As Short, ByVal pISok As Single, ByVal pITool As Short, ByVal pRDown As Single, ByVal pCutDir As Short, ByVal pRpm As Single, ByVal pZSpeed As Short, ByVal pVUncut As Single, ByVal pVOffset As Single)
        On Error GoTo Err_AddJyoken
        Dim i As Short '繰り返し用
        Dim Row As Short
        i = 0
        Do While i < CondSet.grdJoken.Rows.Count
            ' Moving CurrentCell on each pass is what records the stopping row, because Row is
            ' read from CurrentCell afterwards. If no row stops the scan, CurrentCell is left on
            ' the last row and the insert goes in before that row.
            CondSet.grdJoken.CurrentCell = CondSet.grdJoken(0, i)
            ' With late binding, a cell whose value is Nothing also compares equal to "", so a
            ' blank or new row ends the scan.
            If CondSet.grdJoken(0, i).Value = "" Then Exit Do
            ' If a cell cannot be converted to Short, an error is raised. The handler shows its
            ' description, and Resume Next carries on at the following statement.
            If pICon < CShort(CondSet.grdJoken(0, i).Value) Then Exit Do
            i += 1
        Loop
        Row = CondSet.grdJoken.CurrentCell.RowIndex
        ' Rows.Insert puts a new row at index Row, pushing the stopping row and every row after it
        ' down by one.
        CondSet.grdJoken.Rows.Insert(Row, "")
        CondSet.grdJoken(0, Row).Value = CStr(pICon)
        ' Columns 1 to 11 receive pLAtu, pLKai, pITool, pICutter, pISok, pRDown, pCutDir, pRpm,
        ' pZSpeed, pVUncut and pVOffset in that order. This is not the argument order of the call.
        CondSet.grdJoken(1, Row).Value = CStr(pLAtu)
        CondSet.grdJoken(2, Row).Value = CStr(pLKai)
        CondSet.grdJoken(3, Row).Value = CStr(pITool)
        CondSet.grdJoken(4, Row).Value = CStr(pICutter)
        CondSet.grdJoken(5, Row).Value = CStr(pISok)
        CondSet.grdJoken(6, Row).Value = CStr(pRDown)
        CondSet.grdJoken(7, Row).Value = CStr(pCutDir)
        CondSet.grdJoken(8, Row).Value = CStr(pRpm)
        CondSet.grdJoken(9, Row).Value = CStr(pZSpeed)
        CondSet.grdJoken(10, Row).Value = CStr(pVUncut)
        CondSet.grdJoken(11, Row).Value = CStr(pVOffset)
        ' Leaves the newly inserted row current, with focus on its last column.
        CondSet.grdJoken.CurrentCell = CondSet.grdJoken.Item(CondSet.grdJoken.Columns.Count - 1, Row)
        On Error GoTo 0
        Exit Sub
Err_AddJyoken:
        MsgBox(Err.Description)
        Resume Next
    End Sub

    'データベース番号の取得('1997.10.05
    '
    Public Function GetMaxcondno() As Short
        ' Returns the largest number in column 0 of CondSet.grdJoken. It returns 0 when no row
        ' holds a positive number, and 0 on any error.
        On Error GoTo Err_GetMaxcondno
        Dim Row As Short '繰り返しよう
        Dim cnt As Short
        Dim Row_Number As Short
        Dim MaxNo As Short
        Row_Number = CondSet.grdJoken.Rows.Count
        MaxNo = 0
        ' The loop stops one short of the last row: with 4 rows it reads indices 0 to 2. With one
        ' row or none it does not run at all, and the result stays 0.
        For Row = 0 To Row_Number - 2
            ' Val yields 0 for blank text and reads only the leading digits of mixed text
            ' (Val("12a") = 12). Blank rows therefore never raise the maximum. The result is then
            ' narrowed into the Short cnt.
            cnt = CDbl(Val(CondSet.grdJoken(0, Row).Value))
            If MaxNo < cnt Then
                MaxNo = cnt
            End If
        Next
        GetMaxcondno = MaxNo
Exit_GetMaxcondno:
        On Error GoTo 0
        Exit Function
Err_GetMaxcondno:
        ' Both branches return 0; only errors other than 3021 show a message box first.
        If Err.Number = 3021 Then
            GetMaxcondno = 0
        Else
            MsgBox(Err.Description)
            GetMaxcondno = 0
        End If
        Resume Exit_GetMaxcondno
    End Function

    ''' <summary>
    ''' Copies M_main.INIFileData.Communication onto the Setup form. Each setting checks one radio
    ''' option, or sets the handshake box. Any value outside the listed cases falls back to 9600
    ''' baud, 8 data bits, one stop bit, no parity and handshake off, so the form always ends with
    ''' one option set in each group.
    ''' </summary>
    Public Sub GetDCBStatus()

        Dim bBoolean As Boolean
        bBoolean = True


        Select Case M_main.INIFileData.Communication.Baudrate
            Case 1200
                Setup.Baudrate1200_Option.Checked = True

            Case 2400
                Setup.Baudrate2400_Option.Checked = True

            Case 4800
                Setup.Baudrate4800_Option.Checked = True

            Case 9600
                Setup.Baudrate9600_Option.Checked = True

            Case 19200
                Setup.Baudrate19200_Option.Checked = True

            Case 38400
                Setup.Baudrate38400_Option.Checked = True

            Case Else
                Setup.Baudrate9600_Option.Checked = True

        End Select

        Select Case M_main.INIFileData.Communication.DataBit
            Case 7
                Setup.Databit7_Option.Checked = True

            Case 8
                Setup.Databit8_Option.Checked = True

            Case Else
                Setup.Databit8_Option.Checked = True

        End Select

        ' StopBit is stored as a code, not a count. Judging by the option names, 0 selects one
        ' stop bit, 1 selects one and a half, and 2 selects two.
        Select Case M_main.INIFileData.Communication.StopBit
            Case 0
                Setup.Stopbit1_Option.Checked = True

            Case 1
                Setup.Stopbit15_Option.Checked = True

            Case 2
                Setup.Stopbit2_Option.Checked = True

            Case Else
                Setup.Stopbit1_Option.Checked = True

        End Select

        ' Parity is also a code: 0 none, 1 odd, 2 even, following the option names.
        Select Case M_main.INIFileData.Communication.Parity
            Case 0
                Setup.ParityNon_Option.Checked = True

            Case 1
                Setup.ParityOdd_Option.Checked = True

            Case 2
                Setup.ParityEven_Option.Checked = True

            Case Else
                Setup.ParityNon_Option.Checked = True

        End Select
        Select Case M_main.INIFileData.Communication.HandShake
            Case False
                Setup.Handshake_Check.CheckState = CheckState.Unchecked

            ' bBoolean was set to True at the start, so this case matches a true HandShake.
            Case bBoolean
                Setup.Handshake_Check.CheckState = CheckState.Checked

            Case Else
                Setup.Handshake_Check.CheckState = CheckState.Unchecked

        End Select
    End Sub


    'PORTが有るか無いかを取得

    Public Sub GetPortStatus(ByVal sPortType As String)

        ' Fills Setup.PortName_Combo with the ports found for sPortType. It then selects the entry
        ' equal to the saved PortName, or index 0 when there is no match.
        Dim PortReturn As Boolean
        Dim cnt As Short
        Dim PortNo As Short
        Dim PortSetting As String
        Dim PortLen As Short


        If sPortType = ("Serial") Then
            ' Serial ports are listed from boComPort only when PortInit returns True; otherwise
            ' the combo stays empty.
            PortReturn = PortInit()
            Setup.PortName_Combo.Items.Clear()
            If PortReturn Then
                ' The literal 50 equals MaxCOMPortNum, the array's upper bound. Str puts a leading
                ' space before a positive number, so Right keeps only the digits. Example: cnt = 9
                ' gives PortNo 10 and Str(10) = " 10". Right(" 10", 2) = "10", and the item added
                ' is "COM10".
                For cnt = 0 To 50
                    If boComPort(cnt) Then
                        PortNo = cnt + 1
                        PortLen = PortNo.ToString.Length

                        Setup.PortName_Combo.Items.Add(("COM" & Microsoft.VisualBasic.Right(Str(PortNo), PortLen)))
                    End If
                Next cnt
            End If
        ElseIf sPortType = ("USB") Then
            PortReturn = USBPortInit()
            Setup.PortName_Combo.Items.Clear()
            For cnt = 0 To MaxUSBPortCount
                ' A non-empty string marks a slot that holds a port name.
                If (boUsbPort(cnt) <> "") Then
                    Setup.PortName_Combo.Items.Add(boUsbPort(cnt))
                End If
            Next
        ElseIf sPortType = ("LAN") Then
            PortReturn = LANPortInit()
            Setup.PortName_Combo.Items.Clear()
            If PortReturn Then
                For cnt = 0 To MaxLANPortCount
                    If boLanPort(cnt) <> "" Then
                        Setup.PortName_Combo.Items.Add(boLanPort(cnt))
                    Else
                    End If
                Next
            End If
        End If

        PortSetting = M_main.INIFileData.Communication.PortName

        ' An empty list gets one placeholder entry from resource str1253, so index 0 always exists
        ' when the fallback below selects it.
        If Setup.PortName_Combo.Items.Count <= 0 Then
            Setup.PortName_Combo.Items.Add(My.Resources.str1253)
        End If

        ' The first entry equal to the saved name is selected, and the routine returns at once.
        For cnt = 0 To Setup.PortName_Combo.Items.Count - 1
            If (Setup.PortName_Combo.Items(cnt) = PortSetting) Then
                Setup.PortName_Combo.SelectedIndex = cnt
                Exit Sub
            End If
        Next cnt
        ' Reached only when nothing matched. The list is cleared only for the three known port
        ' types, so for any other type a selection left from before is kept.
        If Setup.PortName_Combo.SelectedIndex = -1 Then
            Setup.PortName_Combo.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Makes a single ReadFile call for at most one byte on ElUsePortHandle, without looping or
    ''' waiting. It returns True only if that byte is 0x13, the ASCII XOFF (DC3) control code.
    ''' </summary>
    Public Function GetXoffSignal() As Boolean
        Dim cnt As Short
        Dim dataBuf(20) As Byte
        Dim putted As Integer
        Dim BufFresh As Boolean

        GetXoffSignal = False

        ' Only one byte is requested, so dataBuf(0) is the only element the read can fill. Zeroing
        ' the others keeps the scan below from matching a leftover value.
        For cnt = 0 To 9
            dataBuf(cnt) = 0
        Next
        ' The ReadFile result in BufFresh is not checked here; only the byte count in putted
        ' decides whether the buffer is scanned.
        BufFresh = ReadFile(ElUsePortHandle, dataBuf(0), 1, putted, tOverlap)
        If putted <> 0 Then
            For cnt = 0 To putted
                If dataBuf(cnt) = &H13 Then
                    GetXoffSignal = True
                    Exit For
                End If
            Next
        End If


    End Function

    ''' <summary>
    ''' Returns once 0x11, the ASCII XON (DC1) byte, has been read, or when a read fails. Any other
    ''' byte read while waiting is dropped.
    ''' </summary>
    Public Sub GetXonSignal()
        Dim cnt As Short
        Dim dataBuf(20) As Byte
        Dim putted As Integer
        Dim BufFresh As Boolean
        Dim HasXon As Boolean
        HasXon = False
        Do
            For cnt = 0 To 9
                dataBuf(cnt) = 0
            Next
            BufFresh = ReadFile(ElUsePortHandle, dataBuf(0), 1, putted, tOverlap)
            ' A failed read ends the wait exactly as an XON would, and the Sub reports neither
            ' outcome to its caller.
            If Not BufFresh Then Exit Do
            If putted <> 0 Then
                For cnt = 0 To putted
                    If dataBuf(cnt) = &H11 Then  'XON
                        HasXon = True
                        Exit For
                    End If
                Next
            End If
            ' DoEvents keeps the window responsive between reads. How long each read blocks
            ' depends on the port's comm timeouts.
            System.Windows.Forms.Application.DoEvents()
        Loop Until HasXon


    End Sub

    ''' <summary>
    ''' Closes the handle and returns True when CloseHandle returns nonzero. It clears
    ''' ElUsePortHandle in every case. Closing any handle through this function, including one not
    ''' yet stored there, therefore also drops the shared handle.
    ''' </summary>
    Public Function ComClose(lPortHandle As IntPtr) As Boolean

        Dim bSuccess As Boolean

        '通信を閉じる
        If CloseHandle(lPortHandle) = 0 Then
            bSuccess = False
        Else
            bSuccess = True
        End If

        ElUsePortHandle = IntPtr.Zero
        Return bSuccess  '###2001.11.09
    End Function

    ''' <summary>
    ''' Performs the same steps as ComClose: it closes the handle, clears ElUsePortHandle whatever
    ''' the outcome, and reports whether CloseHandle succeeded.
    ''' </summary>
    Public Function CloseLPT(lPortHandle As IntPtr) As Boolean

        Dim bSuccess As Boolean

        '通信を閉じる
        If CloseHandle(lPortHandle) = 0 Then
            bSuccess = False
        Else
            bSuccess = True
        End If

CloseLPTEnd:
        ElUsePortHandle = IntPtr.Zero


        Return bSuccess  '###2001.11.09

    End Function

    ''' <summary>
    ''' Opens the port described by M_main.INIFileData.Communication according to its PortType, and
    ''' returns True on success. Every failure path shows a message box and returns False.
    ''' </summary>
    Public Function PortConfig() As Boolean
        PortConfig = False

        ' From here on, any runtime error jumps to PortConfigError, which reports the port name
        ' and returns False.
        On Error GoTo PortConfigError
        Dim lMyPortHandle As IntPtr
        lMyPortHandle = IntPtr.Zero
        Dim strPortName As String
        ' "Serial" has an empty case, so control falls past End Select into the serial path. LAN
        ' and USB jump to their labels, and any other type goes to LbComErr.
        Select Case M_main.INIFileData.Communication.PortType
            Case "Serial"
            Case "LAN"
                GoTo LbLanOpen
            Case "USB"
                GoTo LbUsbOpen
            Case Else
                GoTo LbComErr
        End Select

        strPortName = M_main.INIFileData.Communication.PortName

        ' The \\.\ prefix is the Win32 device namespace, needed to open COM ports numbered above
        ' 9, for example \\.\COM10.
        lMyPortHandle = ComOpen("\\.\" & strPortName)

        ' This code treats IntPtr.Zero, not INVALID_HANDLE_VALUE, as ComOpen's failure value.
        If IntPtrExtensions.Equals(lMyPortHandle, IntPtr.Zero) Then
            MsgBox((My.Resources.str1168 & M_main.INIFileData.Communication.PortName), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, My.Resources.str1166)
            Exit Function
        End If

        ' Here PortSetting is a function that applies the five line settings to the handle. When
        ' it fails, the handle is closed before returning so that it is not left open.
        If PortSetting(lMyPortHandle, M_main.INIFileData.Communication.Baudrate,
                       M_main.INIFileData.Communication.DataBit, M_main.INIFileData.Communication.StopBit, M_main.INIFileData.Communication.Parity, M_main.INIFileData.Communication.HandShake) = False Then
            ComClose(lMyPortHandle) '''通信ポートを開放※※
            Exit Function
        End If

        ' The handle is placed in ElUsePortHandle only after both opening and configuring have
        ' succeeded; GetXoffSignal and GetXonSignal read from it.
        ElUsePortHandle = lMyPortHandle
        GoTo LabelContinue
LbLanOpen:
        Dim bPortOpen As Boolean
        ' ComIPAddressFlag chooses what LANOpen is given: the saved PortName, or ComIPAddressName.
        If M_main.INIFileData.Communication.ComIPAddressFlag = False Then
            bPortOpen = LANOpen(M_main.INIFileData.Communication.PortName)
            If bPortOpen = False Then
                MsgBox(My.Resources.str0707 & M_main.INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str0709)
                Exit Function
            End If
        Else
            bPortOpen = LANOpen(M_main.INIFileData.Communication.ComIPAddressName)
            If bPortOpen = False Then
                MsgBox(My.Resources.str0707 & M_main.INIFileData.Communication.ComIPAddressName, MsgBoxStyle.Critical, My.Resources.str0709)
                Exit Function
            End If
        End If
        GoTo LabelContinue
LbUsbOpen:
        ' bPortOpen is declared in the LAN section but has procedure scope, so this USB path can
        ' reuse it.
        bPortOpen = USBOpen(M_main.INIFileData.Communication.PortName)
        If bPortOpen = False Then
            MsgBox(My.Resources.str1393 & M_main.INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1395)
            Exit Function
        End If
        GoTo LabelContinue
LbComErr:
        MsgBox(My.Resources.str1171 & M_main.INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1172)
        Exit Function
LabelContinue:

        ' All three successful paths (serial, LAN and USB) arrive here and mark the plotter as
        ' initialised.
        EfPlotterInitComp = True
        ' Returning here keeps a successful run from falling into the error handler below.
        Return True
PortConfigError:
        MsgBox(My.Resources.str1173 & M_main.INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1174)
        PortConfig = False
    End Function


#Region " 東芝プリンタ用変数 "

    Public tComDCB As DCB
    Public tTimeout As COMMTIMEOUTS

    ''' <summary>
    ''' This single module-level OVERLAPPED is the one passed to every ReadFile call in this module.
    ''' </summary>
    Public tOverlap As OVERLAPPED
#End Region


    Private plotAreaByLayer As FloatRect

End Module
