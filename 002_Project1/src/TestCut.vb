' Runs test cuts on a plotter one condition row at a time, then lets the user decide which cut
' conditions to keep. On load the default rows are copied into TempCondition and NowCondition and
' shown across seven list boxes. Command2 plots the row at PointerCounter. Command3 either steps
' to the next row and plots it or, on the last row, asks how to keep the results, and Command4
' appends a new row and plots it. The list selection handlers keep rows 0 through PointerCounter
' highlighted as progress, and plotting calls PlotPrep first when the plotter is not yet
' initialised.
Option Strict Off
Option Explicit On

Friend Class TestCut
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' False until the first successful test cut, which swaps the button layout and labels once.
    ''' </summary>
    Dim fTest As Boolean
    ''' <summary>
    ''' Index of the condition row being cut, and the highest row the list handlers keep selected.
    ''' </summary>
    Dim PointerCounter As Short
    ''' <summary>
    ''' How many times the current row has been cut; reset to 0 whenever PointerCounter advances and
    ''' stored into that row's Number.
    ''' </summary>
    Dim CounterNo As Short
    ''' <summary>
    ''' Index of the last filled condition row, found on load (rows 0 to 2 filled gives 2) and
    ''' raised by Command4.
    ''' </summary>
    Dim LastPosition As Short

    ''' <summary>
    ''' Cancels the test cut: sets both cancel flags and clears Err before closing, unlike the plot
    ''' failure paths that set Err.Number to 2.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        EfTestCancel = True
        Err.Clear()
        EfCancel = True
        Me.Close()

    End Sub


    ''' <summary>
    ''' Cuts the row at PointerCounter once. Buttons stay disabled for the whole plot so no second
    ''' click can start another cut or move the pointer mid-run, and they are re-enabled only when
    ''' plotting succeeds.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Command1.Enabled = False
        Command2.Enabled = False
        Command3.Enabled = False
        Command4.Enabled = False

        ' Counts the run: the third click on row 1 stores 3 into TempCondition(1).Number and shows
        ' it in List2.
        CounterNo = CounterNo + 1
        TempCondition(PointerCounter).Number = CounterNo
        ' List2 starts empty, so blank items are added until index PointerCounter exists; writing
        ' Items(PointerCounter) without this would be out of range.
        Do While List2.Items.Count <= PointerCounter
            List2.Items.Add("")
        Loop
        List2.Items.Item((PointerCounter)) = TempCondition(PointerCounter).Number
        ' Each selection fires that list's handler, which re-selects rows 0 to PointerCounter; the
        ' List2 handler clears every selection, so List2 ends with none.
        List1.SetSelected(PointerCounter, True)
        List2.SetSelected(PointerCounter, True)
        List2.SetSelected(PointerCounter, False)
        List3.SetSelected(PointerCounter, True)
        List4.SetSelected(PointerCounter, True)
        List5.SetSelected(PointerCounter, True)
        List6.SetSelected(PointerCounter, True)
        List7.SetSelected(PointerCounter, True)
        List1.Enabled = True
        List2.Enabled = True
        List3.Enabled = True
        List4.Enabled = True
        List5.Enabled = True
        List6.Enabled = True
        List7.Enabled = True

        ' Lets the disabled buttons and the new selection repaint before plotting runs on the UI
        ' thread.
        System.Windows.Forms.Application.DoEvents()
        EfFile = False

        EfTest = True
        ' PlotPrep runs only while the plotter is not yet initialised; if it fails, Err.Number is
        ' set to 2 and the form closes without plotting.
        If Not EfPlotterInitComp Then
            If Not PlotPrep() Then
                Err.Number = 2
                Me.Close()
                Exit Sub
            End If
        End If
        '試し切り中フラグをセット
        ElCounter = PointerCounter
        ' Only this row of NowCondition takes the on-screen values before PallaPlot is called; a
        ' False result takes the same Err.Number 2 exit.
        NowCondition(PointerCounter) = TempCondition(PointerCounter)
        EfFindTestMim = False
        If PallaPlot() = False Then
            Err.Number = 2
            Me.Close()
            Exit Sub
        End If
        Command1.Enabled = True
        Command2.Enabled = True
        Command3.Enabled = True
        Command4.Enabled = True

        ' Done once, after the first successful cut: the buttons move, Command3 appears as next
        ' condition and Command2 becomes re-run.
        If fTest = False Then
            fTest = True
            Command2.SetBounds(VB6Compatibility.TwipsToPixelsX(1320), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
            Command1.SetBounds(VB6Compatibility.TwipsToPixelsX(5640), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
            Command3.Text = My.Resources.str0374  '次の条件へ
            Command3.Visible = True
            Command2.Text = My.Resources.str0372  '再実行
        End If
        'List表示がスクロールしてるので・・
        If PointerCounter = LastPosition Then
            Command3.Text = My.Resources.str0603  '条件を記憶する
            ' With LastPosition 100 all 101 slots are filled, so the add-row button is not shown;
            ' otherwise it is laid out and shown but disabled once List1 holds 100 or more items.
            If LastPosition <> 100 Then
                Command1.SetBounds(VB6Compatibility.TwipsToPixelsX(6480), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                Command2.SetBounds(VB6Compatibility.TwipsToPixelsX(360), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                Command3.SetBounds(VB6Compatibility.TwipsToPixelsX(2400), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                Command4.SetBounds(VB6Compatibility.TwipsToPixelsX(4440), VB6Compatibility.TwipsToPixelsY(4200), 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
                Command4.Visible = True
                If List1.Items.Count > 99 Then
                    Command4.Enabled = False
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Either advances to the next row and cuts it, or, in remember-conditions mode, decides which
    ''' conditions leave the form and closes it.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim i As Short
        ' The mode is chosen by comparing the button text with the resource string Command2
        ' assigned.
        If Command3.Text = My.Resources.str0374 Then
            ' CounterNo restarts at 0 so the new row's first cut is numbered 1.
            PointerCounter = PointerCounter + 1
            CounterNo = 0
            Command2_Click(Command2, New System.EventArgs())
            Exit Sub
        End If
        '条件を記憶する
        For i = 0 To 100
            NowCondition(i).Press = 0
            NowCondition(i).Number = 0
            NowCondition(i).PenNo = 0
            NowCondition(i).Speed = 0
            NowCondition(i).CutNo = 0
            NowCondition(i).CutDown = 0

        Next i
        JokenKakunin.ShowDialog()
        JokenKakunin.Dispose()
        ' Cases 0 and 2 keep the defaults and 1 and 3 keep the on-screen values; 2 and 3 also
        ' rewrite the grid rows for this condition number, and 3 also replaces DefaultCondition.
        Select Case EobjSetProp.JokenSetValue
            Case 0 'データベースの値を使用する。
                For i = 0 To 100
                    NowCondition(i) = DefaultCondition(i)
                Next i

            Case 1 '画面上の値を使用する
                For i = 0 To 100
                    NowCondition(i) = TempCondition(i)
                Next i

            Case 2 'データベースの値を使用の値を順次プロットの値にする（保存しない）。
                '試し切り画面上で保存（データベース）された値を実行
                For i = 0 To 100
                    NowCondition(i) = DefaultCondition(i)
                Next i
                ' UpdateDatabase writes the rows of TempCondition, not of NowCondition.
                Call UpdateDatabase()

            Case 3 '画面上の値を使用の値を順次プロットの値にする（保存する。）。
                'デフォルトデータの条件も画面上の処理に更新する
                '試し切り画面上で保存（データベース）された値を実行
                For i = 0 To 100
                    NowCondition(i) = TempCondition(i)
                    DefaultCondition(i) = TempCondition(i)
                Next i
                Call UpdateDatabase()

        End Select
        ' Marks the test cut as finished and clears Err, in contrast to the Err.Number 2 failure
        ' paths.
        EfTestCutFlag = True
        EfTestComp = True
        Err.Clear()
        Me.Close()

    End Sub

    ''' <summary>
    ''' After the CutLine dialog, when EfCancel is False, row LastPosition + 1 of TempCondition is
    ''' appended to the lists, copied to NowCondition and made the current row, which is then cut at
    ''' once.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click

        CutLine.ShowDialog()
        CutLine.Dispose()
        If EfCancel = False Then
            LastPosition = LastPosition + 1

            List1.Items.Add(TempCondition(LastPosition).Press)
            List3.Items.Add(TempCondition(LastPosition).Speed)
            List4.Items.Add(TempCondition(LastPosition).PenNo)
            List5.Items.Add(TempCondition(LastPosition).CutDown)

            List6.Items.Add(GetPenName(TempCondition(LastPosition).CutNo))
            List7.Items.Add(TempCondition(LastPosition).Number)
            NowCondition(LastPosition) = TempCondition(LastPosition)
            PointerCounter = PointerCounter + 1
            CounterNo = 0
            Command2_Click(Command2, New System.EventArgs())
        End If
        ' EfCancel is reset in every case so a cancel in CutLine does not affect later checks of
        ' the flag.
        EfCancel = False

    End Sub


    ''' <summary>
    ''' Centres the form on the primary screen, loads the texts and fills the lists from
    ''' DefaultCondition; the lists stay disabled until the first cut.
    ''' </summary>
    Private Sub TestCut_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tmp As Short

        Me.SetBounds((Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, Windows.Forms.BoundsSpecified.X Or Windows.Forms.BoundsSpecified.Y)
        Me.Text = My.Resources.str0533    '試し切り
        Frame1.Text = My.Resources.str0600  'カット条件
        Label1.Text = My.Resources.str0323  '圧力
        Label3.Text = My.Resources.str0324  '速度
        Label4.Text = My.Resources.str0322  'ピン番号
        Label5.Text = My.Resources.str0332  '刃出し
        Label6.Text = My.Resources.str0330  'ナイフの種類
        Label7.Text = My.Resources.str0329  '回数
        Label2.Text = My.Resources.str0369  '現在
        Command2.Text = My.Resources.str0601  '試し切り
        Command1.Text = My.Resources.str0307  'キャンセル
        Command4.Text = My.Resources.str0602  'カット条件を入力

        List1.Enabled = False
        List2.Enabled = False
        List3.Enabled = False
        List4.Enabled = False
        List5.Enabled = False
        List6.Enabled = False
        List7.Enabled = False

        PointerCounter = 0
        CounterNo = 0
        EfTestCancel = False    'キャンセルフラグを解除
        '試し切り中フラグ
        ElCounter = 0
        LastPosition = 0
        ' The scan stops at the first row with Press 0 and the step back leaves the last filled
        ' index; if row 0 has Press 0, LastPosition becomes -1 and no rows are listed.
        Do While DefaultCondition(LastPosition).Press <> 0
            LastPosition = LastPosition + 1
        Loop
        LastPosition = LastPosition - 1
        fTest = False
        ' All 101 slots are copied, empty ones included, so both working arrays start equal to the
        ' defaults.
        For tmp = 0 To 100
            TempCondition(tmp) = DefaultCondition(tmp)
            NowCondition(tmp) = DefaultCondition(tmp)
        Next
        ' List2 is left empty here; Command2 fills it as rows are cut.
        For tmp = 0 To LastPosition
            List1.Items.Add(TempCondition(tmp).Press)
            List3.Items.Add(TempCondition(tmp).Speed)
            List4.Items.Add(TempCondition(tmp).PenNo)
            List5.Items.Add(TempCondition(tmp).CutDown)
            List6.Items.Add(GetPenName(TempCondition(tmp).CutNo))
            List7.Items.Add(TempCondition(tmp).Number)
        Next

    End Sub

    ''' <summary>
    ''' Replaces this condition number's rows in the CondSet grid with the filled rows of
    ''' TempCondition.
    ''' </summary>
    Private Sub UpdateDatabase()
        'データベースを更新
        Dim delno As Short
        delno = 1
        '画面項目の更新
        Do While delno < (CondSet.grdJoken.Rows.Count + 1 - 1)
            CondSet.grdJoken.CurrentCell = CondSet.grdJoken.Item(0, delno - 1)
            If Etmemory(Eizumenid).CondNo = CShort((CondSet.grdJoken.CurrentCell.Value)) Then
                CondSet.grdJoken.Rows.RemoveAt(delno - 1)
            Else
                delno = delno + 1
            End If
        Loop
        delno = 0
        ' Rows are added from row 0 up to the first one with Press 0, at most rows 0 to 99.
        Do While TempCondition(delno).Press <> 0 And delno < 100
            AddJyoken((TempCondition(delno).Press), (TempCondition(delno).Number), (Etmemory(Eizumenid).CondNo), TempCondition(delno).CutNo, TempCondition(delno).Speed, TempCondition(delno).PenNo, (TempCondition(delno).CutDown), TempCondition(delno).CutDir, TempCondition(delno).Rpm, TempCondition(delno).ZSpeed, TempCondition(delno).VUncut, TempCondition(delno).VOffset)
            delno = delno + 1
        Loop

    End Sub
    ''' <summary>
    ''' Returns column 1 of the grdPEN row found by FindCutter, or the not-registered resource
    ''' string when FindCutter returns a negative index; it also moves that grid's current cell.
    ''' </summary>
    Private Function GetPenName(ByRef tagPenNo As Short) As String
        Dim pentest As Short
        pentest = FindCutter(tagPenNo)
        If pentest > -1 Then
            CondSet.grdPEN.CurrentCell = CondSet.grdPEN.Item(1, pentest)
            GetPenName = CondSet.grdPEN.CurrentCell.Value
        Else
            GetPenName = My.Resources.str0604 'データ未登録
        End If

    End Function

    ''' <summary>
    ''' Keeps rows 0 to PointerCounter selected and the rest unselected whatever the user clicks;
    ''' the handler is detached meanwhile because each SetSelected raises this event again.
    ''' </summary>
    Private Sub list1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List1.SelectedIndexChanged, AddressOf list1_SelectedIndexChanged
        For i = 0 To List1.Items.Count - 1
            If i > PointerCounter Then
                List1.SetSelected(i, False)
            Else
                List1.SetSelected(i, True)
            End If
        Next i
        AddHandler List1.SelectedIndexChanged, AddressOf list1_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' List2 never keeps a selection: every item is deselected, with the handler detached so these
    ''' changes do not re-enter it.
    ''' </summary>
    Private Sub list2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List2.SelectedIndexChanged, AddressOf list2_SelectedIndexChanged
        For i = 0 To List2.Items.Count - 1
            List2.SetSelected(i, False)
        Next i
        AddHandler List2.SelectedIndexChanged, AddressOf list2_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same progress rule as List1, for the Speed column.
    ''' </summary>
    Private Sub list3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List3.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List3.SelectedIndexChanged, AddressOf list3_SelectedIndexChanged
        For i = 0 To List3.Items.Count - 1
            If i > PointerCounter Then
                List3.SetSelected(i, False)
            Else
                List3.SetSelected(i, True)
            End If
        Next i
        AddHandler List3.SelectedIndexChanged, AddressOf list3_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same progress rule as List1, for the PenNo column.
    ''' </summary>
    Private Sub list4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List4.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List4.SelectedIndexChanged, AddressOf list4_SelectedIndexChanged
        For i = 0 To List4.Items.Count - 1
            If i > PointerCounter Then
                List4.SetSelected(i, False)
            Else
                List4.SetSelected(i, True)
            End If
        Next i
        AddHandler List4.SelectedIndexChanged, AddressOf list4_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same progress rule as List1, for the CutDown column.
    ''' </summary>
    Private Sub list5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List5.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List5.SelectedIndexChanged, AddressOf list5_SelectedIndexChanged
        For i = 0 To List5.Items.Count - 1
            If i > PointerCounter Then
                List5.SetSelected(i, False)
            Else
                List5.SetSelected(i, True)
            End If
        Next i
        AddHandler List5.SelectedIndexChanged, AddressOf list5_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same progress rule as List1, for the knife names.
    ''' </summary>
    Private Sub list6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List6.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List6.SelectedIndexChanged, AddressOf list6_SelectedIndexChanged
        For i = 0 To List6.Items.Count - 1
            If i > PointerCounter Then
                List6.SetSelected(i, False)
            Else
                List6.SetSelected(i, True)
            End If
        Next i
        AddHandler List6.SelectedIndexChanged, AddressOf list6_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Same progress rule as List1, for the stored Number column.
    ''' </summary>
    Private Sub list7_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List7.SelectedIndexChanged
        Dim i As Short
        RemoveHandler List7.SelectedIndexChanged, AddressOf list7_SelectedIndexChanged
        For i = 0 To List7.Items.Count - 1
            If i > PointerCounter Then
                List7.SetSelected(i, False)
            Else
                List7.SetSelected(i, True)
            End If
        Next i
        AddHandler List7.SelectedIndexChanged, AddressOf list7_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Prepares the plotter the same way Command2 does, with the same Err.Number 2 exit on failure,
    ''' then calls Scaling.
    ''' </summary>
    Private Sub ScaleBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ScaleBtn.Click
        If Not EfPlotterInitComp Then
            If Not PlotPrep() Then
                Err.Number = 2
                Me.Close()
                Exit Sub
            End If
        End If
        Scaling()
    End Sub

End Class
