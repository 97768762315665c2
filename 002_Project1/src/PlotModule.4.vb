' Builds plotter command strings and runs the plot sequence for the current drawing. Each command
' template from CFGFileData.Command is split on "%" by GetToken, and every piece after the first
' starts with a three-character placeholder that is replaced by a value, followed by the rest of
' the piece. The result is left in the shared EsComBuf for PlotCtrl or other callers to send.
' PlotOut resets the run flags and shows PlotFrm and then Sending. OutPlot counts elements, calls
' PlotPrep (port, init, scaling, vacuum, area) when the plotter is not yet initialised, runs the
' plot routine and sends the closing commands. ReadCFG and WriteCFG wrap the Win32 profile-string
' calls.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module PlotModule

    ''' <summary>
    ''' Returns False only when the Setup dialog leaves Err.Number at 1; in every other case it
    ''' returns True. DXF and other settings are read only when the plotter configuration loads on
    ''' the first try.
    ''' </summary>
    Public Function InitOperation() As Boolean
        If ReadPlotterConfig() = False Then
            ' Clears Err so the Err.Number test afterwards sees only errors raised while Setup was
            ' open.
            Err.Clear()
            Setup.ShowDialog()
            Setup.Dispose()
            ' The first-start Setup has been shown; later drawings do not open it again.
            INIReadFirst = False
            If Err.Number = 1 Then
                Err.Clear()
                Exit Function
            End If
        Else
            InitOperation = True
            Call ReadDXFConfig()
            Call ReadOtherConfig()
        End If
        InitOperation = True
    End Function

    '2004.6.22 ADD  Start
    Public Sub MakePressString(ByVal PressValue As Integer, ByVal sTool As String)
        Dim ReturnStr(20) As String
        Dim counter As Integer
        Dim n As Short
        Dim ToolIndex As Short
        Dim nTool As Short

        ' Returns -1 when the current condition's pen is not in the tool table; the base tool
        ' parameters then choose the template.
        ToolIndex = getToolIndexFromResID(NowCondition(ElCounter).PenNo)
        If ToolIndex <> -1 Then
            If CFGFileData.Tool.ToolData(ToolIndex).PressTypeG = True Then
                ' When the tool is not of type G and sTool is neither "CUT" nor "DRAW", no
                ' template is split: n stays 0, EsComBuf becomes an empty string and no
                ' placeholder is filled.
                Call GetToken(CFGFileData.Command.PRESS_G, "%", ReturnStr, n)
            Else
                Select Case sTool
                    Case "CUT"
                        Call GetToken(CFGFileData.Command.PRESS_LV, "%", ReturnStr, n)
                    Case "DRAW"
                        Call GetToken(CFGFileData.Command.PRESS_G, "%", ReturnStr, n)

                End Select
            End If
        Else
            If CFGFileData.Tool.BaseToolParam.PressTypeG = True Then
                Call GetToken(CFGFileData.Command.PRESS_G, "%", ReturnStr, n)
            Else
                Call GetToken(CFGFileData.Command.PRESS_LV, "%", ReturnStr, n)
            End If
        End If
        ' Example: the template "A%P01,B" splits into "A" and "P01,B". With PressValue 50 the
        ' result is "A 50,B", because Str puts a leading space before non-negative numbers.
        EsComBuf = ReturnStr(0)
        For counter = 1 To n - 1
            Select Case Left(ReturnStr(counter), 3)
                Case "P01"
                    EsComBuf = EsComBuf & Str(PressValue)
                Case "P02" 'Tool Data No.
                    Select Case sTool
                        Case "CUT"
                            EsComBuf = EsComBuf & Str(getToolSPFromResID(NowCondition(ElCounter).PenNo))
                        Case "DRAW"
                            If CFGFileData.Tool.ToolNameSelect = False Then
                                ' Writes the 1-based slot number of the first EiTool entry equal
                                ' to 9001. If no slot matches, nothing is written for the field.
                                For nTool = 0 To 5
                                    If EiTool(nTool) = 9001 Then
                                        ' & binds more loosely than +, so the slot number is added
                                        ' first and appended with no leading space, unlike the Str
                                        ' fields.
                                        EsComBuf = EsComBuf & nTool + 1
                                        Exit For
                                    End If
                                Next
                            Else
                                ' With tool names selected, the SPID of the first configured tool
                                ' named 9001 is written instead of a slot number.
                                For nTool = 0 To CFGFileData.Tool.NumberOfTool - 1
                                    '2004.5.24
                                    If CFGFileData.Tool.ToolData(nTool).Name = 9001 Then
                                        EsComBuf = EsComBuf & CFGFileData.Tool.ToolData(nTool).SPID
                                        Exit For
                                    End If
                                Next
                            End If
                        Case "MINR"
                            EsComBuf = EsComBuf & Str(NowCutCondition_grdCondSet.MinTool)
                    End Select
            End Select
            ' Appends whatever follows the three-character placeholder, including unrecognised
            ' placeholders, which pass through unchanged.
            EsComBuf = EsComBuf & Right(ReturnStr(counter), Len(ReturnStr(counter)) - 3)
        Next
        ' Records the pressure just formatted so later code can compare against the current
        ' setting.
        ElNowPower = PressValue
    End Sub
    Sub JokenSettei()

        ' A plotter must be chosen before conditions can be edited; otherwise a message is shown
        ' and nothing opens.
        If INIFileData.Plotter.UsePlotter = "" Then
            MsgBox(My.Resources.str1196, vbOKOnly)
            Exit Sub
        End If

        Dim dlgResult As System.Windows.Forms.DialogResult
        ' Plotter names beginning with "cg" use the CGOption dialog; all others use CondSet.
        If Microsoft.VisualBasic.Left(INIFileData.Plotter.UsePlotter, 2) = "cg" Then
            dlgResult = CGOption.ShowDialog
            CGOption.Close()
        Else
            dlgResult = CondSet.ShowDialog
            CondSet.Dispose()
        End If
        If dlgResult = System.Windows.Forms.DialogResult.Cancel Then
            Err.Clear()
        End If
    End Sub
    Sub GetTypeStr()
        Dim TypeStr1, TypeStr2 As String
    End Sub
    ''' <summary>
    ''' Rebuilds OrgText with every comma replaced by a dot, for example "1,5" becomes "1.5". Text
    ''' without commas is returned unchanged. At most 30 commas fit in ReturnStr.
    ''' </summary>
    Private Sub ConvertComma(ByRef OrgText As String, ByRef RetStr As String)
        Dim ReturnStr(30) As String
        Dim i, n As Short
        Call GetToken(OrgText, ",", ReturnStr, n)
        If n <= 1 Then
            RetStr = OrgText
        Else
            RetStr = ReturnStr(0)
            For i = 1 To n - 1
                RetStr = RetStr & "." & ReturnStr(i)
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Splits SeparateText on SeparateCharacter into ret(0)…ret(n-1) and returns the piece count in
    ''' n. Text without the separator gives n = 1 with the whole text. The caller's array must have
    ''' room for one more element than the number of separators.
    ''' </summary>
    Public Sub GetToken(ByRef SeparateText As String, ByRef SeparateCharacter As String, ByRef ret() As String, ByRef n As Short)

        Dim wwork, wwork2 As Short

        n = 0
        wwork2 = 0
        wwork = InStr(SeparateText, SeparateCharacter)
        Do Until wwork = 0
            ' Takes the characters between the previous separator at wwork2 (0 at the start) and
            ' the one found at wwork, excluding both.
            ret(n) = Mid(SeparateText, wwork2 + 1, (wwork - wwork2) - 1)
            wwork2 = wwork
            wwork = InStr(wwork2 + 1, SeparateText, SeparateCharacter)
            n = n + 1
        Loop
        ' Whatever follows the last separator becomes the final piece, so n is always at least 1.
        ret(n) = Right(SeparateText, Len(SeparateText) - wwork2)
        n = n + 1

    End Sub
    ''' <summary>
    ''' Fills the MOVE template with a target point. ID = 1 adds the drawing offsets first. "cfs"
    ''' plotters get one more unit on each axis. Both coordinates are then clamped to the user area
    ''' from 0 to UserWidth/UserHeight.
    ''' </summary>
    Public Sub MakeMoveRectStr(ByVal movex As Single, ByVal movey As Single, ByVal ID As Short)
        Dim wxlen, wylen As Single
        Dim i As Short
        Dim ExWorkx, ExWorky As Single
        Dim ReturnStr(20) As String
        Dim n As Short
        wxlen = INIFileData.Plotter.UserWidth
        wylen = INIFileData.Plotter.UserHeight
        If ID = 1 Then
            ExWorkx = movex + ErXoffset
            ExWorky = movey + ErYoffset
        Else
            ExWorkx = movex
            ExWorky = movey
        End If
        If Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then
            ExWorkx = ExWorkx + 1.0#
            ExWorky = ExWorky + 1.0#
        End If
        If ExWorkx > wxlen Then
            ExWorkx = wxlen
        ElseIf ExWorkx < 0 Then
            ExWorkx = 0
        End If
        If ExWorky > wylen Then
            ExWorky = wylen
        ElseIf ExWorky < 0 Then
            ExWorky = 0
        End If
        Call GetToken(CFGFileData.Command.MOVE, "%", ReturnStr, n)
        EsComBuf = ReturnStr(0)
        For i = 1 To n - 1
            Select Case Left(ReturnStr(i), 3)
                Case "X01"
                    ' Scales by ErMultiple and rounds to one decimal: x = 10.26 with ErMultiple 1
                    ' gives CInt(102.6) = 103, then 10.3, written as " 10.3".
                    EsComBuf = EsComBuf & Str(CInt(ExWorkx * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt(ExWorky * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(ReturnStr(i), Len(ReturnStr(i)) - 3)
        Next i
    End Sub
    '2004.6.8
    Public Sub MakeAllAreaStr(ByVal movex1 As Single, ByVal movey1 As Single, ByVal movex2 As Single, ByVal movey2 As Single, ByVal ID As Short)
        Dim wxlen As Single
        Dim wylen As Single
        Dim i As Short
        Dim ExWorkx1, ExWorky1, ExWorkx2, ExWorky2 As Single
        Dim ReturnStr(20) As String
        Dim n As Short
        wxlen = INIFileData.Plotter.UserWidth
        wylen = INIFileData.Plotter.UserHeight
        ExWorkx1 = movex1 + ErXoffset
        ExWorky1 = movey1 + ErYoffset
        ExWorkx2 = movex2 + ErXoffset
        ExWorky2 = movey2 + ErYoffset

        If ExWorkx1 > wxlen Then
            ExWorkx1 = wxlen
        ElseIf ExWorkx1 < 0 Then
            ExWorkx1 = 0
        End If
        If ExWorky1 > wylen Then
            ExWorky1 = wylen
        ElseIf ExWorky1 < 0 Then
            ExWorky1 = 0
        End If
        If ExWorkx2 > wxlen Then
            ExWorkx2 = wxlen
        ElseIf ExWorkx2 < 0 Then
            ExWorkx2 = 0
        End If
        If ExWorky2 > wylen Then
            ExWorky2 = wylen
        ElseIf ExWorky2 < 0 Then
            ExWorky2 = 0
        End If
        Call GetToken(CFGFileData.Command.OUTPUTAREA, "%", ReturnStr, n)
        EsComBuf = ReturnStr(0)
        For i = 1 To n - 1
            Select Case Left(ReturnStr(i), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt(ExWorkx1 * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt(ExWorky1 * ErMultiple * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt(ExWorkx2 * ErMultiple * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt(ExWorky2 * ErMultiple * 10) / 10)
                Case "UPD"
                    EsComBuf = EsComBuf & ID
            End Select
            EsComBuf = EsComBuf & Right(ReturnStr(i), Len(ReturnStr(i)) - 3)
        Next i

    End Sub
    ''' <summary>
    ''' Chooses a pen number (pSel) and unit number (uSel) for the given mode and writes them into
    ''' the TOOLSET template. An unmatched mode or tool search leaves pSel at its default 0.
    ''' </summary>
    Public Sub MakePenSetStr(ByVal Mode As String) '2004.6.9
        Dim i As Short
        Dim ReturnStr(20) As String
        Dim n As Short
        Dim uSel, pSel As Integer
        Dim ToolIdx As Short
        uSel = 0
        ToolIdx = 0
        Select Case Mode
            Case "CUT"
                pSel = getToolSPFromResID(NowCondition(ElCounter).PenNo)
                ' The unit number is sent for cutting only when the configuration enables unit
                ' selection; otherwise UNT gets 0.
                If CFGFileData.Tool.UnitSelect = True Then uSel = NowCondition(ElCounter).UnitNo
            Case "DRAW"
                If CFGFileData.Tool.ToolNameSelect = False Then
                    ' Without tool names, the pen is the 1-based EiTool slot holding 9001.
                    For i = 0 To 5
                        If EiTool(i) = 9001 Then
                            pSel = i + 1
                            Exit For
                        End If
                    Next
                Else
                    For i = 0 To CFGFileData.Tool.NumberOfTool - 1
                        If CFGFileData.Tool.ToolData(i).Name = 9001 Then '2004.5.24
                            pSel = CFGFileData.Tool.ToolData(i).SPID
                            ToolIdx = i
                            Exit For
                        End If
                    Next
                    ' The unit is the first unit whose SelectTool flag is set for ToolIdx. ToolIdx
                    ' stays 0 when no tool named 9001 was found.
                    If CFGFileData.Tool.UnitSelect = True Then
                        For i = 0 To CFGFileData.Tool.NumberOfUnit - 1
                            If CFGFileData.Tool.UnitData(i).SelectTool(ToolIdx) = True Then
                                uSel = i + 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            Case "ROLLER"
                ' Roller mode uses the 1-based EiTool slot holding 9022.
                For i = 0 To 5
                    If EiTool(i) = 9022 Then
                        pSel = i + 1
                        Exit For
                    End If
                Next
            Case "MINR"
                pSel = getToolSPFromResID(NowCutCondition_grdCondSet.MinTool)
                uSel = NowCutCondition_grdCondSet.MinUnit
            Case "TRACE"
                pSel = CFGFileData.Config.TraceSPID
                uSel = CFGFileData.Config.TraceUnitID
        End Select
        Call GetToken(CFGFileData.Command.TOOLSET, "%", ReturnStr, n)
        EsComBuf = ReturnStr(0)
        For i = 1 To n - 1
            Select Case Left(ReturnStr(i), 3)
                Case "PEN"
                    EsComBuf = EsComBuf & pSel
                Case "UNT"
                    EsComBuf = EsComBuf & uSel

            End Select
            EsComBuf = EsComBuf & Right(ReturnStr(i), Len(ReturnStr(i)) - 3)
        Next i
        ' Stores the selected pen as the current tool number for later comparisons.
        ElNowToolNo = pSel
    End Sub
    ''' <summary>
    ''' Returns 1 without sending anything when scaling is disabled, the plotter origin is 0, or the
    ''' drawing has registration marks. Otherwise it sends the SCALE command and returns 0 if
    ''' PlotCtrl fails. PlotPrep treats any result other than 1 as failure.
    ''' </summary>
    Public Function Scaling() As Short
        Dim n As Short
        Dim ReturnStr(20) As String
        Dim Sstartxd, Sstartyd, Sendxd, Sendyd As Single
        Dim Mendxd, Mendyd As Single
        Dim szan(100) As Byte
        Dim wrs As Single
        Dim i As Short

        If CFGFileData.Config.Scaling = False Then
            Scaling = 1
            Exit Function
        End If

        If INIFileData.Plotter.Origin = 0 Then
            Scaling = 1
            Exit Function
        End If

        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True Then
            Scaling = 1
            Exit Function
        End If

        Dim retNum As Boolean
        retNum = True

        wrs = CFGFileData.Config.Width
        ' Places the origin at the centre of the configured sheet. Example: Width 100, UserWidth
        ' 80, ErMultiple 40 give SX1 = -2000, SX2 = -2000 + 3200 = 1200 and MX2 = 3200.
        Sstartxd = (wrs / -2) * ErMultiple
        wrs = CFGFileData.Config.Height
        Sstartyd = (wrs / -2) * ErMultiple
        wrs = INIFileData.Plotter.UserWidth
        Sendxd = Sstartxd + (wrs * ErMultiple) + 0
        Mendxd = (wrs * ErMultiple) + 0
        wrs = INIFileData.Plotter.UserHeight
        Sendyd = Sstartyd + (wrs * ErMultiple) + 0
        Mendyd = (wrs * ErMultiple) + 0

        Call GetToken(CFGFileData.Command.SCALE, "%", ReturnStr, n)
        EsComBuf = ReturnStr(0)
        For i = 1 To n - 1
            Select Case Left(ReturnStr(i), 3)
                Case "SX1"
                    EsComBuf = EsComBuf & Str(Sstartxd)
                Case "SY1"
                    EsComBuf = EsComBuf & Str(Sstartyd)
                Case "SX2"
                    EsComBuf = EsComBuf & Str(Sendxd)
                Case "SY2"
                    EsComBuf = EsComBuf & Str(Sendyd)

                Case "MX2"
                    EsComBuf = EsComBuf & Str(Mendxd)
                Case "MY2"
                    EsComBuf = EsComBuf & Str(Mendyd)

            End Select
            EsComBuf = EsComBuf & Right(ReturnStr(i), Len(ReturnStr(i)) - 3)
        Next
        If PlotCtrl(EsComBuf) = False Then
            Return 0
        End If
        Return 1
    End Function
    Public Sub WriteCFG(ByVal Section As String, ByVal Key As String, ByVal param As String, ByVal FileName As String)
        Dim emsg1 As String
        Dim emsg2 As String
        emsg1 = My.Resources.str1225
        emsg2 = My.Resources.str1226
        ' The bare name "CAMLINK.INI" is redirected to the user's documents folder. Any other name
        ' is passed through as given.
        If FileName = "CAMLINK.INI" Then FileName = EsMyDocFolder & "\CAMLINK.INI"
        ' WritePrivateProfileString returns 0 on failure, which is reported with the value that
        ' could not be written.
        If WritePrivateProfileString(Section, Key, param, FileName) = 0 Then
            MsgBox(emsg1 & "(" & param & ")", vbCritical, FileName & emsg2)
        End If
    End Sub
    ''' <summary>
    ''' Reads one INI value. A missing or empty key gives "0", except UsePlotter, which shows a
    ''' message and gives an empty string. A stored "No" also becomes an empty string. Because
    ''' FileName is ByRef, a caller's variable holding "CAMLINK.INI" is changed to the full path.
    ''' </summary>
    Public Function ReadCFG(ByRef Section As String, ByRef Key As String, ByRef FileName As String) As String
        Dim i, DeleteSTR As Integer
        Dim str As New FixedLengthString(1024)
        If FileName = "CAMLINK.INI" Then FileName = EsMyDocFolder & "\CAMLINK.INI"
        ReadCFG = ""
        ' Returns the number of characters copied, without the terminator, into the 1024-character
        ' buffer, with 1000 as the size limit.
        i = GetPrivateProfileString(Section, Key, "", str.Value, 1000, FileName)
        If i = 0 Then
            If Key = "UsePlotter" Then
                MsgBox(My.Resources.str1196, vbOKOnly)
            Else
                ReadCFG = "0"
            End If
        Else
            DeleteSTR = 0
            ' Steps back over trailing null characters so the returned text holds only the value's
            ' characters.
            Do Until str.Value(i - DeleteSTR - 1) <> vbNullChar
                DeleteSTR = DeleteSTR + 1
            Loop
            ReadCFG = Left(str.Value, i - DeleteSTR)
        End If
        If ReadCFG = "No" Then ReadCFG = ""
    End Function
    Public Function PlotOut() As Boolean

        Dim dlgResult As System.Windows.Forms.DialogResult

        Dim ReturnStr(10) As String
        Dim bFileOpen As Boolean = False
        Try
            ' Nothing is plotted when the current drawing has no data in memory, no plotter is
            ' selected, or some layer lacks conditions.
            If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) = True Then GoTo PlotOutEnd

            If INIFileData.Plotter.UsePlotter = "" Then
                MsgBox(My.Resources.str1196, vbOKOnly)
                GoTo PlotOutEnd
            End If
            '2004.7.26 Add 
            If CheckAllLayerConditionSet(Eizumenid) = False Then
                MsgBox(My.Resources.str0819, vbOKOnly)
                GoTo PlotOutEnd
            End If

            ' Resets every per-run flag and counter before PlotFrm opens, so nothing from a
            ' previous run carries over.
            EfReTry = False
            ElNowToolNo = 0
            ElNowPower = 0
            ElNowSpeed = 0
            EfNoCutMinR = False
            EfNoCutPen = False
            lTestMimAdr = IntPtr.Zero
            EfPlotterInitComp = False
            EfFontFileOpen = False
            EfCancel = False
            lCutTotalCounter = 0
            EfTest = False
            EfFile = False
            EfTestComp = False
            EfPlotCancel = False

            EfMillingModel = CFGFileData.Config.Milling
            EfVCutModel = CFGFileData.Config.VCut               '2006.6.3 add
            Call dbOpen()
            Call InitPlot()
            PlotFrm.ShowDialog()
            PlotFrm.Close()
            ' Output continues only when PlotFrm was not cancelled and no VB error is pending.
            If EfCancel = False And Err.Number = 0 Then
                If EfFile = True Then '2004.6.9
                    MDIForm1.ComD1Save.Title = My.Resources.str0536 '2004.7.13
                    MDIForm1.ComD1Save.Filter = My.Resources.str1197
                    MDIForm1.ComD1Save.OverwritePrompt = True
                    MDIForm1.ComD1Save.FileName = ""
                    '2004.8.19 Add Start
                    dlgResult = MDIForm1.ComD1Save.ShowDialog
                    If dlgResult = System.Windows.Forms.DialogResult.Cancel Then
                        ' Cancelling the save dialog jumps to the Catch block. There dlgResult is
                        ' Cancel, so no error message is shown.
                        Throw New Exception
                    End If
                    '2004.8.19 Add End
                    ChDrive(Left(My.Application.Info.DirectoryPath, 1))
                    ChDir(My.Application.Info.DirectoryPath)
                    ElPltFile = FreeFile()
                    FileOpen(ElPltFile, MDIForm1.ComD1Save.FileName, OpenMode.Output)
                    bFileOpen = True
                    ' SendProcess tells the Sending dialog whether to write to the opened file or
                    ' send to the plotter.
                    EobjSetProp.SendProcess = "FileOut"
                Else
                    EobjSetProp.SendProcess = "PlotOut"
                End If
                Sending.ShowDialog()
                If EfFile = True Then
                    ' In file mode the end command is written before the file is closed, so the
                    ' file ends the same way a plotter job does.
                    Call PlotCtrl(CFGFileData.Command.ENDCommand)
                    FileClose(ElPltFile)
                    bFileOpen = False
                    If EfFontFileOpen = True Then CommentProccess.FontFileClose()
                    ChDrive(Left(My.Application.Info.DirectoryPath, 1))
                    ChDir(My.Application.Info.DirectoryPath)
                End If

            End If

        Catch e As Exception
            If bFileOpen = True Then FileClose(ElPltFile)
            ' dlgResult keeps its default value unless the save dialog ran, so other exceptions
            ' always show their description.
            If dlgResult <> System.Windows.Forms.DialogResult.Cancel Then
                MsgBox(Err.Description, vbCritical, My.Resources.str1190)
            End If
            EfFile = False
            ChDrive(Left(My.Application.Info.DirectoryPath, 1))
            ChDir(My.Application.Info.DirectoryPath)
        End Try
        ' Runs the after-plot steps only when the plotter was actually initialised during this
        ' run.
        If EfPlotterInitComp = True Then
            PlotAfter()
        End If
PlotOutEnd:
    End Function
    Public Sub InitPlot()
        ' Copies the current drawing's memory entry into EtDataMemAdr, which OutPlot walks.
        EtDataMemAdr = Etmemory(Eizumenid)
    End Sub
    '2004.9.26
    Public Function OutPlot() As Boolean
        Dim i As Short
        EbSplineValue = 0
        ElNowToolNo = 0
        OutPlot = False
        pBackCutModeFlag = False
        lTotalMim = 0
        Dim ToolCounter As Integer
        ' ToolCounter is the number of passes per element. It is 1 for CG mode; otherwise it is
        ' the sum of Number over NowCondition entries up to the first one with Press 0, so the
        ' array must end with such an entry. Example: Numbers 2 and 1 give 3.
        If EiCGFlag <> 0 Then
            i = 1
            ToolCounter = 1
        Else
            i = 0
            Do Until NowCondition(i).Press = 0
                ToolCounter += NowCondition(i).Number
                i += 1
            Loop
        End If
        ElTotalCutCounts = ToolCounter
        '2004.9.14
        Dim EdtTotalMim As Integer
        EdtTotalMim = 0
        Dim bPlotRet As Boolean
        If EtDataMemAdr.Sog.Equals(IntPtr.Zero) = False Then
            ElGroupAdr = EtDataMemAdr.Sog
            Do
                ' GetGroupData loads EtDrawDataGroup and advances ElGroupAdr; the loop ends when
                ' the next address is zero.
                Call GetGroupData()
                If EtDrawDataGroup.uiCount > 0 Then
                    EdtTotalMim = EdtTotalMim + EtDrawDataGroup.uiCount
                End If
            Loop Until ElGroupAdr.Equals(IntPtr.Zero) = True
            Dim addCount As Integer
            addCount = 0
            ' After a test cut, addCount counts elements up to and including the test element
            ' lTestMimAdr; GoTo addEnd leaves both loops at once. If that element is never found,
            ' addCount equals the total.
            If EfTestComp = True Then
                ElGroupAdr = EtDataMemAdr.Sog
                Do
                    Call GetGroupData()
                    ElMimAdr = EtDrawDataGroup.Lpstart
                    If EtDrawDataGroup.uiCount > 0 Then
                        For i = 1 To EtDrawDataGroup.uiCount
                            If ElMimAdr.Equals(lTestMimAdr) = True Then
                                addCount += 1
                                GoTo addEnd
                            End If
                            addCount += 1
                            GetMim2(EtDrawDataHeader, ElMimAdr)
                            ElMimAdr = EtDrawDataHeader.Lpafter
                        Next
                    End If
                Loop Until ElGroupAdr.Equals(IntPtr.Zero) = True
addEnd:
            End If
            If EfAllPen = True Then
                lTotalMim = EdtTotalMim
            Else
                ' Example: 50 elements, the test element 10th, and 3 passes give (50 - 10) * 3 =
                ' 120 for progress counting.
                lTotalMim = (EdtTotalMim - addCount) * ToolCounter
            End If
        End If
        If INIFileData.OutputSetting.ReverseCut = True Then
            pBackCutModeFlag = BackCutMode() '2004.9.14   ADD
        End If
        ' PlotPrep runs only when an earlier run has not already initialised the plotter.
        If EfPlotterInitComp = False Then '2004.6.9
            If PlotPrep() = False Then
                GoTo OutPlotEnd
            End If
        End If
        Call Scaling()

        ' Milling and normal models each choose a serial or parallel routine according to EfComp.
        ' Sending is closed in all four cases before the result is checked.
        If EfMillingModel = False Then
            If EfComp = False Then
                bPlotRet = SerialPlot()
            Else
                bPlotRet = PallaPlot()
            End If
            Sending.Close()
            If bPlotRet = False Then
                GoTo OutPlotEnd
            End If
        Else
            '2004.6.23
            If EfComp = False Then
                bPlotRet = SerialPlotToMilling(False)
            Else
                bPlotRet = PallaPlotToMilling()
            End If
            Sending.Close()
            If bPlotRet = False Then
                MsgBox(My.Resources.str1282, vbOKOnly)
                GoTo OutPlotEnd
            End If

        End If
        ' The closing sequence runs in a fixed order: the reverse-cut end command, the JR command,
        ' the head move, vacuum off and then the flag reset.
        If INIFileData.OutputSetting.ReverseCut = True Then
            Call JECommandAdd(1) '2004.6.8
        End If
        Call JRCommandAdd()
        Call MoveHead() 'Cut Position Move
        Call VacuumOff() '2004.6.2
        pBackCutModeFlag = False

        ' A cancelled plot returns True without sending the end command.
        If EfPlotCancel Then
            OutPlot = True
            Exit Function
        End If

        Call PlotCtrl(CFGFileData.Command.ENDCommand)
        Sending = Nothing
        Application.DoEvents()
        OutPlot = True
OutPlotEnd:
    End Function

    '2005.4.11
    Public Function PlotPrep() As Boolean
        EtDataMemAdr = Etmemory(Eizumenid)
        ElCounter = 0
        EbSplineValue = 0
        ' Each failure returns False; after the port is configured, failures close the port first.
        ' Port configuration is skipped for file output and when the plotter is already
        ' initialised.
        If GetGDU() = False Then Return False
        If EfPlotterInitComp = False Then
            If EfFile = False Then If PortConfig() = False Then Return False
        End If
        If PlotterInit() = False Then
            Call PortClose()
            Return False
        End If
        If Scaling() <> 1 Then
            Call PortClose()
            Return False
        End If
        '2004.6.9 Add
        Call VacuumON() '2004.6.8  Vacuum ON

        ' The JJ command is sent only when EdgeFlag is set. With registration marks it also
        ' requires ReverseCut; without them it requires ReverseCut to be off.
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True Then
            If INIFileData.OutputSetting.ReverseCut = True Then
                If INIFileData.OutputSetting.EdgeFlag = True Then
                    Call JJCommandAdd()
                End If
            Else
            End If
        Else
            If INIFileData.OutputSetting.ReverseCut = True Then
            Else
                If INIFileData.OutputSetting.EdgeFlag = True Then
                    Call JJCommandAdd()
                End If
            End If
        End If
        ' Drawings without registration marks get the cut-area command; drawings with them get the
        ' mark correction command instead.
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = False Then
            Call sendCutAreaCmd()
        Else
            Call sendTomboHoseiCmd()
        End If


        PlotPrep = True

    End Function

End Module
