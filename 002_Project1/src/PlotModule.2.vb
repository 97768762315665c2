' Handles the plotter connection: it checks which ports are present, opens and closes serial, LAN
' or USB ports, writes data, reads the LAN status file into debug_m.staData, and builds the
' command text for one drawing element. The PortType string in INIFileData.Communication decides
' which close routine PortClose calls. The *PortEnableStatus functions test each candidate port by
' opening and then closing it, and they store the results in the shared boComPort, boLanPort and
' boUsbPort arrays. LAN and USB traffic goes through debug_m. Serial traffic goes through
' CreateFile, ReadFile and WriteFile with the shared tOverlap structure. MakePlotString reads
' EtDrawDataElement, leaves its command in EsComBuf, and passes the element end point to the next
' call through ErEndX and ErEndY.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module PlotModule
	''' <summary>
	''' Closes the connection selected by PortType. Returns True only when that close call reports
	''' success, and only then clears EfPlotterInitComp. A failed close, or an unrecognised port
	''' type, shows a critical message naming the port and returns False.
	''' </summary>
	Public Function PortClose() As Boolean
		
		' Any runtime error raised by the close calls jumps to Close_error, which returns False
		' after showing its own message.
		On Error GoTo Close_error
		
		Select Case INIFileData.Communication.PortType
			Case "Serial"
                ' ElUsePortHandle is the serial handle opened elsewhere. ComClose returning False
                ' means the handle could not be closed.
                If ComClose(ElUsePortHandle) = False Then
                    MsgBox(My.Resources.str1177 & INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1175)
                    Return False
                End If
            Case "LAN"
                If LANClose() = False Then
                    ' When ComIPAddressFlag is set, the message names the IP address setting
                    ' instead of the port name. GetLANSTAT picks its address by the same rule.
                    If INIFileData.Communication.ComIPAddressFlag = False Then
                        MsgBox(My.Resources.str0708 & INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str0710)
                        ' PortClose has not been assigned at this point, so this returns the
                        ' function's default value, False.
                        Return PortClose
                    Else
                        MsgBox(My.Resources.str0708 & INIFileData.Communication.ComIPAddressName, MsgBoxStyle.Critical, My.Resources.str0710)
                        Return PortClose
                    End If
                End If
            Case "USB"
                If USBClose() = False Then
                    MsgBox(My.Resources.str1394 & INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1396)
                    Return PortClose
                End If
            ' Any PortType other than the three exact strings, including an empty one, ends up
            ' here.
            Case Else
                MsgBox(My.Resources.str1179 & INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1180)
                Return False
        End Select

        'ポートクローズ成功
        EfPlotterInitComp = False

		' The explicit Return leaves before the Close_error label, so the error block runs only
		' after an error jump.
		Return True
		
Close_error: 
		PortClose = False
        MsgBox(My.Resources.str1181 & INIFileData.Communication.PortName, MsgBoxStyle.Critical, My.Resources.str1182)
		
	End Function
	
    ''' <summary>
    ''' Tests COM1 to COM51 through ComPortEnableStatus. Returns True if at least one port could be
    ''' opened and closed; the per-port results stay in boComPort.
    ''' </summary>
    Public Function PortInit() As Boolean

        PortInit = False

        '=== 2007/03/14 ===
        'ポートがCOMであれば
        PortInit = ComPortEnableStatus()
        If PortInit Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs the LAN port scan in LanPortEnableStatus. Returns True when at least one LAN port name
    ''' was listed; the names stay in boLanPort.
    ''' </summary>
    Function LANPortInit() As Boolean

        LANPortInit = False

        '=== 2008/07/18 ===
        'ポートがLAN であれば
        LANPortInit = LanPortEnableStatus()
        If LANPortInit Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Runs the USB port scan in UsbPortEnableStatus. Returns True when at least one USB port name
    ''' was listed; the names stay in boUsbPort.
    ''' </summary>
    Function USBPortInit() As Boolean

        USBPortInit = False

        '=== 2024/04/08 ===
        'ポートがUSB であれば
        USBPortInit = UsbPortEnableStatus()
        If USBPortInit Then
            Return True
        Else
            Return False
        End If
    End Function

    '#About LPT PORT Open,Close,Read,Write
    '==========================================================================
    '■Module Name  : LptPortEnableStatus()
    '==========================================================================
    Private Function LptPortEnableStatus() As Boolean

        Dim i As Short
        Dim bPort As String
        Dim sPortName(2) As String

        ' bPort is given the empty string just before the test. The first branch therefore runs:
        ' both boLptPort entries are set to False and the function returns False.
        bPort = ""

        If bPort = "" Then
            LptPortEnableStatus = False
            For i = 0 To 1
                boLptPort(i) = False
            Next i
        Else
            ' In the other branch, LPT1 and LPT2 are each test-opened through LptOpen. The result
            ' is True if either one opens.
            sPortName(0) = "LPT1"
            sPortName(1) = "LPT2"
            For i = 0 To 1
                boLptPort(i) = False
                If LptOpen(sPortName(i)) = False Then
                    boLptPort(i) = False
                Else
                    boLptPort(i) = True
                End If
            Next i
            If boLptPort(0) = False And boLptPort(1) = False Then
                LptPortEnableStatus = False
            Else
                LptPortEnableStatus = True
            End If
        End If
    End Function

    '==========================================================================
    '■Module Name  : LanPortEnableStatus()
    '==========================================================================
    '
    Private Function LanPortEnableStatus() As Boolean
        ' Asks debug_m.GetLANPortName for configured LAN port names, starting at index 1. Each
        ' name is opened and then closed, and the names are stored in boLanPort from index 1
        ' upward. Returns True when at least one name was read.
        Dim sPortName As String
        Dim bReadBuff As System.Text.StringBuilder
        Dim i As Short
        '2024/07/05 LANポート増設対応
        Dim result As Boolean

        bReadBuff = New System.Text.StringBuilder(256)

        sPortName = New String(" ", 255)

        ' boLanPort is cleared first so that entries from an earlier scan do not remain after the
        ' end of the new list.
        Array.Clear(boLanPort, 0, boLanPort.Length)

        ' Numbering starts at 1, so boLanPort(0) always stays cleared.
        i = 1
        Do
            ' The builder is emptied before each lookup so that every call starts with an empty
            ' buffer.
            bReadBuff.Clear()
            result = debug_m.GetLANPortName(i, bReadBuff)
            sPortName = bReadBuff.ToString()
            ' A False result ends the scan. Port names must therefore be numbered without gaps,
            ' and at most 50 are read.
            If Not result Then Exit Do

            '------------------------------------------------------------------------
            'cfxseriesは接続ができないため、接続(open)の確認をしたらcloseする
            '------------------------------------------------------------------------
            Dim ret As Integer

            ' The open result only decides whether a close follows. The name is stored in
            ' boLanPort whether or not the open worked.
            ret = LANOpen(sPortName)    'Open動作実行
            If ret = True Then          'open成功の場合
                ret = LANClose()        'Close動作実行
            End If

            boLanPort(i) = sPortName
            i = i + 1


        Loop Until i > 50

        ' i is still 1 only when the very first lookup failed. Example: three names read leave i =
        ' 4, and the function returns True.
        If i = 1 Then
            LanPortEnableStatus = False
        Else
            LanPortEnableStatus = True
        End If
    End Function

    '==========================================================================
    '■Module Name  : UsbPortEnableStatus()
    '==========================================================================
    Private Function UsbPortEnableStatus() As Boolean
        ' Same scan as LanPortEnableStatus, but for USB. For each index, debug_m.GetUSBPortName
        ' fills a port name, a serial number and a baud rate. The port name is then opened and
        ' closed through USBOpen and USBClose and stored in boUsbPort from index 1.
        Dim sPortName As New System.Text.StringBuilder(256)
        Dim bReadBuff As String = New String(" ", 255)          'シリアル番号
        Dim sSerialNumber As New System.Text.StringBuilder(256) 'デバイス名
        Dim bReadBuffS As String = New String(" ", 255)

        Dim i As Short
        Dim ftStatus As Integer
        Dim lBaudrate As Integer = 0
        Dim result As Boolean

        'USB ポートの最大数分ポート動作状況を示す配列をクリアします。
        Array.Clear(boUsbPort, 0, boUsbPort.Length)

        'ポートの数の最大数(50) 分ループを行う
        i = 1
        Do
            sPortName.Clear()
            sSerialNumber.Clear()

            result = debug_m.GetUSBPortName(i, sPortName, sSerialNumber, lBaudrate) 'USB接続状況取得
            ' bReadBuff receives the text written into sPortName. That text is what gets opened
            ' and stored in boUsbPort.
            bReadBuff = sPortName.ToString()            'シリアル番号
            bReadBuffS = sSerialNumber.ToString()       'デバイス名
            ' As in the LAN scan, the first False result ends the loop, so the indices must be
            ' contiguous and at most 50 ports are listed.
            If result = False Then Exit Do                  '終了指令が来たときスキップして抜ける
            ftStatus = USBOpen(bReadBuff)               'Open動作実行
            If ftStatus = True Then          'open成功の場合
                ftStatus = USBClose()   'Close動作実行
            End If
            boUsbPort(i) = bReadBuff
            i = i + 1
        Loop Until i > 50

        '=== 2024/07/03 ===
        '読込みポートが空だったとき
        If i = 1 Then
            UsbPortEnableStatus = False
        Else
            UsbPortEnableStatus = True
        End If
    End Function

    '===================================================================================================================
    '                                                       USBポート制御関数
    '===================================================================================================================
    '

    '==========================================================================
    '   ・Module Name  : USBOpen()
    '==========================================================================
    Public Function USBOpen(ByVal sDeviceName As String) As Boolean
        ' Returns True only when debug_m.USBPortOpen returns 0 for the given device name; any
        ' other code gives False.
        Dim response As Boolean
        Dim result As Short

        response = True
        result = debug_m.USBPortOpen(sDeviceName)
        If result = 0 Then
            USBOpen = True   'Open成功
        Else
            USBOpen = False  'Open失敗
        End If
    End Function

    '==========================================================================
    '   ・Module Name  : USBClose()
    '==========================================================================
    Public Function USBClose() As Boolean
        ' Returns True when debug_m.USBPortClose returns a nonzero value and False when it returns
        ' 0. This is the opposite of the zero test in USBOpen and LANClose, so callers must not
        ' assume the same rule here.
        Dim response As Boolean
        Dim result As Integer

        response = True
        result = debug_m.USBPortClose()
        If result <> 0 Then
            USBClose = True
        Else
            USBClose = False    'Close失敗
        End If
    End Function

    '==========================================================================
    '   ・Module Name  : USBWrite(lLength, sWriteBuff)
    '==========================================================================
    Public Function USBWrite(lLength As Integer, ByVal sWriteBuff As String) As Boolean

        ' The result is the inverse of debug_m.USBPortWrite: a False return from that call gives
        ' True here, and True gives False.
        Dim bResponse As Boolean

        'Out変数初期化
        USBWrite = True
        bResponse = True
        Dim dbResult As Boolean

        dbResult = debug_m.USBPortWrite(lLength, sWriteBuff)

        If dbResult = False Then '関数実行成功
            USBWrite = True
        Else
            USBWrite = False
        End If

    End Function

    '-----------------------------------------------------------------------------------
    ' LAN PORT CONTROL
    '-----------------------------------------------------------------------------------

    '==========================================================================
    '　関数名      　　　： LANOpen()
    '　機能　　　　　　　　：ポートオープン処理
    '　パラメータ　　　　　：
    '　戻り　　　　　　　　：
    '　備考　　　　　　　　：
    '==========================================================================
    Public Function LANOpen(sPortName As String) As Boolean

        ' Only an exact match of UsePlotter with "cfxseries" selects the first TCP port number.
        ' Every other model name, including other spellings or cases of it, gets the second
        ' number.
        Dim sTcpPortNo As String = INIFileData.Plotter.UsePlotter
        Dim lRetCode As Integer

        'ポートオープンを指示します。
        If sTcpPortNo = "cfxseries" Then 'cfx-series? = 11113, comd5-series? = 11110
            lRetCode = debug_m.LANPortOpen(sPortName, 11113)
        Else
            lRetCode = debug_m.LANPortOpen(sPortName, 11110)
        End If
        ' debug_m.LANPortOpen returns 0 on success; any other code is reported as False.
        If lRetCode = 0 Then
            LANOpen = True
        Else
            LANOpen = False
        End If

    End Function

    '==========================================================================
    '　関数名      　　　：LANClose()
    '　機能　　　　　　　　：ポートクローズ処理
    '　パラメータ　　　　　：
    '　戻り　　　　　　　　：
    '　備考　　　　　　　　：
    '==========================================================================
    Public Function LANClose() As Boolean

        ' debug_m.LANPortClose signals success with 0, the same rule as LANOpen.
        Dim lRetCode As Integer

        'ポートクローズを指示します。
        lRetCode = debug_m.LANPortClose()

        If lRetCode = 0 Then
            LANClose = True
        Else
            LANClose = False
        End If

    End Function

    ''===========================================================================================
    '　関数名              ：LANWrite(lLength, sWriteBuff)
    '　機能　　　　　　　　：LANPortWriteDataFunction
    '　パラメータ     　　：sWriteBuff    >       Write String
    '                        　lLength    >       Write Length
    '　戻り　　　　　　　　：Function      >       True  : Success  / False : Fail
    '　備考　　　　　　　　：
    ''===========================================================================================

    Public Function LANWrite(lLength As Integer, ByVal sWriteBuff As String) As Boolean

        ' As in USBWrite, a False return from debug_m.LANPortWrite is treated as success and
        ' returned as True.
        Dim dbResult As Boolean

        '関数実行成功
        dbResult = debug_m.LANPortWrite(lLength, sWriteBuff)
        If Not dbResult Then
            LANWrite = True
            Exit Function
        Else
            LANWrite = False
        End If

    End Function

    ''' <summary>
    ''' The size passed to debug_m.LANReadBuff is the Capacity of bReadBuff, not buffSize. Callers
    ''' therefore set the read limit through the StringBuilder they pass, and buffSize is never
    ''' changed.
    ''' </summary>
    Function LANRead(ByRef bReadBuff As System.Text.StringBuilder, ByRef buffSize As Integer) As Boolean
        Dim ret As Boolean
        'データリード実行
        ret = debug_m.LANReadBuff(bReadBuff, bReadBuff.Capacity)
        If ret = False Then Return False
        Return True
    End Function

    '2018.08.17 結果出力ファイルで読込み実装
    Public Function GetLANSTAT() As Boolean
        ' Has debug_m write the plotter status for the configured address into LANstatus.txt in
        ' EsMyDocFolder. It then copies bytes from fixed offsets of that file into debug_m.staData
        ' and returns True. Any nonzero code from the status call, or a missing file, returns
        ' False.
        Dim LanIP As String
        Dim msg As String
        Dim iPenNo As Short
        Dim outputfname As String
        Dim result As Integer = 0
        Dim okFlag As Boolean = True

        ' The address is the port name, unless ComIPAddressFlag selects the separate IP address
        ' setting.
        If INIFileData.Communication.ComIPAddressFlag = False Then
            LanIP = INIFileData.Communication.PortName
        Else
            LanIP = INIFileData.Communication.ComIPAddressName
        End If

        Dim plotIP As String = LanIP

        '出力ファイル名の決定
        outputfname = EsMyDocFolder & "\" & "LANstatus.txt"

		' StatusTxtFileOutput receives the same address string that later appears in the first
		' error message, as plotIP.
		result = debug_m.StatusTxtFileOutput(LanIP, outputfname)

		' Each debug_m Status*ErrFlag lets its kind of error show a message only once: showing the
		' message clears the flag. Only a later call that returns 0 sets all three flags again, so
		' repeated failures of one kind stay silent until a success.
		If result = 28741 Then
			If debug_m.StatusPortOpenErrFlag = True Then
				debug_m.StatusPortOpenErrFlag = False
				MsgBox(My.Resources.str0707 & plotIP, MsgBoxStyle.Critical, Nothing)
			End If
			GetLANSTAT = False
		ElseIf result = 28742 Then
			' For this code and for every other nonzero code, the status connection is closed
			' through LANPortCloseForStatus before returning False. The first error code skips
			' that close.
			debug_m.LANPortCloseForStatus()
			GetLANSTAT = False
            If debug_m.StatusGetErrFlag = True Then
                debug_m.StatusGetErrFlag = False
                MsgBox(My.Resources.str1305, MsgBoxStyle.Critical, Nothing)
            End If
        ElseIf result <> Nothing Then
			debug_m.LANPortCloseForStatus()
			GetLANSTAT = False
            If debug_m.StatusGetEtcErrFlag = True Then
                debug_m.StatusGetEtcErrFlag = False
                MsgBox(My.Resources.str1305, MsgBoxStyle.Critical, Nothing)
            End If
        Else
            ' Comparing result with Nothing means comparing with 0, which is the success path. The
            ' flags are set again here so that the next failure of each kind shows its message.
            debug_m.StatusPortOpenErrFlag = True
            debug_m.StatusGetErrFlag = True
            debug_m.StatusGetEtcErrFlag = True '解析用追加
            ' Even when the status call returns 0, the output file may be missing. That case is
            ' reported with the general status message.
            If System.IO.File.Exists(outputfname) = False Then
                GetLANSTAT = False
                MsgBox(My.Resources.str1305, MsgBoxStyle.Critical, Nothing)
            Else

                ' The whole file is read into bin; fs.Length - 1 is the upper bound of the
                ' zero-based array. The offsets read below go up to 987, so a file shorter than
                ' 988 bytes raises an index exception, and this function has no error handler.
                Dim fs As System.IO.FileStream = New System.IO.FileStream(outputfname, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim bin(CInt(fs.Length - 1)) As Byte
                Dim num As Long = fs.Read(bin, 0, bin.Length)

                debug_m.staData.cutSet = bin(60)
                debug_m.staData.toggleOrign = bin(61)
                debug_m.staData.toggleArea = bin(64)
                debug_m.staData.TableExpand = bin(79)

                ' Two-byte values are big-endian: the first byte is shifted into the high half and
                ' the second byte is added. Example: bytes 1 and 44 at offsets 56 and 57 give 256
                ' + 44 = 300 for mmScan. mmFeed and thicknessMain are built the same way.
                Dim tmp As Short
                tmp = CShort(bin(56))
                tmp = tmp << 8
                debug_m.staData.mmScan = CShort(tmp + bin(57))
                tmp = CShort(bin(58))
                tmp = tmp << 8
                debug_m.staData.mmFeed = CShort(tmp + bin(59))
                tmp = CShort(bin(66))
                tmp = tmp << 8
                debug_m.staData.thicknessMain = CShort(tmp + bin(67))

                ' StUnit and StTool are resized to one slot per configured unit without Preserve.
                ' A unit whose Name is not one of the four listed codes keeps the default value in
                ' its slots.
                ReDim debug_m.staData.StUnit(CFGFileData.Tool.NumberOfUnit - 1)
                ' The unit's Name code selects one of the status bytes 90 to 93 for StUnit. The
                ' loop below uses the same code to pick one of the bytes 984 to 987 for StTool.
                For iPenNo = 0 To CFGFileData.Tool.NumberOfUnit - 1
                    Select Case CFGFileData.Tool.UnitData(iPenNo).Name
                        Case 900  'ToolNameToolChange 900
                            debug_m.staData.StUnit(iPenNo) = bin(90)
                        Case 901  'ToolNameHighPenType 901
                            debug_m.staData.StUnit(iPenNo) = bin(91)
                        Case 902  'ToolNamebaiball 902
                            debug_m.staData.StUnit(iPenNo) = bin(92)
                        Case 903  'ToolNamecuttingPen 903
                            debug_m.staData.StUnit(iPenNo) = bin(93)
                    End Select
                Next iPenNo
                ReDim debug_m.staData.StTool(CFGFileData.Tool.NumberOfUnit - 1)
                For iPenNo = 0 To CFGFileData.Tool.NumberOfUnit - 1
                    Select Case CFGFileData.Tool.UnitData(iPenNo).Name
                        Case 900
                            debug_m.staData.StTool(iPenNo) = bin(984)
                        Case 901
                            debug_m.staData.StTool(iPenNo) = bin(985)
                        Case 902
                            debug_m.staData.StTool(iPenNo) = bin(986)
                        Case 903
                            debug_m.staData.StTool(iPenNo) = bin(987)
                    End Select
                Next iPenNo

                ' CameraCond is True only when byte 78 is exactly 1; any other value gives False.
                If bin(78) = 1 Then
                    debug_m.staData.CameraCond = True
                Else
                    debug_m.staData.CameraCond = False
                End If
                fs.Close()

                GetLANSTAT = True
            End If
        End If
    End Function

    '==========================================================================
    '   LPT PORT CONTROL
    '==========================================================================
    '==========================================================================
    '   ・Module Name  : LptOpen(sPortName)
    '==========================================================================
    Private Function LptOpen(ByVal sPortName As String) As Boolean
        ' Checks a parallel port by opening the named device for output with the VB file functions
        ' and closing it at once. An error during the open jumps to Open_Error and returns False.
        Dim ret As Short

        On Error GoTo Open_Error
        ret = FreeFile()
        FileOpen(ret, sPortName, OpenMode.Output)
        FileClose(ret)
        LptOpen = True
        Exit Function

Open_Error:
        LptOpen = False
    End Function

    '==========================================================================
    '   ・Module Name  : ComPortEnableStatus()
    '==========================================================================
    Private Function ComPortEnableStatus() As Boolean
        ' Tests COM1 to COM51 by opening and immediately closing each one. boComPort(j) records
        ' whether port j+1 both opened and closed, and the function returns True if any did.
        Dim j As Short
        Dim lHcom As IntPtr
        Dim sPortName As String

        ' The loop covers j = 0 to 50, 51 ports in all, so boComPort must have at least indices 0
        ' to 50.
        For j = 0 To 50
            boComPort(j) = False
            ' VB.Str puts a leading space before positive numbers, and VB.Right strips it.
            ' Example: j = 9 gives " 10", then "10", then "\\.\COM10".
            sPortName = "\\.\COM" & VB.Right(VB.Str(j + 1), VB.Len(CStr(j + 1)))
            ' The \\.\ device prefix lets CreateFile open ports numbered above 9. ComOpen returns
            ' IntPtr.Zero when the open fails.
            lHcom = ComOpen(sPortName)
            If lHcom.Equals(System.IntPtr.Zero) Then
                boComPort(j) = False
            Else
                If ComClose(lHcom) = False Then
                    boComPort(j) = False
                Else
                    boComPort(j) = True
                End If
            End If
        Next j
        ' The second pass only looks for any True entry; the per-port answers were already set by
        ' the first loop.
        ComPortEnableStatus = False
        For j = 0 To 50
            If boComPort(j) Then
                ComPortEnableStatus = True
                Exit For
            End If
        Next j
    End Function


    '＞【解　析】：ポートを開く ComOpen()
    '＜【解　析】：ポートを開く ComOpen()
    Public Function ComOpen(ByRef sPortName As String) As IntPtr
        ' Opens the named serial device through CreateFile with read and write access, no sharing
        ' and OPEN_EXISTING. An INVALID_HANDLE_VALUE result is replaced with IntPtr.Zero, so
        ' callers only need to test against zero.
        Dim dwDesiredAccess As Int32
        Dim dwShareMode As Int32
        Dim dwCreationDisposition As Int32
        Dim dwFlagsAndAttributes As Int32
        Dim hFile As Integer
        Dim hTemplateFile As Integer

        dwDesiredAccess = GENERIC_WRITE Or GENERIC_READ
        ' Share mode 0 requests exclusive access. A port already held open elsewhere therefore
        ' fails to open and is recorded as unavailable by ComPortEnableStatus.
        dwShareMode = 0
        dwCreationDisposition = OPEN_EXISTING
        dwFlagsAndAttributes = 128
        hFile = 0
        hTemplateFile = 0

        'ポートを開く
        '戻り値： ファイルのオープンに成功した場合はファイルのハンドル。
        '        失敗した場合は、API定数 INVALID_HANDLE_VALUE（ -1）が返る。
        '-----------------------------------------------------
        '
        ComOpen = CreateFile(sPortName,
                             dwDesiredAccess,
                             dwShareMode,
                             hFile,
                             dwCreationDisposition,
                             dwFlagsAndAttributes,
                             hTemplateFile)

        ' ToInt64 widens the handle to a number so it can be compared with the constant.
        If ComOpen.ToInt64.Equals(INVALID_HANDLE_VALUE) Then
            ComOpen = System.IntPtr.Zero
        End If

    End Function
    ''' <summary>
    ''' Makes the same CreateFile call as ComOpen with the same access and sharing, but with a
    ''' different creation disposition.
    ''' </summary>
    Public Function OpenLPT(ByRef sPortName As String) As IntPtr
        Dim dwDesiredAccess As Int32
        Dim dwShareMode As Int32
        Dim dwCreationDisposition As Int32
        Dim dwFlagsAndAttributes As Int32
        Dim hFile As Integer
        Dim hTemplateFile As Integer

        dwDesiredAccess = GENERIC_WRITE Or GENERIC_READ
        dwShareMode = 0
        ' OPEN_ALWAYS lets CreateFile create the target if it does not exist, whereas ComOpen
        ' requires the device to exist.
        dwCreationDisposition = OPEN_ALWAYS
        dwFlagsAndAttributes = 128
        hFile = 0
        hTemplateFile = 0

        'ポートを開く
        '戻り値： ファイルのオープンに成功した場合はファイルのハンドル。
        '        失敗した場合は、API定数 INVALID_HANDLE_VALUE（ -1）が返る。
        '-----------------------------------------------------
        '
        OpenLPT = CreateFile(sPortName,
                             dwDesiredAccess,
                             dwShareMode,
                             hFile,
                             dwCreationDisposition,
                             dwFlagsAndAttributes,
                             hTemplateFile)

        If OpenLPT.Equals(INVALID_HANDLE_VALUE) Then
            OpenLPT = System.IntPtr.Zero
        End If

    End Function

    'comポート関数
    '-----------------------------------------------------
    '   ・Module Name  : ComRead(lHcom, bReadBuff, lLength, lByte)
    '-----------------------------------------------------
    Public Function ComRead(ByVal lHcom As IntPtr, ByRef bReadBuff As Byte, ByVal lLength As Integer, ByRef lByte As Integer) As Boolean
        ' Reads up to lLength bytes from the handle into bReadBuff, passing the shared tOverlap.
        ' The byte count is copied to lByte only on success; on failure lByte keeps the value it
        ' was given.
        Dim bResponse As Boolean
        Dim lReadByte As Integer
        'Out変数初期化
        ComRead = True

        'ポートよりデータを読み込む
        '戻り値： ファイルからの読み込みに成功した場合は0以外の値。
        ' 失敗かタイムアウトの場合は、値0。
        '-----------------------------------------------------
        bResponse = ReadFile(lHcom, bReadBuff, lLength, lReadByte, tOverlap)
        If bResponse = False Then
            ComRead = False
            Exit Function
        Else
            ComRead = True
            lByte = lReadByte
            Exit Function
        End If


    End Function


    '-----------------------------------------------------
    '   ・Module Name  : ComWrite(lHcom, sWriteBuff, lLength, lByte)
    '-----------------------------------------------------
    Public Function ComWrite(ByVal lHcom As IntPtr, ByVal sWriteBuff As String, ByVal lLength As Integer, ByRef lByte As Integer) As Boolean
        ' Writes sWriteBuff with length lLength to the handle. If WriteFile fails while
        ' GetLastError reports no error, the write is retried until it succeeds, an error code
        ' appears, or about 10 seconds pass. Only a completed write returns True and sets lByte.
        Dim bResponse As Boolean
        Dim lWriteByte As Integer
        Dim write_err_time As Single

        'Out変数初期化
        With tOverlap
            ' tOverlap is module-level state shared with ComRead and LptWrite. Its offsets and
            ' event are reset before every write.
            .Offset = 0
            .OffsetHigh = 0
            .hEvent = Nothing
        End With
        ComWrite = False
        ' lByte starts at 0, so a failed write reports nothing written.
        lByte = Nothing
        bResponse = WriteFile(lHcom, sWriteBuff, lLength, lWriteByte, tOverlap)
        If bResponse = False Then
            If GetLastError = Nothing Then
                '2018/09/13
                write_err_time = VB.Timer
                ' The loop compares the Boolean result with Nothing, so it repeats while WriteFile
                ' returns False.
                Do While WriteFile(lHcom, sWriteBuff, lLength, lWriteByte, tOverlap) = Nothing
                    If GetLastError() <> Nothing Then Exit Function
                    ' VB.Timer counts seconds since midnight and restarts at 0. Moving the start
                    ' time back by 86400 keeps the elapsed time correct across midnight. Example:
                    ' start 86395 and current time 3 give a start of -5, so the 10-second limit is
                    ' reached when the timer passes 5.
                    If VB.Timer < write_err_time Then write_err_time = write_err_time - 86400
                    ' Leaving here keeps the False that was set before the first attempt, and
                    ' lByte stays 0.
                    If VB.Timer > write_err_time + 10 Then Exit Function
                Loop
                ComWrite = True
                lByte = lWriteByte
                Exit Function
            Else
                ComWrite = False
                Exit Function
            End If
        Else
            ComWrite = True
            lByte = lWriteByte
            Exit Function
        End If
    End Function

    '-----------------------------------------------------
    '   ・Module Name  : LptWrite(lHcom, sWriteBuff, lLength, lByte)
    '-----------------------------------------------------
    Public Function LptWrite(ByVal lHcom As IntPtr, ByVal sWriteBuff As String, ByVal lLength As Integer, ByRef lByte As Integer) As Boolean
        ' Makes a single WriteFile attempt with no retry. It returns True with the written count
        ' only on success; otherwise it returns False and lByte stays 0.
        Dim bResponse As Boolean

        'Out変数初期化
        With tOverlap
            .Offset = 0
            .OffsetHigh = 0
            .hEvent = Nothing

        End With
        LptWrite = False
        lByte = Nothing
        Dim lWriteByte As Integer
        bResponse = WriteFile(lHcom, sWriteBuff, lLength, lWriteByte, tOverlap)
        If bResponse = False Then
        Else
            LptWrite = True
            lByte = lWriteByte
        End If
    End Function

    '============================================================================
    '     関数名：MakePlotString()
    '          機能：プロッタへ送るコマンドを作る
    '          返り値:なし
    '============================================================================
    Public Sub MakePlotString()
        '+++Declare++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Dim strTmp As String        '文字列作業用
        ' Builds the command for the current EtDrawDataElement into EsComBuf, choosing by uiType:
        ' line, arc, circle and ellipse produce plot commands, and types 5 to 7 handle spline and
        ' comment entries. Helpers such as ConvValue, MakeSpeedString, MakePressString and
        ' CutterLengthSet put their output in EsComBuf, so each result is appended to strTmp
        ' before the next call. Finally, a line, arc or circle that starts where the previous
        ' element ended loses one leading command.
        Dim intTmp As Integer
        Dim i As Double, j As Double, k As Double, iX As Double, iY As Double   '1つ前のデータ保存用変数
        Dim iStartX As Double, iStartY As Double, iEndX As Double, iEndY As Double
        Dim EndX As Double, EndY As Double  '各要素の終点を示す変数
        Dim shlenght As Single
        Dim sh As Single
        Dim fluteRAD As Single
        Dim fluteDir As Single
        Dim minLine As Single
        Dim linelenght As Single
        Dim fluteSwitch As Boolean
        Dim fluteRadHigh1 As Single
        Dim fluteRadHigh2 As Single
        Dim fluteRadLow1 As Single
        Dim fluteRadLow2 As Single
        Dim fluteDirChk As Boolean
        '2014/12/18
        Dim penNo As Short
        Dim tool As M_main.StrTool

        Dim bArcValue As Boolean
        Dim intCount As Integer

        ' intCount is the prefix length used to recognise plotter models whose UsePlotter value
        ' starts with "cfs".
        intCount = 3 'Left関数の取り込み文字数

        fluteSwitch = False

        strTmp = ""

        '2014/05/19 スパイラルヘンシン
        'ヘンシン(変速)
        'TRACE = ツール番号:(変速)' 角度:.00 長さ:.000
        If VB.Left(INIFileData.Plotter.UsePlotter, intCount) = "cfs" Then
            ' EiTool is indexed by the one-based tool number, so ElNowToolNo must be at least 1.
            ' Values 1 and 2 select the two sets of ErHenshin offsets; any other value, or a model
            ' that is not cfs, sets both current offsets to 0.
            If EiTool(ElNowToolNo - 1) = 1 Then '鋭利ツール
                ErCurrentZengo = ErHenshinZengo
                ErCurrentSayu = ErHenshinSayu
            ElseIf EiTool(ElNowToolNo - 1) = 2 Then '高圧ツール
                ErCurrentZengo = ErHenshinZengoLow
                ErCurrentSayu = ErHenshinSayuLow
            Else
                ErCurrentZengo = 0
                ErCurrentSayu = 0
            End If
        Else
            ErCurrentZengo = 0
            ErCurrentSayu = 0
        End If

        '2014/12/18
        penNo = getToolIndexFromResID(NowCondition(ElCounter).PenNo)
        ' getToolIndexFromResID returns -1 when the pen has no tool entry, and then the base tool
        ' parameters are used instead.
        If penNo = (-1) Then
            tool = CFGFileData.Tool.BaseToolParam
        Else
            tool = CFGFileData.Tool.ToolData(penNo)
        End If

        'drill mode
        '2008/12/2
        '
        '* ドリルモード時は円以外の要素の処理を抜ける
        'ドリルモード(対象制御)
        If EfMillingModel And MillingCutCondisionOutput And NowCutCondition_grdCondSet.mDrillFlag Then
            ' In milling with drill output active, only circles (uiType 3) go on. Every other type
            ' leaves the sub before EsComBuf is touched, so EsComBuf keeps its earlier contents.
            If EtDrawDataElement.uiType = 3 Then
            Else
                Exit Sub
            End If
        End If

        Select Case EtDrawDataElement.uiType
            '直線の場合
            Case 1
                '2018.07.20------------------------------------------------------------
                'CFS_ES専用
                If VB.Left(INIFileData.Plotter.UsePlotter, intCount) = "cfs" Then
                    'ヘンシン(変速)
                    '圧、速度計算の前にcutterの長さを設定する
                    HenshinLine()
                End If
                '------------------------------------------------------------

                If pCombCheckFlag = False Then
                    'フルート 2004/01/12
                    If NowCutCondition_grdCondSet.FluteFlag = True Then
                        'フルート出力なし
                        If INIFileData.OutputSetting.FluteOutput = False Then

                        Else
                            '角度（１つの面積に収まっている）
                            fluteRAD = NowCutCondition_grdCondSet.FluteDeg * 3.14159265358979 / 180 'ラジアンに変換
                            ' The deltas are taken as start minus end, and Draw_m.CreateRad turns
                            ' them into the line's angle in radians.
                            sh = EtDrawDataElement.X1 - EtDrawDataElement.X2
                            shlenght = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
                            fluteDir = Draw_m.CreateRad(sh, shlenght) '入力ルートの傾き角度

                            'フルート方向　主走査が右原点と左下原点の場合+90度する
                            If CFGFileData.Config.Origin = 1 Or CFGFileData.Config.Origin = 2 Then
                                fluteDir = fluteDir + 3.14159265358979 / 2
                            End If

                            'フルート方向が逆の場合は+90度する
                            If INIFileData.OutputSetting.FluteDirection = 0 Then
                                fluteDir = fluteDir + 3.14159265358979 / 2 '+90
                            End If

                            ' After the quarter-turn shifts, the angle is brought back into 0 to
                            ' 2π so the window test below can use fixed bounds.
                            If fluteDir < 0.0# Then
                                fluteDir = fluteDir + 2 * 3.14159265358979 '0度以下になった場合+360度する
                            End If

                            If fluteDir > 2 * 3.14159265358979 Then
                                fluteDir = fluteDir - 2 * 3.14159265358979 '360度以上になった場合-360度する
                            End If
                            '

                            fluteRadHigh1 = CInt((3.14159265358979 - fluteRAD) * 1000) / 1000   '小数点3位で丸め
                            ' The flute windows are ±fluteRAD around 0, π and 2π, with all values
                            ' rounded to three decimals. Example: FluteDeg 10 gives fluteRAD
                            ' 0.175, so a direction of 3.1 lies within [2.967, 3.316] and
                            ' qualifies.
                            fluteRadHigh2 = CInt((3.14159265358979 + fluteRAD) * 1000) / 1000
                            fluteRadLow1 = CInt((2 * 3.14159265358979 - fluteRAD) * 1000) / 1000
                            fluteRAD = CInt(fluteRAD * 1000) / 1000   '小数点3位で丸め
                            fluteDir = CInt(fluteDir * 1000) / 1000   '小数点3位で丸め

                            ' A line turns flute output on only when its direction falls in one of
                            ' the windows and its length is greater than FluteMinLine.
                            If 0 <= fluteDir And fluteDir <= fluteRAD Or fluteRadHigh1 <= fluteDir And fluteDir <= fluteRadHigh2 Or fluteRadLow1 <= fluteDir And fluteDir <= 2 * 3.14159265358979 Then
                                minLine = CFGFileData.Config.FluteMinLine
                                '直線長さ
                                linelenght = Math.Sqrt((EtDrawDataElement.X2 - EtDrawDataElement.X1) ^ 2 + (EtDrawDataElement.Y2 - EtDrawDataElement.Y1) ^ 2)

                                If linelenght > minLine Then
                                    fluteSwitch = True

                                End If
                            End If

                        End If
                    End If

                Else
                    ' While pCombCheckFlag is set, the flute test is skipped and EsComBuf is
                    ' emptied before the line command is built.
                    EsComBuf = ""
                End If

                'フルートピッチ  2004/01/14
                'かつ、ラインがフルートの条件だったら
                If fluteSwitch = True Then
                    ' A flute line is sent in this order: flute pressure (or flute cutter depth)
                    ' and flute speed, then the line command, then the element's normal pressure
                    ' (or depth) and speed. The settings therefore return to normal after this one
                    ' line. The tool's PressSet chooses between pressure and cutter length.
                    If tool.PressSet Then
                        MakePressString(NowCutCondition_grdCondSet.FlutePress, "CUT")
                        strTmp = strTmp + EsComBuf
                        MakeSpeedString(NowCutCondition_grdCondSet.FluteSpeed, "CUT")
                        strTmp = strTmp + EsComBuf

                        ConvValue(CFGFileData.Command.LINE)
                        strTmp = strTmp + EsComBuf

                        MakePressString(NowCondition(ElCounter).Press, "CUT")
                        strTmp = strTmp + EsComBuf
                        MakeSpeedString(NowCondition(ElCounter).Speed, "CUT")
                        strTmp = strTmp + EsComBuf
                        EsComBuf = strTmp
                    Else
                        CutterLengthSet(NowCutCondition_grdCondSet.FluteZPos, getToolSPFromResID(NowCondition(ElCounter).PenNo))
                        strTmp = strTmp + EsComBuf

                        MakeSpeedString(NowCutCondition_grdCondSet.FluteSpeed, "CUT")
                        strTmp = strTmp + EsComBuf

                        ConvValue(CFGFileData.Command.LINE)
                        strTmp = strTmp + EsComBuf

                        CutterLengthSet(NowCondition(ElCounter).CutDown, getToolSPFromResID(NowCondition(ElCounter).PenNo))
                        strTmp = strTmp + EsComBuf

                        MakeSpeedString(NowCondition(ElCounter).Speed, "CUT")
                        strTmp = strTmp + EsComBuf
                        EsComBuf = strTmp
                    End If
                Else
                    ' Without flute output, EsComBuf holds only the line command from ConvValue.
                    ConvValue(CFGFileData.Command.LINE)
                End If

                '2004/02/04
                'Ｖカット距離優先モードに処理優先順位について注意
                If pCombCommandFlag Then
                    ConvValue(CFGFileData.Command.LINE)
                End If


                '終点設定
                i = EndX    '2018/10/11
                ' EndX, EndY, iStartX and iStartY are locals, so they start at 0 on every call. i,
                ' j, k, iX, iY and iy1 save the end-point state so that the V-cut branch below can
                ' restore it.
                j = EndY
                k = iStartX
                iX = iStartY
                iY = ErEndX
                Dim iy1 As Double = ErEndY

                ' The previous element's end, taken from ErEndX/ErEndY, becomes EndX/EndY. This
                ' element's end is then stored in ErEndX/ErEndY for the next call. The same-point
                ' test later compares this element's start with EndX/EndY.
                EndX = ErEndX
                EndY = ErEndY

                If pCombCommandFlag Then
                    ' A pending combined command starts from tmpX/tmpY instead of the element's
                    ' first point, and both comb flags are cleared.
                    iStartX = tmpX
                    iStartY = tmpY
                    pCombCheckFlag = False
                    pCombCommandFlag = False
                Else
                    iStartX = EtDrawDataElement.X1
                    iStartY = EtDrawDataElement.Y1
                End If
                ErEndX = EtDrawDataElement.X2
                ErEndY = EtDrawDataElement.Y2
                '2018/10/11
                If CFGFileData.Config.VCut And VCutConditionOutput And VCutMinLine Then
                    ' When the VCut configuration, VCutConditionOutput and VCutMinLine are all
                    ' set, every end-point update above is undone, so ErEndX/ErEndY keep the
                    ' previous element's end.
                    EndX = i
                    EndY = j
                    iStartX = k
                    iStartY = iX
                    ErEndX = iY
                    ErEndY = iy1
                End If
            '円弧の場合
            Case 2
                '2018.07.20------------------------------------------------------------
                'CFS_ES専用
                If VB.Left(INIFileData.Plotter.UsePlotter, intCount) = "cfs" Then
                    'ヘンシン（変速）
                    '圧、速度計算の前にcutterの長さを設定する
                    HenshinArc()
                End If
                '------------------------------------------------------------

                'Y方向変換
                '速度設定（円弧。変速） 2004/03/03
                If NowCutCondition_grdCondSet.ArcCutSpeedFlag = True Then
                    ' With ArcCutSpeedFlag set, the arc command is placed between the arc speed
                    ' and the element's normal speed, the same way flute lines are handled.
                    MakeSpeedString(NowCutCondition_grdCondSet.ArcCutSpeed, "CUT")
                    strTmp = strTmp + EsComBuf
                    ConvValue(CFGFileData.Command.ARC)
                    strTmp = strTmp + EsComBuf
                    MakeSpeedString(NowCondition(ElCounter).Speed, "CUT")
                    strTmp = strTmp + EsComBuf
                    EsComBuf = strTmp
                Else
                    ConvValue(CFGFileData.Command.ARC)
                End If

                '終点設定
                EndX = ErEndX
                EndY = ErEndY
                ' The arc end is found by rotating the start point about (X2, Y2) by angle
                ' degrees. Example: start (10, 0), centre (0, 0) and angle 90 give a rotated
                ' offset of about (0, 10), so ErEndX/ErEndY become about (0, 10).
                iStartX = EtDrawDataElement.X1 - EtDrawDataElement.X2
                iStartY = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
                iEndX = iStartX * Math.Cos(EtDrawDataElement.angle * 3.14159265 / 180) - iStartY * Math.Sin(EtDrawDataElement.angle * 3.14159265 / 180)
                iEndY = iStartX * Math.Sin(EtDrawDataElement.angle * 3.14159265 / 180) + iStartY * Math.Cos(EtDrawDataElement.angle * 3.14159265 / 180)
                ErEndX = iEndX + EtDrawDataElement.X2
                ErEndY = iEndY + EtDrawDataElement.Y2
                iStartX = EtDrawDataElement.X1
                iStartY = EtDrawDataElement.Y1
            '円の場合
            Case 3
                'Y方向変換
                'ヘンシン(変速)
                '2014/02/05
                If VB.Left(INIFileData.Plotter.UsePlotter, intCount) = "cfs" Then
                    ' For cfs models, the radius held in angle is corrected: TextIndex 1 subtracts
                    ' ErCurrentSayu and any other value adds it, and ErCurrentZengo is then
                    ' combined in as a hypotenuse. Example: radius 10, Sayu 0.3, Zengo 0.4 and
                    ' TextIndex 2 give sqrt(10.3² + 0.4²) ≈ 10.308.
                    If EtDrawDataElement.TextIndex = 1 Then
                        EtDrawDataElement.angle = EtDrawDataElement.angle - ErCurrentSayu
                    Else
                        EtDrawDataElement.angle = EtDrawDataElement.angle + ErCurrentSayu
                    End If
                    EtDrawDataElement.angle = Math.Sqrt((EtDrawDataElement.angle * EtDrawDataElement.angle + ErCurrentZengo * ErCurrentZengo))
                End If

                '終点設定
                EndX = ErEndX
                EndY = ErEndY
                ' The element itself is rewritten as a full-turn arc. The old first point moves to
                ' (X2, Y2), the start moves left by the radius, and angle becomes -360 or 360
                ' according to TextIndex. Later readers of EtDrawDataElement see these rewritten
                ' values, and the start and end points are equal.
                EtDrawDataElement.X2 = EtDrawDataElement.X1
                EtDrawDataElement.Y2 = EtDrawDataElement.Y1
                EtDrawDataElement.X1 = EtDrawDataElement.X1 - Math.Abs(EtDrawDataElement.angle)
                iStartX = EtDrawDataElement.X1
                iStartY = EtDrawDataElement.Y1
                ErEndX = EtDrawDataElement.X1
                ErEndY = EtDrawDataElement.Y1
                If EtDrawDataElement.TextIndex = 1 Then
                    EtDrawDataElement.angle = -360 'ヘンシン(変速) 2014/02/05
                Else
                    EtDrawDataElement.angle = 360 'ヘンシン(変速) 2014/02/05
                End If

                '速度設定（円。変速） 2004/03/03
                If NowCutCondition_grdCondSet.ArcCutSpeedFlag = True Then
                    MakeSpeedString(NowCutCondition_grdCondSet.ArcCutSpeed, "CUT")
                    strTmp = strTmp + EsComBuf
                    ' In milling with the drill flag, the circle is sent through CondDrill with
                    ' the line command instead of the circle command. ConvOverCircle runs only
                    ' when CircleOverCut equals 390.
                    If EfMillingModel And NowCutCondition_grdCondSet.mDrillFlag Then
                        CondDrill(CFGFileData.Command.LINE)
                    Else
                        ConvValue(CFGFileData.Command.CIRCLE)
                        If NowCutCondition_grdCondSet.CircleOverCut = 390 Then
                            ConvOverCircle()
                        End If
                    End If
                    strTmp = strTmp + EsComBuf
                    MakeSpeedString(NowCondition(ElCounter).Speed, "CUT")
                    strTmp = strTmp + EsComBuf
                    EsComBuf = strTmp

                Else
                    If EfMillingModel And NowCutCondition_grdCondSet.mDrillFlag Then
                        CondDrill(CFGFileData.Command.LINE)
                    Else
                        ConvValue(CFGFileData.Command.CIRCLE)
                        If NowCutCondition_grdCondSet.CircleOverCut = 390 Then
                            ConvOverCircle()
                        End If
                    End If
                End If

            Case 4 '未使用
                ' Ellipses get only the ConvValue command, with no speed wrapping and no end-point
                ' update.
                ConvValue(CFGFileData.Command.ELLIPSE)

            Case 5
                '2008/11/04
                'プレビュー画面にて表示されているコメントなら
                EsComBuf = ""       '無効文字列クリア

            'Case Spline Option Command
            Case 6
                ' The spline command is built only when EbSplineValue is 1, and the flag is then
                ' reset. In both branches EsComBuf is emptied, so the element adds no text of its
                ' own.
                If (EbSplineValue = 1) Then
                    '2023/08/25 ファンクションコード定義構造体へ切り替え

                    Spline.SplineCommandMake()   ' 2023/11/17 開発言語をVB.Net へ移行
                    EbSplineValue = 0
                    EsComBuf = ""
                Else
                    EsComBuf = ""
                End If

            Case 7
                '2005/04/27
                ';%処理（１）    「両面テープ・スタンディング・バックカットの条件出力画面」の
                '               ・加工条件の「切削条件」が＜実線＞部分のはじめのコマンドことを有効にする
                If pBackCutModeFlag = True Then
                    ' In back-cut mode, comment elements are skipped entirely and EsComBuf is left
                    ' unchanged.
                    Exit Sub
                End If

                '-------------------------------------------------------------------------------------------'
                '   	    ・Name  : CommentProccess.PlotComment  2008/09/30 '
                '　機能詳細：
                '　        　指定場所へプロッタコメント出力
                '-------------------------------------------------------------------------------------------'

                'プレビュー画面にて表示されているコメントなら
                CommentProccess.PlotComment(EtDrawDataElement.TextIndex)

                EsComBuf = ""       '無効文字列クリア

        Case Else
                ' An unknown type shows a warning containing the type number and produces no
                ' command.
                MsgBox(My.Resources.str1183 & EtDrawDataElement.uiType & ")", MsgBoxStyle.Exclamation, My.Resources.str1184)
                EsComBuf = ""       '無効文字列クリア
        End Select

        '2004/02/04 V Cutの処理順位
        '幅を持っているものはなし
        If VCutConditionOutput = False Then
            ' Repeated points are checked only when no V-cut condition output is active. A line,
            ' arc or circle counts as repeated when its start lies strictly within SamePointWidth
            ' of EndX/EndY on both axes. Example: width 0.01 and previous end (5, 5) match a start
            ' of (5.004, 4.998) but not (5.02, 5).
            Select Case EtDrawDataElement.uiType
                '直線
                Case 1
                    '2つ目以降の同一点直線はじく
                    '2018/10/11
                    If iStartX + INIFileData.Other.SamePointWidth > EndX And _
                        iStartX - INIFileData.Other.SamePointWidth < EndX And _
                        iStartY + INIFileData.Other.SamePointWidth > EndY And _
                        iStartY - INIFileData.Other.SamePointWidth < EndY Then
                        '同一点直線はじく時速度変更がされているなら
                        'フルートのときも同様のはじき方をする
                        If fluteSwitch = True Then
                            ' For a flute line, the removed command is the one starting at the
                            ' first "PU", up to and including its semicolon. The flute pressure or
                            ' depth and speed before it are kept.
                            strTmp = EsComBuf
                            intTmp = 0
                            intTmp = InStr(strTmp, "PU") - 1
                            EsComBuf = VB.Left(EsComBuf, intTmp)
                            strTmp = VB.Right(strTmp, Len(strTmp) - intTmp)
                            strTmp = VB.Right(strTmp, Len(strTmp) - InStr(strTmp, ";"))
                            EsComBuf = EsComBuf + strTmp
                        Else
                            ' The first command, up to and including its semicolon, is dropped.
                            ' Example: "PU1,2;PD3,4;" becomes "PD3,4;".
                            EsComBuf = VB.Right(EsComBuf, Len(EsComBuf) - InStr(EsComBuf, ";"))
                        End If

                    End If
                '2003/12/24
                Case 2, 3 '円弧と円の場合
                    '2つ目以降の同一点をはじく。
                    '速度設定（円弧。変速） 2004/03/03

                    If NowCutCondition_grdCondSet.ArcCutSpeedFlag = True Then
                        If iStartX + INIFileData.Other.SamePointWidth > EndX And _
                            iStartX - INIFileData.Other.SamePointWidth < EndX And _
                            iStartY + INIFileData.Other.SamePointWidth > EndY And _
                            iStartY - INIFileData.Other.SamePointWidth < EndY Then
                            ' With arc speed wrapping, the first command (the speed setting) is
                            ' saved in strTmp, the command after it is dropped, and the rest is
                            ' joined back on.
                            strTmp = VB.Left(EsComBuf, InStr(EsComBuf, ";"))
                            EsComBuf = VB.Right(EsComBuf, Len(EsComBuf) - InStr(EsComBuf, ";"))
                            EsComBuf = VB.Right(EsComBuf, Len(EsComBuf) - InStr(EsComBuf, ";"))
                            EsComBuf = strTmp + EsComBuf
                        End If
                    Else
                        If iStartX + INIFileData.Other.SamePointWidth > EndX And _
                            iStartX - INIFileData.Other.SamePointWidth < EndX And _
                            iStartY + INIFileData.Other.SamePointWidth > EndY And _
                            iStartY - INIFileData.Other.SamePointWidth < EndY Then
                            ' Without speed wrapping, the first command is dropped in the same way
                            ' as for a plain line.
                            EsComBuf = VB.Right(EsComBuf, Len(EsComBuf) - InStr(EsComBuf, ";"))
                        End If

                    End If
            End Select
        End If

        fluteSwitch = False

    End Sub


End Module
