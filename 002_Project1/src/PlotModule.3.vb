' Turns drawing elements into plotter command strings and sends them to the plotter or to a plot
' file. Command templates from the configuration are split on %, and each token's three-letter
' code is replaced by a coordinate or angle of the current element. ConvValue, CondDrill and
' ConvOverCircle read EtDrawDataElement, while ConvValueDivi reads EtDrawDataElementDivi; values
' are scaled by ErMultiple and rounded to tenths. Each builder leaves its result in the shared
' EsComBuf, which callers pass to PlotCtrl to write over a serial, LAN or USB link, or as a line
' to ElPltFile when EfFile is set. ReadPlotterConfig has to run first, because it lowercases the
' plotter name that is matched against "cfs" and fills the EiTool table that MakePlotStringDivi
' indexes.
Imports System.IO.Ports
Partial Module PlotModule


#Region "プロット指令文作成（分割）"
    '----------------------------------------------
    '   プロット指令文作成（分割）
    '----------------------------------------------
    Public Sub MakePlotStringDivi()

        ' Chooses the arm offset pair made current for this element. Only a plotter whose name
        ' starts with cfs gets non-zero values, and the match is in lowercase, as
        ' ReadPlotterConfig stores the name. The values depend on the kind of the current tool.
        Select Case Left(INIFileData.Plotter.UsePlotter, 3)
            Case "cfs"
                ' Tool numbers are 1-based while EiTool is 0-based, so tool 1 reads EiTool(0).
                ' Kind 1 takes the ErHenshin pair, kind 2 takes the Low pair, and any other kind
                ' gives zero.
                If EiTool((ElNowToolNo) - 1) = 1 Then
                    ErCurrentZengo = ErHenshinZengo
                    ErCurrentSayu = ErHenshinSayu
                Else
                    If EiTool((ElNowToolNo) - 1) = 2 Then
                        ErCurrentZengo = ErHenshinZengoLow
                        ErCurrentSayu = ErHenshinSayuLow
                    Else
                        ErCurrentZengo = 0
                        ErCurrentSayu = 0
                    End If
                End If
            Case Else
                ErCurrentZengo = 0
                ErCurrentSayu = 0
        End Select

        ' DiviOri is the start of the new element and DiviEnd is where the previous element ended;
        ' they feed the same-point test at the end.
        Dim DiviEndX As Double
        Dim DiviOriX As Double
        Dim DiviEndY As Double
        Dim DiviOriY As Double


        ' Type 1 is a straight line and type 2 an arc. For a cfs plotter the element's position is
        ' first recalculated by HenshinLine or HenshinArc, then ConvValueDivi fills EsComBuf from
        ' the LINE or ARC template.
        Select Case EtDrawDataElementDivi.uiType
            Case 1
                Select Case Left(INIFileData.Plotter.UsePlotter, 3)
                    Case "cfs"

                        'アーム変幻を考慮した直線位置の再計算
                        HenshinLine()
                End Select
                'コマンド文字列の作成
                ConvValueDivi(CFGFileData.Command.LINE)
                ' ErEndX/ErEndY still hold the end of the previous element here. They are saved
                ' before being overwritten with this line's end (X2,Y2), so the next call compares
                ' against this element.
                DiviEndX = ErEndX
                DiviEndY = ErEndY
                DiviOriX = EtDrawDataElementDivi.X1
                DiviOriY = EtDrawDataElementDivi.Y1
                ErEndX = EtDrawDataElementDivi.X2
                ErEndY = EtDrawDataElementDivi.Y2
            Case 2
                Select Case Left(INIFileData.Plotter.UsePlotter, 3)
                    Case "cfs"

                        'アーム変幻を考慮した円弧位置の再計算
                        HenshinArc()
                End Select
                'コマンド文字列の作成
                ConvValueDivi(CFGFileData.Command.ARC)
                ' As for lines, the previous end is captured first; the arc's own end is not
                ' stored in the element, so it is derived below.
                DiviEndX = ErEndX
                DiviEndY = ErEndY
                Dim DiviX As Double
                Dim DiviY As Double
                Dim tempX As Double
                Dim tempY As Double
                ' The arc end is the start (X1,Y1) rotated about the pivot (X2,Y2) by angle
                ' degrees, counter-clockwise for positive angles. Example: start (10,0), pivot
                ' (0,0) and angle 90 give DiviX=10, DiviY=0, tempX≈0 and tempY=10, so the end is
                ' (0,10).
                DiviX = EtDrawDataElementDivi.X1 - EtDrawDataElementDivi.X2
                DiviY = EtDrawDataElementDivi.Y1 - EtDrawDataElementDivi.Y2
                tempX = DiviX * Math.Cos(EtDrawDataElementDivi.angle * 3.14159265 / 180) - DiviY * Math.Sin(EtDrawDataElementDivi.angle * 3.14159265 / 180)
                tempY = DiviX * Math.Sin(EtDrawDataElementDivi.angle * 3.14159265 / 180) + DiviY * Math.Cos(EtDrawDataElementDivi.angle * 3.14159265 / 180)
                ErEndX = tempX + EtDrawDataElementDivi.X2
                ErEndY = tempY + EtDrawDataElementDivi.Y2

                DiviOriX = EtDrawDataElementDivi.X1
                DiviOriY = EtDrawDataElementDivi.Y1
            ' Any other type is reported with its type number and produces no command text.
            Case Else
                MsgBox(My.Resources.str1183 & CStr(EtDrawDataElementDivi.uiType) & ")", MsgBoxStyle.Exclamation, My.Resources.str1184)
                EsComBuf = ""
        End Select
        Select Case EtDrawDataElementDivi.uiType

            Case 1, 2, 3
                ' If the new start lies strictly within SamePointWidth of the previous end on both
                ' axes, everything up to and including the first semicolon is removed from
                ' EsComBuf, so a chained element drops its leading command. Example: with width
                ' 0.1, previous end (10,20) and new start (10.05,20), the start is inside, and a
                ' buffer A;B;C; becomes B;C;. A buffer without a semicolon is left as it is.
                If (DiviOriX + INIFileData.Other.SamePointWidth > DiviEndX) And (DiviOriX - INIFileData.Other.SamePointWidth < DiviEndX) And (DiviOriY + INIFileData.Other.SamePointWidth > DiviEndY) And (DiviOriY - INIFileData.Other.SamePointWidth < DiviEndY) Then
                    EsComBuf = Right(EsComBuf, Len(EsComBuf) - InStr(EsComBuf, ";"))
                End If
        End Select

    End Sub
