''' <summary>
''' Reads an HPGL plot file and turns its pen moves into line segments passed to Mmove.ak. hpglread
''' reads the file in 256-character chunks. BufToStr keeps the complete semicolon-terminated
''' commands and carries the tail into the next chunk, and GetToken splits them into separate
''' commands. For each PU or PD command, getnum leaves scaled coordinates in Num1 and Num2, and
''' P1set and P2set copy them into the start and end of Databuff1.
''' </summary>
Class HPGLBase
    Public HpglSec As Object
    Public cmdtoken As String
    Public ReadOnly Property InsertshapeID() As Short
        Get
            Dim Shape As Short = HpglSec.InsertshapeID
            Return Shape
        End Get
    End Property
    Public ShapeID As Short
    Private Num1 As Single
    Private Num2 As Single
    Private iInsertshapeID As Short

    ''' <summary>
    ''' Returns the characters up to and including the last semicolon and puts everything after it
    ''' into Nokori. Only printable ASCII codes 33 to 126 are kept, so spaces and line breaks
    ''' vanish. With no semicolon, the whole buffer goes to Nokori and the result is empty.
    ''' </summary>
    Private Function BufToStr(ByRef Buf As String, ByRef Nokori As String) As String
        BufToStr = ""
        Dim i, c, bcount As Short
        Dim cmd As String
        bcount = Len(Buf)
        i = InStrRev(Buf, ";")
        Nokori = Right(Buf, bcount - i)
        For c = 1 To i
            cmd = Mid(Buf, c, 1)
            If Asc(cmd) > 32 And Asc(cmd) < 127 Then
                BufToStr = BufToStr & cmd
            End If
        Next c
    End Function
    Public Function hpglread(ByRef fname As String) As Boolean
        On Error GoTo EndRead
        Dim text As String
        Dim tmplen1 As Boolean
        Dim cmdbuff As String
        Dim savebuff As String
        Dim tbuff As String
        Dim Nokori As String
        Dim kazu As Short
        Dim cmdtokens(1000) As String
        Dim i As Short
        ReDim DXFreadL(0)
        FileNum = FreeFile()
        tmplen1 = False
        FileOpen(FileNum, fname, OpenMode.Binary)
        Nokori = ""
        Do Until EOF(FileNum)
            tbuff = ""
            tbuff = InputString(FileNum, 256)
            ' The semicolon added at end of file makes BufToStr release a final command that had
            ' no terminator.
            If EOF(FileNum) Then tbuff = tbuff & ";"
            savebuff = Nokori & tbuff
            cmdbuff = BufToStr(savebuff, Nokori)
            GetToken(cmdbuff, ";", cmdtokens, kazu)
            For i = 0 To kazu - 1
                cmdtoken = cmdtokens(i)
                text = Left(cmdtoken, 2)
                If text = "PU" Then
                    P1set()
                    ' tmplen1 marks that a start point exists, so a PD that comes before any PU
                    ' only sets the start.
                    tmplen1 = True
                ElseIf text = "PD" Then
                    If tmplen1 = True Then
                        ' A non-zero segment is emitted, then P1set rereads the same command so
                        ' its end point becomes the next start. A zero-length PD leaves the old
                        ' start in place.
                        If P2set() = True Then
                            DataSet()
                            P1set()
                        End If
                    Else
                        P1set()
                        tmplen1 = True
                    End If
                End If
            Next i
        Loop
        FileClose(FileNum)
        If jele3(Eizumenid).AutoGroup2 <> 0 Then
            Etmemory(Eizumenid).Gid = Etmemory(Eizumenid).Gid + 1
        End If
        hpglread = True
        Exit Function
EndRead:
        FileClose(FileNum)
        FileNum = 0
        If NextData = False Then
            MsgBox(My.Resources.str1159, MsgBoxStyle.Exclamation)
        Else
            DoEventsFlag = False
            NextData = False
            ReClickFlag = True
        End If
        ReDim Elename(0)
        ReDim Elename(0).Elebuff(0)
        If IsNothing(Elename(0).Elebuff(0).Reserve) Then
            Elename(0).Elebuff(0).Initialize()
        End If
        ShapeID = 0
        Mmove.Buffcount = 0
        Exit Function
    End Function
    Private Function P1set() As Boolean
        getnum(cmdtoken)
        Databuff1.uiType = 1
        Databuff1.X1 = Num1
        Databuff1.Y1 = Num2
        P1set = True
    End Function

    Private Function P2set() As Boolean
        Dim ck As Double
        P2set = False
        getnum(cmdtoken)
        Databuff1.X2 = Num1
        Databuff1.Y2 = Num2
        P2set = True
        ck = Math.Sqrt((Databuff1.X2 - Databuff1.X1) ^ 2 + (Databuff1.Y2 - Databuff1.Y1) ^ 2)
        ' Points within 0.001 of each other count as the same point, so no zero-length segment is
        ' passed on.
        If ck <= 0.001 Then
            P2set = False
        End If
    End Function

    Private Function DataSet() As Boolean
        Mmove.ak()
    End Function

    Private Sub getnum(ByRef inputstr As String)
        Dim text As String
        Dim nlen As Integer
        Dim pcnt As Integer
        Dim apc As Integer
        ' The two-letter mnemonic is skipped and the text is split at the first comma. Val reads
        ' the leading number of each side.
        nlen = Len(inputstr) - 2
        pcnt = 3
        text = Mid(inputstr, pcnt, nlen)
        apc = InStr(1, text, ",", CompareMethod.Text)
        ' A command without coordinates ("PU;") leaves the pen where it is.
        If apc = 0 Then Exit Sub
        Num1 = CSng(Val(Left(text, apc - 1)))
        Num2 = CSng(Val(Right(text, Len(text) - apc)))
        ' Plotter units are scaled to drawing units: for PD400,800, a High_GDP of 1 gives (4, 8)
        ' and any other value gives (10, 20).
        If jele3(Eizumenid).High_GDP = 1 Then
            Num1 = Num1 * 0.01
            Num2 = Num2 * 0.01
        Else
            Num1 = Num1 * 0.025
            Num2 = Num2 * 0.025
        End If
    End Sub
    Public Sub New()
        ReDim Elename(0)
        ShapeID = 0
        Return

    End Sub

End Class
