' A dialog for assigning a tool type to each of six tool holders and for editing four numeric
' blade-limit and length values. On load it centres itself, sets its captions from resources and
' fills its controls from INIFileData, EobjSetProp and CFGFileData through DataInit. OK runs
' DataChk and then DataSet, which writes the values back to those shared objects. Cancel closes
' the form without writing anything. Each of the six text boxes uses the same pair of Enter and
' MouseDown handlers, with its own flag, so that all of its text is selected when it gets focus.
Option Strict Off
Option Explicit On

Friend Class ToolSet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the tool type per holder while DataSet builds the result; only indices 0 to 5 are
    ''' written and copied out. Holders with no checked option keep whatever value an earlier
    ''' DataSet left here, which starts as 0 (NONE).
    ''' </summary>
    Private ToolNo(6) As Short

    ''' <summary>
    ''' These values are stored in INIFileData.Plotter.Tool and read back by SetToolNo, so
    ''' reordering the members would change the meaning of saved settings.
    ''' </summary>
    Enum enumTool
        NONE
        High
        Low
        ThreadCut
        ThreadPen
        ThreadRoller
    End Enum
    ''' <summary>
    ''' Set only when the box gained focus through a mouse click. It tells the MouseDown that
    ''' follows to select the text again.
    ''' </summary>
    Dim bClickAllSelectFlag_AllPenPressDefText As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub AllPenPressDefText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllPenPressDefText.Enter
        ' Keyboard entry, such as Tab, needs only this call; a click also places the caret, which
        ' is why the flag below exists.
        AllPenPressDefText.SelectAll()

        ' Control.MouseButtons is a snapshot of the buttons held at this moment, so a nonzero
        ' value means the focus came from a click.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_AllPenPressDefText = True
        End If

    End Sub
    Private Sub AllPenPressDefText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AllPenPressDefText.MouseDown
        ' Selects everything once more on the first mouse-down after a click entry, then clears
        ' the flag so later clicks in the same box place the caret normally.
        If bClickAllSelectFlag_AllPenPressDefText = True Then
            AllPenPressDefText.SelectAll()
            bClickAllSelectFlag_AllPenPressDefText = False
        End If

    End Sub

    Dim bClickAllSelectFlag_AllPenSpeedDefText As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub AllPenSpeedDefText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AllPenSpeedDefText.Enter
        AllPenSpeedDefText.SelectAll()
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_AllPenSpeedDefText = True
        End If

    End Sub
    Private Sub AllPenSpeedDefText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AllPenSpeedDefText.MouseDown
        If bClickAllSelectFlag_AllPenSpeedDefText = True Then
            AllPenSpeedDefText.SelectAll()
            bClickAllSelectFlag_AllPenSpeedDefText = False
        End If

    End Sub

    ''' <summary>
    ''' Closes without calling DataSet, so nothing in INIFileData or EobjSetProp changes.
    ''' </summary>
    Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click

        Me.Close()
    End Sub

    Private Sub ToolSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Only the location is applied. For example, a 1920-pixel-wide screen and a 500-pixel-wide
        ' form give X = 710; with Option Strict Off the Double quotient is converted to an integer
        ' implicitly.
        Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.Location)

        Me.Text = My.Resources.str0620
        Label1.Text = My.Resources.str0322
        HighName.Text = My.Resources.str0621
        LowName.Text = My.Resources.str0622
        Label4.Text = My.Resources.str0623
        Label5.Text = My.Resources.str0319
        Label2.Text = My.Resources.str0569
        HighLimName.Text = My.Resources.str0624
        LowLimName.Text = My.Resources.str0625
        HighLenName.Text = My.Resources.str0626
        LowLenName.Text = My.Resources.str0627
        CancelBtn.Text = My.Resources.str0307

        ' All six selection flags start cleared, so no stale click state carries over when the
        ' form is loaded again.
        bClickAllSelectFlag_AllPenPressDefText = False
        bClickAllSelectFlag_AllPenSpeedDefText = False
        bClickAllSelectFlag_LowLength = False
        bClickAllSelectFlag_HighLength = False
        bClickAllSelectFlag_LowLim = False
        bClickAllSelectFlag_HighLim = False

        ' DataInit must run after the captions are set, because it blanks or replaces some of them
        ' depending on the configuration.
        Call DataInit()

    End Sub

    Dim bClickAllSelectFlag_LowLength As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub LowLength_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LowLength.Enter
        LowLength.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_LowLength = True
        End If

    End Sub
    Private Sub LowLength_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LowLength.MouseDown
        If bClickAllSelectFlag_LowLength = True Then
            LowLength.SelectAll()
            bClickAllSelectFlag_LowLength = False
        End If

    End Sub


    Dim bClickAllSelectFlag_HighLength As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub HighLength_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HighLength.Enter
        HighLength.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_HighLength = True
        End If

    End Sub
    Private Sub HighLength_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HighLength.MouseDown
        If bClickAllSelectFlag_HighLength = True Then
            HighLength.SelectAll()
            bClickAllSelectFlag_HighLength = False
        End If

    End Sub

    Dim bClickAllSelectFlag_HighLim As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub HighLim_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HighLim.Enter
        HighLim.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_HighLim = True
        End If

    End Sub
    Private Sub HighLim_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HighLim.MouseDown
        If bClickAllSelectFlag_HighLim = True Then
            HighLim.SelectAll()
            bClickAllSelectFlag_HighLim = False
        End If

    End Sub


    Dim bClickAllSelectFlag_LowLim As Boolean

    '''''''''''''''''''''''''''''''''''''''''
    '機能：マウス領域内のテキスト文字数選択をするファンクション
    '''''''''''''''''''''''''''''''''''''''''
    Private Sub LowLim_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LowLim.Enter
        LowLim.SelectAll()

        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_LowLim = True
        End If

    End Sub
    Private Sub LowLim_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LowLim.MouseDown
        If bClickAllSelectFlag_LowLim = True Then
            LowLim.SelectAll()
            bClickAllSelectFlag_LowLim = False
        End If

    End Sub

    ''' <summary>
    ''' DataChk returns False on any rejected value, leaving the form open with the values the user
    ''' typed.
    ''' </summary>
    Private Sub OKBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKBtn.Click
        If DataChk() = False Then
            Exit Sub
        End If
        'データセット
        Call DataSet()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Values are loaded first, then the tool options are checked, and only then is the layout
    ''' adjusted, so the Low-to-High move below acts on the options that were just restored.
    ''' </summary>
    Private Sub DataInit()
        HighLim.Text = CStr(EobjSetProp.HighLim)
        LowLim.Text = CStr(EobjSetProp.LowLim)
        HighLength.Text = CStr(EobjSetProp.HighLen)
        LowLength.Text = CStr(EobjSetProp.LowLen)

        'ツール番号No.
        Call SetToolNo(INIFileData.Plotter.Tool(0), 1)
        ' Stored entry k is shown in holder k+1; SetToolNo subtracts the 1 again to index the
        ' option arrays.
        Call SetToolNo(INIFileData.Plotter.Tool(1), 2)
        Call SetToolNo(INIFileData.Plotter.Tool(2), 3)
        Call SetToolNo(INIFileData.Plotter.Tool(3), 4)
        Call SetToolNo(INIFileData.Plotter.Tool(4), 5)
        Call SetToolNo(INIFileData.Plotter.Tool(5), 6)

        'ツール名など
        Dim tempPlotterName, lcModelName As String
        Dim i As Short
        tempPlotterName = EobjSetProp.tempPlotterName
        tempPlotterName = LCase(tempPlotterName)
        ' Each tool name is a character code turned into a one-character caption.
        HighName.Text = Chr(CFGFileData.Tool.UnitData(0).Name)
        LowName.Text = Chr(CFGFileData.Tool.UnitData(1).Name)
        lcModelName = LCase(CFGFileData.Config.ModelName)
        ' The caption is read back after assignment, so a name code that leaves the label empty is
        ' treated as no high-pressure tool.
        If HighName.Text = "" Then
            HighName.Text = My.Resources.str0628
            HighLimName.Text = ""
            HighLenName.Text = ""
            Label13.Text = ""
            Label18.Text = ""
            HighLim.Visible = False
            HighLength.Visible = False
        Else
            ' Only model names starting with "cfs" (compared in lower case) keep the limit and
            ' length inputs visible. Hidden boxes still hold their loaded values, so DataChk and
            ' DataSet still parse and save them.
            If Microsoft.VisualBasic.Left(lcModelName, 3) <> "cfs" Then
                HighLimName.Text = ""
                HighLenName.Text = ""
                Label13.Text = ""
                Label18.Text = ""
                HighLim.Visible = False
                HighLength.Visible = False
            End If
        End If

        If LowName.Text = "" Then
            LowLimName.Text = ""
            LowLenName.Text = ""
            Label15.Text = ""
            Label19.Text = ""
            LowLim.Visible = False
            LowLength.Visible = False
            ' For a model name ending in "d", both tool captions are replaced with fixed resource
            ' texts instead of disabling the Low options.
            If Microsoft.VisualBasic.Right(lcModelName, 1) = "d" Then
                HighName.Text = My.Resources.str0629
                LowName.Text = My.Resources.str0630
            Else
                ' Every Low option is disabled, and each holder whose stored type was Low gets its
                ' High option checked.
                For i = 0 To 5
                    OpLow(i).Enabled = False
                    If OpLow(i).Checked = True Then
                        OpHigh(i).Checked = True
                    End If
                Next i
            End If
        Else
            ' Same "cfs" rule as for the high tool, applied to the low-tool inputs.
            If Microsoft.VisualBasic.Left(lcModelName, 3) <> "cfs" Then
                LowLimName.Text = ""
                LowLenName.Text = ""
                LowLim.Visible = False
                LowLength.Visible = False
                Label15.Text = ""
                Label19.Text = ""
            End If
        End If

        'ペン押さえ速度
        AllPenPressDefText.Text = CStr(CFGFileData.Tool.PenPressParam.DefaultParam)
        AllPenSpeedDefText.Text = CStr(CFGFileData.Tool.PenSpeedParam.DefaultParam)

    End Sub

    ''' <summary>
    ''' Returns True only if all checks pass; any Exit Function before the final assignment leaves
    ''' the default False. Each failure shows a message through DispErrMsg, and the four numeric
    ''' checks also move focus to the offending box.
    ''' </summary>
    Private Function DataChk() As Boolean
        ' Errors jump to ErrorTrap, which either resumes after the failing statement or shows the
        ' error text and returns False.
        On Error GoTo ErrorTrap

        Dim fVal As Single
        Dim Cnt As Short
        Dim i As Short

        'Err Check


        '刃出し限度
        If Single.TryParse(HighLim.Text, fVal) = False Then
            Call DispErrMsg(1)
            HighLim.Focus()
            Exit Function
        End If
        ' The parsed number is discarded; only parseability is checked, so any magnitude or sign
        ' is accepted.
        If Single.TryParse(LowLim.Text, fVal) = False Then
            Call DispErrMsg(2)
            LowLim.Focus()
            Exit Function
        End If

        '原点からのけがき量
        If Single.TryParse(HighLength.Text, fVal) = False Then
            Call DispErrMsg(3)
            HighLength.Focus()
            Exit Function
        End If
        If Single.TryParse(LowLength.Text, fVal) = False Then
            Call DispErrMsg(4)
            LowLength.Focus()
            Exit Function
        End If

        '高圧（０）は必須
        Cnt = 0
        ' At least one holder must have its High option checked, otherwise the check fails with
        ' message 5.
        For i = 0 To 5
            If OpHigh(i).Checked = True Then
                Cnt = Cnt + 1
            End If
        Next i
        If Cnt = 0 Then
            Call DispErrMsg(5)
            Exit Function
        End If

        '偏芯カッターは１つ
        Cnt = 0
        ' Two or more holders set to ThreadCut fail with message 6; zero is allowed.
        For i = 0 To 5
            If OpCut(i).Checked = True Then
                Cnt = Cnt + 1
            End If
        Next i
        If Cnt > 1 Then
            Call DispErrMsg(6)
            Exit Function
        End If

        '必須のツール
        Cnt = 0
        ' At least one holder must be ThreadPen. ThreadRoller has no count rule.
        For i = 0 To 5
            If OpPen(i).Checked = True Then
                Cnt = Cnt + 1
            End If
        Next i
        If Cnt = 0 Then
            Call DispErrMsg(7)
            Exit Function
        End If


        DataChk = True
        Exit Function

ErrorTrap: 'エラーの場合 
        Dim NumFlag As Boolean

        ' A type-mismatch error (number 13) continues at the next statement, so the remaining
        ' checks still run and the function can still return True.
        If Err.Number = 13 Then
            NumFlag = True
            Resume Next
        End If
        MsgBox(Err.Description)

    End Function

    ''' <summary>
    ''' Converts the checked options into type codes per holder, then copies them and the four
    ''' numeric values into the shared objects. It relies on DataChk having accepted the text boxes
    ''' first.
    ''' </summary>
    Private Sub DataSet()

        Dim i As Short

        '現在どれにツールがついているかを、ToolNo()に入れておく。

        For i = 0 To 5
            If OpHigh(i).Checked = True Then
                ToolNo(i) = enumTool.High
            End If
        Next i
        ' The passes run in the order High, Low, Cut, Pen, Roller, so if a holder had more than
        ' one option checked, the later type overwrites the earlier one.
        For i = 0 To 5
            If OpLow(i).Checked = True Then
                ToolNo(i) = enumTool.Low
            End If
        Next i
        For i = 0 To 5
            If OpCut(i).Checked = True Then
                ToolNo(i) = enumTool.ThreadCut
            End If
        Next i
        For i = 0 To 5
            If OpPen(i).Checked = True Then
                ToolNo(i) = enumTool.ThreadPen
            End If
        Next i
        For i = 0 To 5
            If OpRoller(i).Checked = True Then
                ToolNo(i) = enumTool.ThreadRoller
            End If
        Next i

        'ToolNo.Dat
        INIFileData.Plotter.Tool(0) = ToolNo(0)
        ' Copies holders 0 to 5 in order, so holder i here matches the index SetToolNo reads on
        ' the next load.
        INIFileData.Plotter.Tool(1) = ToolNo(1)
        INIFileData.Plotter.Tool(2) = ToolNo(2)
        INIFileData.Plotter.Tool(3) = ToolNo(3)
        INIFileData.Plotter.Tool(4) = ToolNo(4)
        INIFileData.Plotter.Tool(5) = ToolNo(5)

        ' CSng and Single.TryParse both use the current culture, so text that DataChk accepted
        ' converts here without error.
        EobjSetProp.HighLim = CSng(HighLim.Text)
        EobjSetProp.LowLim = CSng(LowLim.Text)
        EobjSetProp.HighLen = CSng(HighLength.Text)
        EobjSetProp.LowLen = CSng(LowLength.Text)

    End Sub

    ''' <summary>
    ''' ID is a stored enumTool value and ToolNo is the 1-based holder number; this parameter hides
    ''' the ToolNo array field inside this method.
    ''' </summary>
    Private Sub SetToolNo(ByRef ID As Short, ByRef ToolNo As Short)

        ' NONE and any unknown code match no Case, so that holder is left with no option checked.
        Select Case ID
            Case enumTool.High
                OpHigh(ToolNo - 1).Checked = True
            Case enumTool.Low
                OpLow(ToolNo - 1).Checked = True
            Case enumTool.ThreadCut
                OpCut(ToolNo - 1).Checked = True
            Case enumTool.ThreadPen
                OpPen(ToolNo - 1).Checked = True
            Case enumTool.ThreadRoller
                OpRoller(ToolNo - 1).Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Builds the message for a DataChk failure code; IDs 1 to 5 combine a resource message with
    ''' the caption of the related field.
    ''' </summary>
    Private Sub DispErrMsg(ByRef ID As Short)
        Dim s, msg As String
        Dim LangFlag As Short

        s = ""
        ' With LangFlag fixed at 1, every branch puts the field caption before the message.
        LangFlag = 1

        Select Case ID
            Case 1
                msg = My.Resources.str1120
                If LangFlag = 0 Then
                    s = msg & HighLimName.Text
                Else
                    s = HighLimName.Text & msg
                End If
            Case 2
                msg = My.Resources.str1120
                If LangFlag = 0 Then
                    s = msg & LowLimName.Text
                Else
                    s = LowLimName.Text & msg
                End If
            Case 3
                msg = My.Resources.str1120
                If LangFlag = 0 Then
                    s = msg & HighLenName.Text
                Else
                    s = HighLenName.Text & msg
                End If
            Case 4
                msg = My.Resources.str1120
                If LangFlag = 0 Then
                    s = msg & LowLenName.Text
                Else
                    s = LowLenName.Text & msg
                End If
            Case 5
                msg = My.Resources.str1121
                If LangFlag = 0 Then
                    s = msg & HighName.Text
                Else
                    s = HighName.Text & msg
                End If
            Case 6

                s = My.Resources.str1122

            Case 7

                s = My.Resources.str1123
        End Select

        ' An ID outside 1 to 7 matches no Case and shows an empty message box.
        MsgBox(s)

    End Sub

    Private Sub Text1_Change()

    End Sub
End Class