#End Region

#Region "プロット機器制御"
    '------------------------------------------------------------------------------
    '   プロット機器制御
    '   返り値 True=正常終了    False=異常終了
    '------------------------------------------------------------------------------
    Public Function PlotCtrl(ByRef sWriteBuff As String) As Boolean

        ' Any runtime error in the sending code jumps to PlotCtrl_Error, which reports it and
        ' returns False.
        On Error GoTo PlotCtrl_Error

        ' An empty buffer, such as one cleared by a builder that produced nothing, counts as
        ' success without touching the port or the file.
        If sWriteBuff = "" Then Return True

        ' EfFile selects the destination: False sends to the connected device according to
        ' PortType, and True writes to the open plot file.
        If EfFile = False Then
            Select Case INIFileData.Communication.PortType
                Case "Serial"
                    Dim pError As Integer

                    pError = 0
                    ' With handshake on, GetXonSignal is called whenever GetXoffSignal returns
                    ' True, and this happens before any data is written.
                    If INIFileData.Communication.HandShake Then
                        If GetXoffSignal() Then GetXonSignal()
                    End If
                    Dim write As Boolean
                    ' The whole buffer is written through ElUsePortHandle; a False result shows
                    ' the unsent text and returns False.
                    write = ComWrite(ElUsePortHandle, sWriteBuff, Len(sWriteBuff), pError)
                    If Not write Then
                        MsgBox(My.Resources.str1185 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1186)
                        Return False
                    End If


                ' LAN and USB follow the same rule: a False from the write helper reports the
                ' buffer and returns False.
                Case "LAN"
                    If LANWrite(Len(sWriteBuff), sWriteBuff) = False Then
                        MsgBox(My.Resources.str1185 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1186)
                        Return False
                    End If
                Case "USB"
                    If USBWrite(Len(sWriteBuff), sWriteBuff) = False Then
                        MsgBox(My.Resources.str1185 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1186)
                        Return False
                    End If
                ' An unknown PortType counts as a failure instead of silently skipping the data.
                Case Else
                    MsgBox(My.Resources.str1187, MsgBoxStyle.Critical, My.Resources.str1188)
                    Return False
            End Select

        Else
            ' PrintLine writes the buffer plus a line break to file number ElPltFile, so each call
            ' becomes one line of the file.
            PrintLine(ElPltFile, sWriteBuff)
        End If
        ' Returning here keeps successful calls from falling into the error handler below.
        Return True

PlotCtrl_Error:
        ' The message names the error and the unsent buffer; its wording differs only by whether a
        ' file or a device was the target.
        PlotCtrl = False
        If EfFile = False Then
            MsgBox(My.Resources.str1189 & Err.Description & vbCrLf & My.Resources.str1191 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1188)
        Else
            MsgBox(My.Resources.str1190 & Err.Description & vbCrLf & My.Resources.str1191 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1188)
        End If
    End Function
#End Region

#Region "シリアルポート設定"
    '-------------------------------------------------------------------------------
    '   シリアルポート設定
    '   スピード、パリティーチェック、データビット、ストップビットの設定
    '   ハンドシェイク設定
    '-------------------------------------------------------------------------------
    Private Function PortSetting(ByVal lHcom As IntPtr, ByVal iBaudRate As Integer, ByVal bDataBit As Byte, ByVal bStopBit As Byte, ByVal bParity As Byte, ByVal bHandShake As Boolean) As Boolean

        ' bRet stays False unless all three API calls succeed; the first failing call shows its
        ' message and skips the remaining steps.
        Dim bRet As Boolean

        bRet = False
        ' The current state is read into the module-level tComDCB first, so fields not set here
        ' keep the port's existing values.
        If GetCommState(lHcom, tComDCB) = 0 Then
            MsgBox(My.Resources.str1192, MsgBoxStyle.Critical, "Port error")
        Else
            tComDCB.BaudRate = iBaudRate                    'ボーレート
            tComDCB.ByteSize = bDataBit                     'データビットサイズ
            tComDCB.Parity = bParity                        'パリティ設定
            tComDCB.StopBits = bStopBit                     'ストップビット
            tComDCB.XonChar = 17                            'XON(&H11)
            tComDCB.XoffChar = 19                           'XOFF(&H13)
            tComDCB.XonLim = 50                             'XONリミット文字数
            tComDCB.XoffLim = 200                           'XOFFリミット文字数
            ' Each flow-control byte is masked with And before the Or steps, so bits from the
            ' port's previous state cannot combine with the ones set here. The handshake branch
            ' then adds its own bits on top.
            tComDCB.fFlow1 = tComDCB.fFlow1 And 195
            tComDCB.fFlow2 = tComDCB.fFlow2 And 207
            tComDCB.fFlow1 = tComDCB.fFlow1 Or 32
            tComDCB.fFlow2 = tComDCB.fFlow2 Or 48
            If bHandShake Then                              'ハンドシェイク設定
                '               RTS/CTS
                tComDCB.fFlow1 = tComDCB.fFlow1 Or 128
                tComDCB.fFlow2 = tComDCB.fFlow2 Or 1
                '               XON/XOFF
                tComDCB.fFlow2 = tComDCB.fFlow2 Or 2
            Else
                tComDCB.fFlow1 = tComDCB.fFlow1 Or 4
                tComDCB.fFlow1 = tComDCB.fFlow1 Or 8
            End If
            ' SetCommState applies the edited block; a result of 0 means the driver refused it.
            If SetCommState(lHcom, tComDCB) = 0 Then
                MsgBox(My.Resources.str1194 & vbCrLf & My.Resources.str1195, MsgBoxStyle.Critical, "Port error")
            Else
                ' With ReadIntervalTimeout and the read multiplier at 0 and the read constant at
                ' 1, a read returns after about 1 ms with whatever has arrived. Writes get a fixed
                ' limit of about 1000 ms regardless of length, because the write multiplier is 0.
                tTimeout.ReadIntervalTimeout = 0
                tTimeout.ReadTotalTimeoutMultiplier = 0
                tTimeout.ReadTotalTimeoutConstant = 1
                tTimeout.WriteTotalTimeoutMultiplier = 0
                tTimeout.WriteTotalTimeoutConstant = 1000
                If SetCommTimeouts(lHcom, tTimeout) = 0 Then
                    MsgBox(My.Resources.str1170, MsgBoxStyle.Critical, "Port error")
                Else
                    bRet = True
                End If
            End If
        End If

        Return bRet

    End Function
#End Region

#Region "プロット解析命令(値)"
    '----------------------------------------------
    '   プロット解析命令(値)
    '---------------------------------------------
    Private Sub ConvValue(ByVal CommandString As String)

        ' Builds EsComBuf for EtDrawDataElement from a %-separated template. sStr(0) is copied as
        ' it is, and each later token begins with a three-letter code that is replaced by a value,
        ' with the token's remaining characters copied after it.
        Dim iErPoint As Short
        Dim sStr(20) As String
        Dim X As Double
        Dim Y As Double
        Dim rf As Double
        Dim iErCount1 As Double
        Dim rfCos As Double
        Dim iErCount2 As Double
        Dim rfSin As Double
        Dim iUncodePoin As Short
        Dim iVCutChkData As Short
        Dim rDeff As Double
        Dim sCommandString As String
        Dim bErVCutMinLine As Boolean

        '   VCutをカットラインへの書き込み先頭に追加
        sCommandString = CommandString
        ' In V-cut output mode only line elements (type 1) produce text; any other type leaves an
        ' empty buffer, which PlotCtrl skips.
        If CFGFileData.Config.VCut = True And VCutConditionOutput = True And EtDrawDataElement.uiType <> 1 Then
            EsComBuf = ""
        Else
            If CFGFileData.Config.VCut = True And VCutConditionOutput = True Then
                '   最小Vカット幅以下の場合はカット処理をしないようにする。ちょっとだけVカットされるものへの対処処理
                VCutMinLine = False
                ' Lines shorter than the minimum from VCutMinLng, which is held as a Short, are
                ' not cut: VCutMinLine is set and the buffer emptied. Example: a line from (0,0)
                ' to (3,4) has length 5, so a minimum of 6 suppresses it.
                iVCutChkData = VCutMinLng()
                rDeff = Math.Sqrt((EtDrawDataElement.X2 - EtDrawDataElement.X1) ^ 2 + (EtDrawDataElement.Y2 - EtDrawDataElement.Y1) ^ 2)
                If rDeff < iVCutChkData Then
                    VCutMinLine = True
                    EsComBuf = ""
                    Exit Sub
                End If
                '   カット説明はここで記述するように仕様上決まっている（RS3などの場合）
                If TraceOutputMode = False Then
                    ' Outside trace mode the cut conditions are built and sent at once through
                    ' PlotCtrl, and the VCUT template replaces the one passed in. Trace mode draws
                    ' the line with the LINE template instead.
                    VCutConditionSet()
                    PlotCtrl(EsComBuf)
                    sCommandString = CFGFileData.Command.VCUT
                Else
                    sCommandString = CFGFileData.Command.LINE
                End If
            End If

            GetToken(sCommandString, "%", sStr, iErPoint)

            ' (X,Y) is the start relative to (X2,Y2) and rf is its length; the X03/Y03 and X12/Y12
            ' codes rotate this vector about (X2,Y2).
            X = EtDrawDataElement.X1 - EtDrawDataElement.X2
            Y = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
            rf = Math.Sqrt(X * X + Y * Y)

            If rf = 0.0# Then rfCos = 0.0# Else rfCos = X / rf

            ' The buffer is rebuilt from empty, so the condition text sent above is not repeated
            ' in the cut command.
            EsComBuf = ""
            EsComBuf = EsComBuf & sStr(0)
            For iUncodePoin = 1 To iErPoint - 1
                Select Case Left(sStr(iUncodePoin), 3)
                    Case "X01"              '       処理開始点
                        ' Coordinates are scaled by ErMultiple and rounded to tenths with CInt,
                        ' which rounds halves to even, and Str adds a leading space for
                        ' non-negative values. Example: X1=1.2345 with ErMultiple=10 gives 123.45,
                        ' CInt gives 123, and the text is " 12.3". When pCombCommandFlag is set,
                        ' the start comes from tmpX/tmpY instead of the element.
                        If pCombCommandFlag = True Then
                            EsComBuf = EsComBuf & Str(CInt(tmpX * ErMultiple * 10) / 10)
                        Else
                            EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.X1 * ErMultiple * 10) / 10)
                        End If
                    Case "X02"              '       処理終了点
                        EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.X2 * ErMultiple * 10) / 10)
                    Case "Y01"              '       処理開始点
                        If pCombCommandFlag = True Then
                            EsComBuf = EsComBuf & Str(CInt(tmpY * ErMultiple * 10) / 10)
                        Else
                            EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.Y1 * ErMultiple * 10) / 10)
                        End If
                    Case "Y02"              '       処理終了点
                        EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.Y2 * ErMultiple * 10) / 10)
                    ' KEI scales the angle like a coordinate, while ANG writes it in degrees
                    ' truncated toward zero to two decimals; for example, 45.678 gives 45.67.
                    Case "KEI"              '       円弧角
                        EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.angle * ErMultiple * 10) / 10)
                    Case "ANG"                         '       円弧角度
                        EsComBuf = EsComBuf & Str(Fix(EtDrawDataElement.angle * 100) / 100)
                    Case "X03"
                        ' rfSin is the direction angle of (X,Y). Atan of Y/X gives -90 to 90
                        ' degrees, and both branches add pi when X is negative, which covers the
                        ' left half-plane; X=0 is taken as plus or minus 90 degrees. Example: X=-1
                        ' and Y=1 give Atan(-1)=-pi/4, plus pi, which is 3pi/4.
                        If X = 0 Then
                            If Y > 0 Then rfSin = 1.570796326794895 Else rfSin = -1.570796326794895
                        Else
                            rfSin = Math.Atan(Y / X)
                        End If
                        If (X < 0 And Y >= 0) Then
                            rfSin = rfSin + 3.14159265358979
                        ElseIf (X < 0 And Y <= 0) Then
                            rfSin = rfSin + 3.14159265358979
                        End If
                        ' The arc end is (X2,Y2) plus rf along the direction turned by the element
                        ' angle. Y03 reuses the rfSin computed here, so the template must place
                        ' X03 before Y03, and likewise X12 before Y12.
                        iErCount1 = rf * Math.Cos(rfSin + EtDrawDataElement.angle * 3.14159265358979 / 180.0#) + EtDrawDataElement.X2
                        EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)

                    Case "Y03"
                        iErCount1 = rf * Math.Sin(rfSin + EtDrawDataElement.angle * 3.14159265358979 / 180.0#) + EtDrawDataElement.Y2
                        EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)
                    Case "X12"              '       円弧中点座標
                        If X = 0 Then
                            If Y > 0 Then rfSin = 1.570796326794895 Else rfSin = -1.570796326794895
                        Else
                            rfSin = Math.Atan(Y / X)
                        End If
                        If (X < 0 And Y >= 0) Then
                            rfSin = rfSin + 3.14159265358979
                        ElseIf (X < 0 And Y <= 0) Then
                            rfSin = rfSin + 3.14159265358979
                        End If
                        ' X12/Y12 use half the angle, which gives the point midway along the arc.
                        ' Example: start (10,0) about (0,0) with angle 90 gives (7.07,7.07), which
                        ' is written as 70.7 on each axis with ErMultiple 10.
                        iErCount1 = rf * Math.Cos(rfSin + EtDrawDataElement.angle / 2 * 3.14159265358979 / 180.0#) + EtDrawDataElement.X2
                        EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)

                    Case "Y12"              '       円弧中点座標
                        iErCount2 = rf * Math.Sin(rfSin + EtDrawDataElement.angle / 2 * 3.14159265358979 / 180.0#) + EtDrawDataElement.Y2
                        EsComBuf = EsComBuf & Str(CInt(iErCount2 * ErMultiple * 10) / 10)
                End Select
                ' After the code, the rest of the token is appended verbatim; codes not handled
                ' above are dropped, and only this rest is kept.
                EsComBuf = EsComBuf & Right(sStr(iUncodePoin), Len(sStr(iUncodePoin)) - 3)
            Next iUncodePoin
        End If

    End Sub
#End Region

#Region "プロット解析命令（値）・円弧の場合の挿入用"
    '----------------------------------------------
    '   プロット解析命令(値)
    '---------------------------------------------
    Private Sub ConvValueDivi(ByRef CommandString As String)

        ' Performs the same token expansion as ConvValue but for EtDrawDataElementDivi, without
        ' the V-cut handling or the tmpX/tmpY start. MakePlotStringDivi calls it with the LINE or
        ' ARC template and then trims the result.
        Dim iErPoint As Short
        Dim sStr(20) As String
        Dim X As Double
        Dim Y As Double
        Dim rf As Double
        Dim iErCount1 As Double
        Dim rfCos As Double
        Dim rfSin As Double
        Dim iErCount2 As Double
        Dim iUncodePoin As Short

        GetToken(CommandString, "%", sStr, iErPoint)
        ' EsComBuf starts from the template's leading text, and whatever it held before is
        ' discarded.
        EsComBuf = sStr(0)
        X = EtDrawDataElementDivi.X1 - EtDrawDataElementDivi.X2
        Y = EtDrawDataElementDivi.Y1 - EtDrawDataElementDivi.Y2
        rf = Math.Sqrt(X * X + Y * Y)
        If rf = 0.0# Then rfCos = 0.0# Else rfCos = X / rf


        For iUncodePoin = 1 To iErPoint - 1
            Select Case Left(sStr(iUncodePoin), 3)
                Case "X01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElementDivi.X1 * ErMultiple * 10) / 10)
                Case "X02"              '       処理終了点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElementDivi.X2 * ErMultiple * 10) / 10)
                Case "Y01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElementDivi.Y1 * ErMultiple * 10) / 10)
                Case "Y02"              '       処理終了点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElementDivi.Y2 * ErMultiple * 10) / 10)
                Case "KEI"              '       円弧角
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElementDivi.angle * ErMultiple * 10) / 10)
                Case "ANG"                         '       円弧角度
                    EsComBuf = EsComBuf & Str(Fix(EtDrawDataElementDivi.angle * 100) / 100)
                Case "X03"
                    ' Uses the same quadrant handling as ConvValue; Y03 and Y12 rely on the rfSin
                    ' left by X03 or X12 earlier in the same template.
                    If X = 0 Then
                        If Y > 0 Then rfSin = 1.570796326794895 Else rfSin = -1.570796326794895
                    Else
                        rfSin = Math.Atan(Y / X)
                    End If
                    If (X < 0 And Y >= 0) Then
                        rfSin = rfSin + 3.14159265358979
                    ElseIf (X < 0 And Y <= 0) Then
                        rfSin = rfSin + 3.14159265358979
                    End If
                    iErCount1 = rf * Math.Cos(rfSin + EtDrawDataElementDivi.angle * 3.14159265358979 / 180.0#) + EtDrawDataElementDivi.X2
                    EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)

                Case "Y03"
                    iErCount1 = rf * Math.Sin(rfSin + EtDrawDataElementDivi.angle * 3.14159265358979 / 180.0#) + EtDrawDataElementDivi.Y2
                    EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)
                Case "X12"              '       円弧中点座標
                    If X = 0 Then
                        If Y > 0 Then rfSin = 1.570796326794895 Else rfSin = -1.570796326794895
                    Else
                        rfSin = Math.Atan(Y / X)
                    End If
                    If (X < 0 And Y >= 0) Then
                        rfSin = rfSin + 3.14159265358979
                    ElseIf (X < 0 And Y <= 0) Then
                        rfSin = rfSin + 3.14159265358979
                    End If
                    iErCount1 = rf * Math.Cos(rfSin + EtDrawDataElementDivi.angle / 2 * 3.14159265358979 / 180.0#) + EtDrawDataElementDivi.X2
                    EsComBuf = EsComBuf & Str(CInt(iErCount1 * ErMultiple * 10) / 10)

                Case "Y12"              '       円弧中点座標
                    iErCount2 = rf * Math.Sin(rfSin + EtDrawDataElementDivi.angle / 2 * 3.14159265358979 / 180.0#) + EtDrawDataElementDivi.Y2
                    EsComBuf = EsComBuf & Str(CInt(iErCount2 * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(sStr(iUncodePoin), Len(sStr(iUncodePoin)) - 3)
        Next iUncodePoin


    End Sub
#End Region

#Region "上抜き円プロット解析命令"
    '----------------------------------------------
    '   上抜き円プロット解析命令
    '----------------------------------------------
    Private Sub ConvOverCircle()
        ' Appends to EsComBuf instead of replacing it, so its text follows whatever was already
        ' built. The NOPENUPCIRCLE template is expanded at the element's second point (X2,Y2).
        Dim iErPoint As Short
        Dim sStr(20) As String
        Dim iUncodePoin As Short


        GetToken(CFGFileData.Command.NOPENUPCIRCLE, "%", sStr, iErPoint)

        EsComBuf = EsComBuf & sStr(0)
        For iUncodePoin = 1 To iErPoint - 1
            Select Case Left(sStr(iUncodePoin), 3)
                Case "X01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.X2 * ErMultiple * 10) / 10)
                Case "Y01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.Y2 * ErMultiple * 10) / 10)
                Case "ANG"
                    ' The ANG value is fixed at 30 degrees and negated when TextIndex is 1; the
                    ' element's own angle is not used.
                    If EtDrawDataElement.TextIndex = 1 Then
                        EsComBuf = EsComBuf & "-30"
                    Else
                        EsComBuf = EsComBuf & "30"

                    End If
            End Select
            EsComBuf = EsComBuf & Right(sStr(iUncodePoin), Len(sStr(iUncodePoin)) - 3)
        Next iUncodePoin
        ' The literal PU; closes the text with the HP-GL pen-up instruction after the circle.
        EsComBuf = EsComBuf & "PU;"
    End Sub
#End Region

#Region "ポイントプロット解析命令"
    '----------------------------------------------
    '   ポイントプロット解析命令
    '----------------------------------------------
    Private Sub CondDrill(ByVal CommandString As String)

        ' Builds a point command: both X codes and Y01 take the element's second point, and Y02 is
        ' that Y moved by 5 output units, so the template receives a short vertical segment.
        Dim iErPoint As Short
        Dim sStr(20) As String
        Dim X As Double
        Dim Y As Double
        Dim rf As Double
        Dim rfCos As Double
        Dim iUncodePoin As Short


        GetToken(CommandString, "%", sStr, iErPoint)

        X = EtDrawDataElement.X1 - EtDrawDataElement.X2
        Y = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
        rf = Math.Sqrt(X * X + Y * Y)
        If rf = 0.0# Then rfCos = 0.0# Else rfCos = X / rf
        EsComBuf = ""
        EsComBuf = EsComBuf & sStr(0)
        For iUncodePoin = 1 To iErPoint - 1
            Select Case Left(sStr(iUncodePoin), 3)
                Case "X01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.X2 * ErMultiple * 10) / 10)
                Case "X02"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.X2 * ErMultiple * 10) / 10)

                Case "Y01"              '       処理開始点
                    EsComBuf = EsComBuf & Str(CInt(EtDrawDataElement.Y2 * ErMultiple * 10) / 10)
                Case "Y02"              '       処理開始点
                    ' Y02 parses the rounded text back to a number and adds 5, and CStr drops the
                    ' leading space that Str would add. Example: Y2=2 with ErMultiple=40 gives "
                    ' 80" and then "85".
                    EsComBuf = EsComBuf & CStr(CDbl(Str(CInt(EtDrawDataElement.Y2 * ErMultiple * 10) / 10)) + 5)

            End Select
            EsComBuf = EsComBuf & Right(sStr(iUncodePoin), Len(sStr(iUncodePoin)) - 3)
        Next iUncodePoin
    End Sub
#End Region

#Region "プロットコントローラへの制御命令の確認"
    '-----------------------------------------------------------------------------------------------------
    '   プロットコントローラへの制御命令の確認
    '   パラメータ初期設定
    '   back ローカル  :      True ：正常終了     　False ：異常終了
    '------------------------------------------------------------------------------------------------------
    Private Function ReadPlotterConfig() As Boolean

        Dim sMyDocFolder As String
        Dim iToolNo As Short    '2001.11.26

        sMyDocFolder = EsMyDocFolder
        ' Trims one trailing backslash from the local copy of EsMyDocFolder, so abc\ becomes abc.
        If Microsoft.VisualBasic.Right(sMyDocFolder, 1) = "\" Then
            sMyDocFolder = Microsoft.VisualBasic.Left(sMyDocFolder, Microsoft.VisualBasic.Len(sMyDocFolder) - 1)
        End If

        ' The result stays False unless the last line runs; the final value is the negation of
        ' INIReadFirst.
        ReadPlotterConfig = False

        ' Resets the connection and current tool state: no port handle, tool 0, and power and
        ' speed at 0.
        ElUsePortHandle = IntPtr.Zero
        ElNowToolNo = 0
        ElNowPower = 0.0#
        ElNowSpeed = 0.0#

        ' The name is lowercased once here so that the Left(...,3) = "cfs" tests in
        ' MakePlotStringDivi match however the INI spells it.
        INIFileData.Plotter.UsePlotter = LCase(INIFileData.Plotter.UsePlotter)

        ErUserWidth = INIFileData.Plotter.UserWidth
        ErUserHeight = INIFileData.Plotter.UserHeight


        ' EiTool is resized to MaxToolNo entries and filled from the INI tool list, and
        ' MakePlotStringDivi reads it with a 1-based tool number. With MaxToolNo 0 the array is
        ' empty and the loop does not run.
        ReDim EiTool(0 To CFGFileData.Tool.MaxToolNo - 1)
        For iToolNo = 0 To CFGFileData.Tool.MaxToolNo - 1

            EiTool(iToolNo) = INIFileData.Plotter.Tool(iToolNo)
        Next

        ' Limits and accumulated draw lengths start again from zero on each call.
        ErHighLimit = 0.0#
        ErLowLimit = 0.0#

        ErHighDrawLength = 0
        ErLowDrawLength = 0

        ReadPlotterConfig = Not INIReadFirst

    End Function
#End Region

#Region "初期化した情報を書き込む"
    '------------------------------------------------------------------------------------------------------
    '   初期化した情報を書き込む
    '------------------------------------------------------------------------------------------------------
    Public Sub WriteInitializeInformation()
        Dim sMyDocFolder As String

        If bOpenWindow = False Then
        End If

        ' Trims one trailing backslash from a local copy, so abc\ becomes abc; EsMyDocFolder
        ' itself is unchanged.
        sMyDocFolder = EsMyDocFolder
        If Microsoft.VisualBasic.Right(sMyDocFolder, 1) = "\" Then
            sMyDocFolder = Microsoft.VisualBasic.Left(sMyDocFolder, Microsoft.VisualBasic.Len(sMyDocFolder) - 1)
        End If

    End Sub
#End Region


End Module
