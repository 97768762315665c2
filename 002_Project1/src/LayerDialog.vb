'レイヤープロパティ編集ダイアログ
''' <summary>
''' Edits a copy of the current drawing's layer table (working layer, visibility, output, colour,
''' name, order and cutting condition) and applies it to the drawing's layer memory only on OK.
''' </summary>
Public Class LayerDialog

    ''' <summary>
    ''' Filled only by DebugDataSet; ReDim(5) there gives six entries, indexes 0 to 5.
    ''' </summary>
    Dim testCutConditionName() As String
    ''' <summary>
    ''' Working copy of layerTableData(Eizumenid), filled in Load and written back only by
    ''' OkBtn_Click, so Cancel discards every edit. List index equals grid row index, and every
    ''' handler reads an entry, changes it and stores it back at the same index.
    ''' </summary>
    Dim nowLayerTableData As New List(Of LayerTable)
    ''' <summary>
    ''' IDs of layers that had layer memory when deleted; OkBtn_Click frees their memory after the
    ''' table is copied back.
    ''' </summary>
    Dim deleteLayerList As New List(Of Short)

    ''' <summary>
    ''' The grid's combo editing control for the condition column, captured in EditingControlShowing
    ''' so its events can be hooked.
    ''' </summary>
    Dim LayerDataGridOutputConditionComboBox As DataGridViewComboBoxEditingControl = Nothing

    ''' <summary>
    ''' 0 means not yet checked, 1 means a comment row with the comment condition was found at load
    ''' (BeforeCommentOutput holds the INI value), 2 means none was found.
    ''' </summary>
    Dim commentOutputStatus As Short = 0
    ''' <summary>
    ''' INI CommentOutput as it was at load; updateOutputIconCell writes that setting at once, so
    ''' Cancel puts this value back.
    ''' </summary>
    Dim BeforeCommentOutput As Boolean = False

    Dim layerDialogCondSet As New CondSet

    ''' <summary>
    ''' Highest layer ID currently in use, including layers added in this session; new layers take
    ''' nowMaxLayerID + 1.
    ''' </summary>
    Dim nowMaxLayerID As Short = 0
    ''' <summary>
    ''' Highest layer ID at load; IDs oldMaxLayerID+1 through nowMaxLayerID are the ones OkBtn_Click
    ''' must create memory for.
    ''' </summary>
    Dim oldMaxLayerID As Short = 0

    ''' <summary>
    ''' Set when a condition choice is rejected; the next CellEnter on the condition column clears
    ''' it instead of sending F4, so the drop-down does not reopen on the rejected cell.
    ''' </summary>
    Dim outputConditionErr As Boolean = False

    ''' <summary>
    ''' Seeds a default three-layer table for the current drawing when it has none, and fills the
    ''' six sample condition names.
    ''' </summary>
    Private Sub DebugDataSet()
        Dim makeLaylerTableData As New List(Of LayerTable)
        makeLaylerTableData.Clear()

        Dim makeLayerData As New LayerTable
        makeLayerData.Initialize()

        Dim layerTableDataFirst As Boolean = False

        ' With no table at all, two lists are appended so that indexes 0 and 1 exist.
        If layerTableData.Count = 0 Then
            layerTableDataFirst = True   'layerTableがまったく無い場合
            layerTableData.Add(makeLaylerTableData)
            layerTableData.Add(makeLaylerTableData)
        ElseIf LayerDataEdit.CheckLayerDataExists(Eizumenid) = -1 Then
            layerTableDataFirst = True    '存在するのに、この図面用のLayerDataがない場合
            layerTableData.Add(makeLaylerTableData)
        Else
            'layerDataが存在している場合
        End If

        If layerTableDataFirst = True Then
            makeLayerData.layerID = 0
            makeLayerData.layerName = "レイヤー1"
            makeLayerData.working = True
            makeLayerData.layerColor = ColorTranslator.ToOle(Color.Black)

            layerTableData(Eizumenid).Add(makeLayerData)

            ' Initialize resets the shared value before the second layer is filled in.
            makeLayerData.Initialize()
            makeLayerData.layerID = 1
            makeLayerData.layerName = "レイヤー2"
            makeLayerData.working = False
            makeLayerData.layerColor = ColorTranslator.ToOle(Color.Red)

            layerTableData(Eizumenid).Add(makeLayerData)

            ' No Initialize here, so the third layer keeps the second layer's other fields and
            ' only changes ID, name, working, condition and colour.
            makeLayerData.layerID = 2
            makeLayerData.layerName = "レイヤー3"
            makeLayerData.working = False
            makeLayerData.conditionID = 2
            makeLayerData.layerColor = ColorTranslator.ToOle(Color.Cyan)

            layerTableData(Eizumenid).Add(makeLayerData)
        End If

        ReDim testCutConditionName(5)
        testCutConditionName(0) = "出力条件1"
        testCutConditionName(1) = "出力条件2"
        testCutConditionName(2) = "出力条件3"
        testCutConditionName(3) = "出力条件4"
        testCutConditionName(4) = "出力条件5"
        testCutConditionName(5) = "出力条件6"

    End Sub

    ''' <summary>
    ''' Debug-only handler; Load hides this button. After the message it dumps the drawing's group
    ''' list, layer list, layer table and Etmemory data.
    ''' </summary>
    Private Sub Button_Debug_Click(sender As Object, e As EventArgs) Handles Button_Debug.Click

        Dim strings As String = "OK" & vbCrLf _
                          & "デバッグ用ファイル出力します" & vbCrLf _
                          & "1.図面データ一覧（グループから順）" & vbCrLf _
                          & "2.レイヤーデータ一覧" & vbCrLf _
                          & "3.レイヤーテーブル一覧" & vbCrLf _
                          & "4.Etmemoryデータ"

        MessageBox.Show(strings, "test", MessageBoxButtons.OK)

        Call debug_m.DebugPrintG(Etmemory(Eizumenid).Sog)
        Call debug_m.DebugPrintLayer(Etmemory(Eizumenid).Sol)
        Call debug_m.DebugPrintLayerTable()
        Call debug_m.DebugPrintEtmemoryData()
    End Sub

    ''' <summary>
    ''' Shows whether layer ID 1 uses a V-cut condition, and only when layer data exists for the
    ''' drawing (CheckLayerDataExists returns 0).
    ''' </summary>
    Private Sub LayerDataEditSample()
        Dim layerID As Short = 1
        If (LayerDataEdit.CheckLayerDataExists(Eizumenid) = 0) Then
            If (LayerDataEdit.IsVCutConditionFromLayerID(layerTableData(Eizumenid), layerID)) Then
                MessageBox.Show("指定レイヤーVカットです", "test", MessageBoxButtons.OK)
            Else
                MessageBox.Show("指定レイヤーVカットじゃないです", "test", MessageBoxButtons.OK)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Refuses to open when the drawing has no layer data or H_flag is still non-zero, otherwise
    ''' localises the captions, copies the layer table and builds the grid.
    ''' </summary>
    Private Sub layerDialog_Load(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Load

        Dim eachColumn As DataGridViewColumn

        If (LayerDataEdit.CheckLayerDataExists(Eizumenid) = 0) Then
            'かわり領域のMemory解放
            If (EDrawObj.H_flag = 9) Then
                Call E_DataEdit.Catch_Shokika
            End If

            If (EDrawObj.H_flag <> 0) Then
                MessageBox.Show(My.Resources.str0829, My.Resources.str0802, MessageBoxButtons.OK)
                Me.Close()
                Exit Sub
            End If


            Me.Text = My.Resources.str0801
            OutputOrderColumn.HeaderText = My.Resources.str0803
            WorkingIconColumn.HeaderText = My.Resources.str0804
            ShowIconColumn.HeaderText = My.Resources.str0805
            OutputIconColumn.HeaderText = My.Resources.str0806
            ColorColumn.HeaderText = My.Resources.str0807
            LayerNameColumn.HeaderText = My.Resources.str0808
            OutputConditionColumn.HeaderText = My.Resources.str0809
            NewLayerCreateBtn.Text = My.Resources.str0812
            DeleteLayerBtn.Text = My.Resources.str0813
            LayerNameChangeBtn.Text = My.Resources.str0814
            LayerUpBtn.Text = My.Resources.str0815
            LayerDownBtn.Text = My.Resources.str0816
            OkBtn.Text = My.Resources.str0817
            CancelBtn.Text = My.Resources.str0818
            Button_Debug.Visible = False
            ' Programmatic sort mode stops header clicks from re-sorting rows, which would break
            ' the row-index-equals-list-index rule every handler relies on.
            For Each eachColumn In LayerDataGrid.Columns
                eachColumn.SortMode = DataGridViewColumnSortMode.Programmatic
            Next
            ' Only the condition column stays editable; the icon and colour columns change through
            ' CellMouseDown, and names change through the rename button.
            OutputOrderColumn.ReadOnly = True
            WorkingIconColumn.ReadOnly = True
            ShowIconColumn.ReadOnly = True
            OutputIconColumn.ReadOnly = True
            ColorColumn.ReadOnly = True
            LayerNameColumn.ReadOnly = True

            ' Selected rows look like unselected ones; colour cells set their own
            ' SelectionBackColor so they keep showing the layer colour.
            LayerDataGrid.RowsDefaultCellStyle.SelectionBackColor = Color.White
            LayerDataGrid.RowsDefaultCellStyle.SelectionForeColor = Color.Black

            'データのコピー
            Call LayerDataEdit.CopyLayerListData(layerTableData(Eizumenid), nowLayerTableData)

            ' Both maximums start equal, so OK creates no memory unless layers are added.
            oldMaxLayerID = LayerDataEdit.getMaxLayerIDInLayerTableData(nowLayerTableData)
            nowMaxLayerID = oldMaxLayerID


            ' The combo items must be loaded before the grid is filled, because a combo cell whose
            ' value is not among the column's items raises a DataError when drawn.
            Call updateOutputConditionComboList()
            Call updateLayerDataGrid()

            ' updateLayerDataGrid leaves the current cell on the last row's colour cell; it is
            ' moved to that row's read-only order column.
            LayerDataGrid.CurrentCell = LayerDataGrid(OutputOrderColumn.Index, nowLayerTableData.Count - 1)

            Call setDeleteSwapButton()

            ' commentExist reads the condition cells, so it has to run after updateLayerDataGrid
            ' has filled them.
            If commentOutputStatus = 0 Then
                commentOutputStatus = commentExist()
            End If
        Else
            MessageBox.Show(My.Resources.str0823, My.Resources.str0802, MessageBoxButtons.OK)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this handles CellMouseDown and dispatches to the handler of the column
    ''' that was clicked.
    ''' </summary>
    Private Sub LayerDataGrid_CellContentClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles LayerDataGrid.CellMouseDown

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' Header clicks report -1 for the row or column and are ignored.
        If e.RowIndex = -1 Or e.ColumnIndex = -1 Then
            Exit Sub
        End If

        Dim clickRowIndex As Short = dgv.Rows(e.RowIndex).Index
        Dim clickColumIndex As Short = dgv.Columns(e.ColumnIndex).Index

        If clickColumIndex = WorkingIconColumn.Index Then
            'ワーク面アイコン
            Call WorkingIconColumn_CellContentClick(clickRowIndex, clickColumIndex)
        ElseIf clickColumIndex = ShowIconColumn.Index Then
            'レイヤー表示
            Call ShowIconColumn_CellContentClick(clickRowIndex, clickColumIndex)
        ElseIf clickColumIndex = OutputIconColumn.Index Then
            'カット出力
            Call OutputIconColumn_CellContentClick(clickRowIndex, clickColumIndex)
        ElseIf clickColumIndex = ColorColumn.Index Then
            'カラー
            Call ColorColumn_CellContentClick(clickRowIndex, clickColumIndex)
        Else
            '何もしない
        End If
    End Sub

    ''' <summary>
    ''' The grid can reuse one editing control across edits, so each handler is removed before it is
    ''' added to keep exactly one subscription. RemoveHandler matches a new delegate to the same
    ''' method, so it works even when nothing was attached.
    ''' </summary>
    Private Sub LayerDataGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles LayerDataGrid.EditingControlShowing
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then

            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            If (dgv.CurrentCell.OwningColumn.Index = OutputConditionColumn.Index) Then
                LayerDataGridOutputConditionComboBox = DirectCast(e.Control, DataGridViewComboBoxEditingControl)
                RemoveHandler LayerDataGridOutputConditionComboBox.SelectedIndexChanged, New EventHandler(AddressOf OutputConditionComboBox_SelectedIndexChanged)
                RemoveHandler LayerDataGridOutputConditionComboBox.Click, New EventHandler(AddressOf OutputConditionComboBox_Click)
                AddHandler LayerDataGridOutputConditionComboBox.SelectedIndexChanged, New EventHandler(AddressOf OutputConditionComboBox_SelectedIndexChanged)
                AddHandler LayerDataGridOutputConditionComboBox.Click, New EventHandler(AddressOf OutputConditionComboBox_Click)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the comment layer's ID and returns early for that row; no other work is done on a
    ''' click.
    ''' </summary>
    Private Sub OutputConditionComboBox_Click(sender As Object, e As EventArgs)
        Dim commentLayerID As Short
        commentLayerID = LayerDataEdit.GetLayerIDfromName("CAMLINK2_comment")

        Dim workingRowIndex As Short = LayerDataGrid.CurrentCell.RowIndex
        Dim layerData As LayerTable = nowLayerTableData(workingRowIndex)

        If layerData.layerID = commentLayerID Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Turns the chosen combo index into a condition ID and stores it in the current row, rejecting
    ''' choices that would break the rules on condition -1.
    ''' </summary>
    Private Sub OutputConditionComboBox_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim comboBox As DataGridViewComboBoxEditingControl = DirectCast(sender, DataGridViewComboBoxEditingControl)

        Dim commentLayerID As Short
        commentLayerID = LayerDataEdit.GetLayerIDfromName("CAMLINK2_comment")

        Dim workingRowIndex As Short = LayerDataGrid.CurrentCell.RowIndex
        Dim layerData As LayerTable = nowLayerTableData(workingRowIndex)

        ' The comment layer's condition cannot be changed here.
        If layerData.layerID = commentLayerID Then
            Exit Sub
        End If

        'Mould.Checkを修正
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True Then
            ' With Tomboflag set, a row that holds condition -1 cannot be changed away from it.
            ' Moving the current cell off, rewriting the cell from the stored data and moving back
            ' ends the edit and shows the old value again.
            If (layerData.conditionID = -1) Then
                MsgBox(My.Resources.str1348)
                ' Tells CellEnter to skip the F4 drop-down when the current cell returns to this
                ' condition cell.
                outputConditionErr = True

                LayerDataGrid.CurrentCell = LayerDataGrid(OutputOrderColumn.Index, nowLayerTableData.Count - 1)
                Call updateOutputConditionCell(workingRowIndex)
                LayerDataGrid.CurrentCell = LayerDataGrid(OutputConditionColumn.Index, workingRowIndex)
                Exit Sub
            End If
        End If

        ' Example: index 0 gives -1, index 1 gives -2, index 3 gives the ID of the second name
        ' loaded from grdCutConditionName, and no selection (-1) gives 0.
        Dim outputCondID As Short = getCutConditionIDFromComboIndex(comboBox.SelectedIndex)

        If (outputCondID = -1) Then
            Dim tomboLayerID As Short

            ' Only one layer may hold condition -1. If another layer has it, the choice is
            ' rejected and the cell is restored the same way as above.
            tomboLayerID = LayerDataEdit.getTomboLayerIDFromLayerData(nowLayerTableData)
            If tomboLayerID <> -1 And tomboLayerID <> layerData.layerID Then
                MessageBox.Show(My.Resources.str0827, My.Resources.str0802, MessageBoxButtons.OK)

                outputConditionErr = True

                LayerDataGrid.CurrentCell = LayerDataGrid(OutputOrderColumn.Index, nowLayerTableData.Count - 1)
                Call updateOutputConditionCell(workingRowIndex)
                LayerDataGrid.CurrentCell = LayerDataGrid(OutputConditionColumn.Index, workingRowIndex)
                Exit Sub
            End If
            ' Output is switched off on the local copy; it is stored with the new condition below.
            layerData.output = False
        End If

        ' 0 means the combo has no selection, so nothing is stored.
        If outputCondID = 0 Then
            Exit Sub
        End If

        layerData.conditionID = outputCondID
        nowLayerTableData(workingRowIndex) = layerData

        ' For -1 the output icon is redrawn as off; for other IDs the chosen item's text is passed
        ' to LayerDataEdit.
        If outputCondID = -1 Then
            Call updateOutputIconCell(workingRowIndex)

        Else
            LayerDataEdit.ChangedConditionName = CStr(comboBox.Items(comboBox.SelectedIndex))
        End If

    End Sub


    ''' <summary>
    ''' Moves the single working flag to the clicked row by setting it there and clearing it on the
    ''' old working row; clicking the working row or the comment layer does nothing.
    ''' </summary>
    Private Sub WorkingIconColumn_CellContentClick(clickRowIndex As Short, clickColumIndex As Short)

        Dim nowWorkingLayerIndex As Short
        Dim commentLayerID As Short

        commentLayerID = LayerDataEdit.GetLayerIDfromName("CAMLINK2_comment")

        nowWorkingLayerIndex = LayerDataEdit.getWorkingLayerIndex(nowLayerTableData)
        If nowWorkingLayerIndex = clickRowIndex Then
            Exit Sub
        End If

        Dim layerData As LayerTable
        layerData = nowLayerTableData(clickRowIndex)

        If layerData.layerID = commentLayerID Then
            Exit Sub
        End If

        layerData.working = True
        nowLayerTableData(clickRowIndex) = layerData

        ' The old index is still valid because the clicked row was shown to be a different row
        ' above.
        layerData = nowLayerTableData(nowWorkingLayerIndex)
        layerData.working = False
        nowLayerTableData(nowWorkingLayerIndex) = layerData

        ' The whole column is redrawn because two rows changed.
        Call updateWorkingIconColumn()

    End Sub

    Private Sub ShowIconColumn_CellContentClick(clickRowIndex As Short, clickColumIndex As Short)
        Dim layerData As LayerTable
        layerData = nowLayerTableData(clickRowIndex)

        If layerData.show = True Then
            layerData.show = False
        Else
            layerData.show = True
        End If

        nowLayerTableData(clickRowIndex) = layerData

        Call updateShowIconCell(clickRowIndex)
    End Sub

    ''' <summary>
    ''' Layers on condition -1 cannot have output switched on, because selecting -1 forced output
    ''' off.
    ''' </summary>
    Private Sub OutputIconColumn_CellContentClick(clickRowIndex As Short, clickColumIndex As Short)
        Dim layerData As LayerTable
        layerData = nowLayerTableData(clickRowIndex)

        If (layerData.conditionID = -1) Then
            Exit Sub
        End If

        If layerData.output = True Then
            layerData.output = False
        Else
            layerData.output = True
        End If

        nowLayerTableData(clickRowIndex) = layerData

        Call updateOutputIconCell(clickRowIndex)
    End Sub

    ''' <summary>
    ''' SelectColor is the global value shared with ColorSelectDialog. It is set to the layer's OLE
    ''' colour before the modal dialog and read back after it closes.
    ''' </summary>
    Private Sub ColorColumn_CellContentClick(clickRowIndex As Short, clickColumIndex As Short)
        Dim layerData As LayerTable

        layerData = nowLayerTableData(clickRowIndex)

        SelectColor = layerData.layerColor
        ColorSelectDialog.ShowDialog()

        layerData.layerColor = SelectColor

        nowLayerTableData(clickRowIndex) = layerData

        Call updateColorCell(clickRowIndex)
    End Sub

    ''' <summary>
    ''' An F4 keystroke opens the combo's drop-down, so one click on a condition cell is enough to
    ''' choose.
    ''' </summary>
    Private Sub DataGridView1_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles LayerDataGrid.CellEnter
        'combo boxのクリック１発でポップアップする

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        If (dgv.Columns(e.ColumnIndex).Index = OutputConditionColumn.Index) Then
            If (outputConditionErr = False) Then
                SendKeys.Send("{F4}")
            Else
                outputConditionErr = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Commits the working table, creates memory for layers added in this session and frees memory
    ''' for deleted ones, then redraws and refreshes menus.
    ''' </summary>
    Private Sub OkBtn_Click(sender As Object, e As EventArgs) Handles OkBtn.Click
        Call LayerDataEdit.CopyLayerListData(nowLayerTableData, layerTableData(Eizumenid))

        Dim index As Integer

        ' Example: oldMaxLayerID 3 with two layers added gives nowMaxLayerID 5, so layers 4 and 5
        ' get memory; an empty range when no layer was added.
        For index = (oldMaxLayerID + 1) To nowMaxLayerID
            Call LayerDataEdit.createLayerFromLayerID(index, Eizumenid)
        Next

        For index = 0 To deleteLayerList.Count - 1
            Call LayerDataEdit.deleteLayerMemoryFromLayerID(deleteLayerList(index), Eizumenid)
        Next
        ' The follow-up call on the layer data runs only when at least one layer's memory was
        ' deleted.
        If deleteLayerList.Count <> 0 Then
            Call LayerDataEdit.LayerDataIDReet(Eizumenid)
        End If

        Me.Close()

        EDrawObj.FormSaveCheck = True

        Call ReDrawSelect()
        Call DrawDataSet()

        'UNDO
        MDIForm1.undo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items("Undo").Enabled = False
        UndoBuf.UnRedo = False
        'REDO
        MDIForm1.redo_edit_menu.Enabled = False
        MDIForm1.Toolbar1.Items("Redo").Enabled = False
        RedoBuf.UnRedo = False

        ' With no group data (Sog is a zero pointer) the menus are dimmed; otherwise they are set
        ' up.
        If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) Then
            Call MenueDim()
        Else
            Call MenueSet()
        End If


    End Sub

    ''' <summary>
    ''' Closing without copying drops every table edit; only the INI comment setting, which was
    ''' written live, needs restoring.
    ''' </summary>
    Private Sub CancelBtn_Click(sender As Object, e As EventArgs) Handles CancelBtn.Click

        ' Restored only in status 1, the only case in which BeforeCommentOutput was saved.
        If commentOutputStatus = 1 Then
            INIFileData.Other.CommentOutput = BeforeCommentOutput
        End If

        'キャンセルボタン
        Me.Close()
    End Sub

    Private Sub NewLayerCreateBtn_Click(sender As Object, e As EventArgs) Handles NewLayerCreateBtn.Click
        Dim layerTableDataOne As LayerTable
        Dim layerNameSetDialog As New LayerNameSetDialog

        ' The table is capped at 100 layers.
        If (nowLayerTableData.Count >= 100) Then
            MessageBox.Show(My.Resources.str1316, My.Resources.str0802, MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim layerName As String = ""

        layerNameSetDialog.modeSet_NewLayer()
        ' getNewLayerName proposes a default name; getSetLayerName returns True only when a name
        ' was confirmed and supplies it in layerName.
        layerNameSetDialog.setSetLayerName(LayerDataEdit.getNewLayerName(nowLayerTableData))
        layerNameSetDialog.ShowDialog()

        If layerNameSetDialog.getSetLayerName(layerName) Then
            layerNameSetDialog.Dispose()

            layerTableDataOne.Initialize()

            layerTableDataOne.layerName = layerName
            ' New IDs follow the running maximum, which keeps the added IDs contiguous for
            ' OkBtn_Click.
            nowMaxLayerID += 1
            layerTableDataOne.layerID = nowMaxLayerID

            ' The list entry is added before the grid row, and updateLayerDataGridByRow checks the
            ' grid's RowCount, so both must grow by one before the row is filled.
            nowLayerTableData.Add(layerTableDataOne)
            '追加
            LayerDataGrid.Rows.Add()
            If updateLayerDataGridByRow(LayerDataGrid.Rows.Count - 1) Then
                'OK
            End If

            Call setDeleteSwapButton()
        Else
            'CANCELボタン
            layerNameSetDialog.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the working layer, not the clicked row, and hands the working flag to a neighbouring
    ''' layer. At least one layer always remains.
    ''' </summary>
    Private Sub DeleteLayerBtn_Click(sender As Object, e As EventArgs) Handles DeleteLayerBtn.Click

        Dim layerNameSetDialog As New LayerNameSetDialog
        If nowLayerTableData.Count = 1 Then
            Exit Sub
        End If

        Dim layerIndex As Short = LayerDataEdit.getWorkingLayerIndex(nowLayerTableData)

        Dim workingID As Integer = nowLayerTableData(layerIndex).layerID

        'Mould.Checkを修正
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True Then
            ' With Tomboflag set, a working layer on condition -1 cannot be deleted.
            If (nowLayerTableData(layerIndex).conditionID = -1) Then
                MsgBox(My.Resources.str1348)
                Exit Sub
            End If
        End If

        Dim M_LayerPtr As IntPtr
        Dim M_Layer As M_Layer
        ' Only layers that already have layer memory are queued for deletion. A layer whose memory
        ' holds data (dataCount not 0) needs confirmation, and Cancel leaves everything unchanged.
        If LayerDataEdit.GetLayerPtrFromLayerID(workingID, Eizumenid, M_LayerPtr) Then
            Call debug_m.GetLayerWrapper(M_Layer, M_LayerPtr)

            If (M_Layer.dataCount <> 0) Then
                Dim result As DialogResult = MessageBox.Show(My.Resources.str0822, My.Resources.str0813,
                                                                   MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                If result = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            deleteLayerList.Add(workingID)
        End If

        ' A layer added in this session is removed by shifting the later added IDs down by one.
        ' Example: oldMax 3, added 4, 5 and 6, delete 5: ID 6 becomes 5, nowMax becomes 5, and OK
        ' creates 4 and 5.
        If (workingID > oldMaxLayerID) Then
            Dim setLayerIndex As Short
            Dim layerData As LayerTable
            Dim index As Integer

            For index = (workingID + 1) To nowMaxLayerID
                setLayerIndex = LayerDataEdit.GetLayerIndexFromLayerID(index, nowLayerTableData)
                layerData = nowLayerTableData(setLayerIndex)
                layerData.layerID -= 1
                nowLayerTableData(setLayerIndex) = layerData
            Next

            nowMaxLayerID -= 1
        End If

        Dim swapIndex As Integer

        ' The working flag goes to the row above, or to the row below when the first row is
        ' deleted.
        If layerIndex = 0 Then
            swapIndex = layerIndex + 1
        Else
            swapIndex = layerIndex - 1
        End If
        ' The comment layer is passed over for the nearest other row when one exists.
        If nowLayerTableData(swapIndex).layerID = LayerDataEdit.GetLayerIDfromName("CAMLINK2_comment") Then
            ' Example: deleting row 0 of three when row 1 is the comment layer picks row 2.
            ' Deleting row 0 of two leaves row 1, so the comment layer becomes working when no
            ' other row exists.
            If layerIndex = 0 And nowLayerTableData.Count > 2 Then
                swapIndex = layerIndex + 2
            ElseIf layerIndex > 0 And layerIndex < nowLayerTableData.Count - 1 Then
                swapIndex = layerIndex + 1
            ElseIf layerIndex > 1 Then
                swapIndex = layerIndex - 2
            End If
        End If

        Dim swapLayerData As LayerTable

        ' The flag is set before RemoveAt, while swapIndex still points at the row it named.
        swapLayerData = nowLayerTableData(swapIndex)
        swapLayerData.working = True
        nowLayerTableData(swapIndex) = swapLayerData

        nowLayerTableData.RemoveAt(layerIndex)

        ' The grid is rebuilt in full because every later row shifts up by one.
        Call updateLayerDataGrid()
        Call setDeleteSwapButton()
        LayerDataGrid.CurrentCell = LayerDataGrid(OutputOrderColumn.Index, 0)

    End Sub

    ''' <summary>
    ''' Delete, up and down need at least two layers.
    ''' </summary>
    Private Sub setDeleteSwapButton()
        If (nowLayerTableData.Count < 2) Then
            DeleteLayerBtn.Enabled = False
            LayerUpBtn.Enabled = False
            LayerDownBtn.Enabled = False
        Else
            DeleteLayerBtn.Enabled = True
            LayerUpBtn.Enabled = True
            LayerDownBtn.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Renames the working layer; getSetLayerName returns False when the dialog was cancelled.
    ''' </summary>
    Private Sub LayerNameChangeBtn_Click(sender As Object, e As EventArgs) Handles LayerNameChangeBtn.Click
        Dim layerTableDataOne As LayerTable
        Dim layerNameSetDialog As New LayerNameSetDialog

        Dim layerName As String
        Dim nowWorkingLayerIndex As Short

        nowWorkingLayerIndex = LayerDataEdit.getWorkingLayerIndex(nowLayerTableData)

        layerName = nowLayerTableData(nowWorkingLayerIndex).layerName

        layerNameSetDialog.modeSet_ChangeName()
        layerNameSetDialog.setSetLayerName(layerName)
        layerNameSetDialog.ShowDialog()

        If layerNameSetDialog.getSetLayerName(layerName) = False Then
            layerNameSetDialog.Dispose()
        Else
            layerNameSetDialog.Dispose()

            layerTableDataOne = nowLayerTableData(nowWorkingLayerIndex)
            layerTableDataOne.layerName = layerName
            nowLayerTableData(nowWorkingLayerIndex) = layerTableDataOne

            Call updateLayerNameCell(nowWorkingLayerIndex)
        End If

    End Sub

    ''' <summary>
    ''' Swaps the working layer's entry with the one above. The working flag travels with the entry,
    ''' so repeated clicks keep moving the same layer.
    ''' </summary>
    Private Sub LayerUpBtn_Click(sender As Object, e As EventArgs) Handles LayerUpBtn.Click
        Dim nowWorkingLayerIndex As Short = LayerDataEdit.getWorkingLayerIndex(nowLayerTableData)
        If nowWorkingLayerIndex = 0 Then
            Exit Sub
        End If

        If nowLayerTableData.Count < 2 Then
            Exit Sub
        End If

        Dim layerData As LayerTable
        Dim layerDataUpper As LayerTable
        layerData = nowLayerTableData(nowWorkingLayerIndex)
        layerDataUpper = nowLayerTableData(nowWorkingLayerIndex - 1)

        nowLayerTableData(nowWorkingLayerIndex) = layerDataUpper
        nowLayerTableData(nowWorkingLayerIndex - 1) = layerData

        ' Redrawing both rows updates every column, including the order numbers, which are row
        ' index + 1.
        Call updateLayerDataGridByRow(nowWorkingLayerIndex)
        Call updateLayerDataGridByRow(nowWorkingLayerIndex - 1)
    End Sub

    ''' <summary>
    ''' Same as LayerUpBtn_Click, but swaps the entry with the one below.
    ''' </summary>
    Private Sub LayerDownBtn_Click(sender As Object, e As EventArgs) Handles LayerDownBtn.Click
        Dim nowWorkingLayerIndex As Short = LayerDataEdit.getWorkingLayerIndex(nowLayerTableData)
        If nowWorkingLayerIndex = nowLayerTableData.Count - 1 Then
            Exit Sub
        End If

        If nowLayerTableData.Count < 2 Then
            Exit Sub
        End If

        Dim layerData As LayerTable
        Dim layerDataUpper As LayerTable
        layerData = nowLayerTableData(nowWorkingLayerIndex)
        layerDataUpper = nowLayerTableData(nowWorkingLayerIndex + 1)

        nowLayerTableData(nowWorkingLayerIndex) = layerDataUpper
        nowLayerTableData(nowWorkingLayerIndex + 1) = layerData

        Call updateLayerDataGridByRow(nowWorkingLayerIndex)
        Call updateLayerDataGridByRow(nowWorkingLayerIndex + 1)
    End Sub

    ''' <summary>
    ''' Item order sets the index mapping in getCutConditionIDFromComboIndex: item 0 is str0811
    ''' (-1), item 1 is str1465 (-2), and item 2+k is row k of grdCutConditionName. Items are
    ''' appended, so this must run only once.
    ''' </summary>
    Private Sub updateOutputConditionComboList()

        OutputConditionColumn.Items.Add(My.Resources.str0811)
        OutputConditionColumn.Items.Add(My.Resources.str1465)   'コメント用出力条件

        Call PlotModule.grdCutConditionNameLoad()

        Dim index As Integer

        For index = 0 To CondSet.grdCutConditionName.Rows.Count - 1
            OutputConditionColumn.Items.Add(CondSet.grdCutConditionName(CondSet.grdCutConditionName_CutConditionName_Column.Index, index).Value)
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds every row from nowLayerTableData, setting each value by moving CurrentCell onto the
    ''' cell.
    ''' </summary>
    Private Sub updateLayerDataGrid()
        Dim index As Integer
        Dim workingBMP As Bitmap = My.Resources.LayerDialog_WorkingIcon
        Dim showBMP As Bitmap = My.Resources.LayerDialog_ShowIcon
        Dim outputBMP As Bitmap = My.Resources.LayerDialog_OutputIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable

        LayerDataGrid.Rows.Clear()
        LayerDataGrid.RowCount = nowLayerTableData.Count

        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)

            LayerDataGrid.CurrentCell = LayerDataGrid(LayerNameColumn.Index, index)
            LayerDataGrid.CurrentCell.Value = layerData.layerName

            LayerDataGrid.CurrentCell = LayerDataGrid(OutputConditionColumn.Index, index)

            ' Condition 0 shows an empty cell.
            If layerData.conditionID <> 0 Then
                LayerDataGrid.CurrentCell.Value = CondSet.getCutConditionNameFromID(layerData.conditionID)
            Else
                LayerDataGrid.CurrentCell.Value = ""
            End If

            ' The comment layer showing the comment condition gets a read-only condition cell, so
            ' its condition cannot be changed.
            If (layerData.layerName = "CAMLINK2_comment" And LayerDataGrid.CurrentCell.Value = My.Resources.str1465) Then
                LayerDataGrid.CurrentCell.ReadOnly = True
            Else
                LayerDataGrid.CurrentCell.ReadOnly = False
            End If

            LayerDataGrid.CurrentCell = LayerDataGrid(OutputOrderColumn.Index, index)
            LayerDataGrid.CurrentCell.Value = index + 1


            LayerDataGrid.CurrentCell = LayerDataGrid(WorkingIconColumn.Index, index)

            If layerData.working Then
                LayerDataGrid.CurrentCell.Value = workingBMP
            Else
                LayerDataGrid.CurrentCell.Value = offBMP
            End If

            LayerDataGrid.CurrentCell = LayerDataGrid(ShowIconColumn.Index, index)
            If layerData.show Then
                LayerDataGrid.CurrentCell.Value = showBMP
            Else
                LayerDataGrid.CurrentCell.Value = offBMP
            End If

            LayerDataGrid.CurrentCell = LayerDataGrid(OutputIconColumn.Index, index)
            ' For that same comment row, the output icon reflects the INI CommentOutput setting,
            ' not the layer's output field.
            If (layerData.layerName = "CAMLINK2_comment" And LayerDataGrid(OutputConditionColumn.Index, index).Value = My.Resources.str1465) Then
                If INIFileData.Other.CommentOutput = True Then
                    LayerDataGrid.CurrentCell.Value = outputBMP
                Else
                    LayerDataGrid.CurrentCell.Value = offBMP
                End If
            Else
                If layerData.output Then
                    LayerDataGrid.CurrentCell.Value = outputBMP
                Else
                    LayerDataGrid.CurrentCell.Value = offBMP
                End If

            End If

            LayerDataGrid.CurrentCell = LayerDataGrid(ColorColumn.Index, index)


            ' Layer colours are stored as OLE colour integers and converted for display.
            LayerDataGrid.CurrentCell.Style.BackColor = ColorTranslator.FromOle(layerData.layerColor)
            LayerDataGrid.CurrentCell.Style.SelectionBackColor = ColorTranslator.FromOle(layerData.layerColor)
        Next
    End Sub

    Private Sub updateWorkingIconColumn()
        Dim workingBMP As Bitmap = My.Resources.LayerDialog_WorkingIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            If layerData.working Then
                LayerDataGrid(WorkingIconColumn.Index, index).Value = workingBMP
            Else
                LayerDataGrid(WorkingIconColumn.Index, index).Value = offBMP
            End If
        Next
    End Sub

    Private Sub updateShowIconColumn()
        Dim showBMP As Bitmap = My.Resources.LayerDialog_ShowIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            If layerData.show Then
                LayerDataGrid(ShowIconColumn.Index, index).Value = showBMP
            Else
                LayerDataGrid(ShowIconColumn.Index, index).Value = offBMP
            End If
        Next
    End Sub

    Private Sub updateOutputIconColumn()
        Dim outputBMP As Bitmap = My.Resources.LayerDialog_OutputIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            If layerData.output Then
                LayerDataGrid(OutputIconColumn.Index, index).Value = outputBMP
            Else
                LayerDataGrid(OutputIconColumn.Index, index).Value = offBMP
            End If
        Next
    End Sub

    Private Sub updateColorColumn()
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            LayerDataGrid(ColorColumn.Index, index).Style.BackColor = ColorTranslator.FromOle(layerData.layerColor)
            LayerDataGrid(ColorColumn.Index, index).Style.SelectionBackColor = ColorTranslator.FromOle(layerData.layerColor)
        Next
    End Sub

    Private Sub updateLayerNameColumn()
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            LayerDataGrid(LayerNameColumn.Index, index).Value = layerData.layerName
        Next
    End Sub

    Private Sub updateOutputConditionColumn()
        Dim layerData As LayerTable
        Dim index As Integer
        For index = 0 To nowLayerTableData.Count - 1
            layerData = nowLayerTableData(index)
            ' This column refresh leaves condition -1 empty, while the per-cell and full refreshes
            ' leave condition 0 empty.
            If layerData.conditionID <> -1 Then
                LayerDataGrid(OutputConditionColumn.Index, index).Value = CondSet.getCutConditionNameFromID(layerData.conditionID)
            Else
                LayerDataGrid(OutputConditionColumn.Index, index).Value = ""
            End If
        Next
    End Sub

    ''' <summary>
    ''' Like the other per-cell updaters, this returns False when rowIndex is past the end of the
    ''' list; negative indexes are not checked.
    ''' </summary>
    Private Function updateOutputOrderCell(rowIndex As Integer) As Boolean

        updateOutputOrderCell = False

        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        LayerDataGrid(OutputOrderColumn.Index, rowIndex).Value = rowIndex + 1
        updateOutputOrderCell = True
    End Function

    Private Function updateWorkingIconCell(rowIndex As Integer) As Boolean

        updateWorkingIconCell = False

        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim workingBMP As Bitmap = My.Resources.LayerDialog_WorkingIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable
        layerData = nowLayerTableData(rowIndex)
        If layerData.working Then
            LayerDataGrid(WorkingIconColumn.Index, rowIndex).Value = workingBMP
        Else
            LayerDataGrid(WorkingIconColumn.Index, rowIndex).Value = offBMP
        End If

        updateWorkingIconCell = True
    End Function

    Private Function updateShowIconCell(rowIndex As Integer) As Boolean

        updateShowIconCell = False

        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim showBMP As Bitmap = My.Resources.LayerDialog_ShowIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable
        layerData = nowLayerTableData(rowIndex)
        If layerData.show Then
            LayerDataGrid(ShowIconColumn.Index, rowIndex).Value = showBMP
        Else
            LayerDataGrid(ShowIconColumn.Index, rowIndex).Value = offBMP
        End If

        updateShowIconCell = True
    End Function

    ''' <summary>
    ''' Besides drawing the icon, for the comment row showing the comment condition this writes the
    ''' layer's output state into the INI CommentOutput setting at once, which is why Cancel
    ''' restores it.
    ''' </summary>
    Private Function updateOutputIconCell(rowIndex As Integer) As Boolean
        updateOutputIconCell = False

        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim outputBMP As Bitmap = My.Resources.LayerDialog_OutputIcon
        Dim offBMP As Bitmap = My.Resources.LayerDialog_IconOFF
        Dim layerData As LayerTable

        layerData = nowLayerTableData(rowIndex)
        If layerData.output Then
            LayerDataGrid(OutputIconColumn.Index, rowIndex).Value = outputBMP
        Else
            LayerDataGrid(OutputIconColumn.Index, rowIndex).Value = offBMP
        End If

        If (layerData.layerName = "CAMLINK2_comment" And LayerDataGrid(OutputConditionColumn.Index, rowIndex).Value = My.Resources.str1465) Then
            If layerData.output = True Then
                INIFileData.Other.CommentOutput = True
            Else
                INIFileData.Other.CommentOutput = False
            End If
        End If

        updateOutputIconCell = True
    End Function

    ''' <summary>
    ''' Never assigns its result, so it returns False; updateLayerDataGridByCell ignores it.
    ''' </summary>
    Private Function updateColorCell(rowIndex As Integer) As Boolean
        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim layerData As LayerTable
        layerData = nowLayerTableData(rowIndex)

        LayerDataGrid(ColorColumn.Index, rowIndex).Style.BackColor = ColorTranslator.FromOle(layerData.layerColor)
        LayerDataGrid(ColorColumn.Index, rowIndex).Style.SelectionBackColor = ColorTranslator.FromOle(layerData.layerColor)
    End Function

    Private Function updateLayerNameCell(rowIndex As Integer) As Boolean

        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim layerData As LayerTable
        layerData = nowLayerTableData(rowIndex)
        LayerDataGrid(LayerNameColumn.Index, rowIndex).Value = layerData.layerName
    End Function

    ''' <summary>
    ''' Like updateLayerDataGrid, this also reapplies the read-only lock for the comment row.
    ''' </summary>
    Private Function updateOutputConditionCell(rowIndex As Integer) As Boolean
        If rowIndex > nowLayerTableData.Count - 1 Then
            Exit Function
        End If

        Dim layerData As LayerTable
        layerData = nowLayerTableData(rowIndex)
        If layerData.conditionID <> 0 Then
            LayerDataGrid(OutputConditionColumn.Index, rowIndex).Value = CondSet.getCutConditionNameFromID(layerData.conditionID)
        Else
            LayerDataGrid(OutputConditionColumn.Index, rowIndex).Value = ""
        End If

        If (layerData.layerName = "CAMLINK2_comment" And LayerDataGrid(OutputConditionColumn.Index, rowIndex).Value = My.Resources.str1465) Then
            LayerDataGrid(OutputConditionColumn.Index, rowIndex).ReadOnly = True
        Else
            LayerDataGrid(OutputConditionColumn.Index, rowIndex).ReadOnly = False
        End If

    End Function

    ''' <summary>
    ''' Updates each column of one row and returns False as soon as a column index has no updater.
    ''' </summary>
    Private Function updateLayerDataGridByRow(rowIndex As Integer) As Boolean
        Dim index As Integer
        Dim result As Boolean
        updateLayerDataGridByRow = False

        If rowIndex > LayerDataGrid.RowCount - 1 Then
            Exit Function
        End If

        For index = 0 To LayerDataGrid.ColumnCount - 1
            result = updateLayerDataGridByCell(index, rowIndex)
            If result = False Then
                Exit Function
            End If
        Next
        updateLayerDataGridByRow = True
    End Function

    ''' <summary>
    ''' Returns True for any of the seven known columns, whatever the per-cell updater returned.
    ''' </summary>
    Private Function updateLayerDataGridByCell(columIndex As Integer, rowIndex As Integer) As Boolean
        updateLayerDataGridByCell = False
        If rowIndex > LayerDataGrid.RowCount - 1 Then
            Exit Function
        End If

        If columIndex > LayerDataGrid.ColumnCount - 1 Then
            Exit Function
        End If

        Select Case columIndex
            Case OutputOrderColumn.Index
                Call updateOutputOrderCell(rowIndex)
            Case WorkingIconColumn.Index
                Call updateWorkingIconCell(rowIndex)
            Case ShowIconColumn.Index
                Call updateShowIconCell(rowIndex)
            Case OutputIconColumn.Index
                Call updateOutputIconCell(rowIndex)
            Case ColorColumn.Index
                Call updateColorCell(rowIndex)
            Case LayerNameColumn.Index
                Call updateLayerNameCell(rowIndex)
            Case OutputConditionColumn.Index
                Call updateOutputConditionCell(rowIndex)
            Case Else
                Exit Function
        End Select
        updateLayerDataGridByCell = True
    End Function

    ''' <summary>
    ''' Maps a combo index to a condition ID. Other names are resolved through CondSet by the item's
    ''' text, and no selection (-1) returns the default 0.
    ''' </summary>
    Private Function getCutConditionIDFromComboIndex(comboIndex As Integer) As Short
        getCutConditionIDFromComboIndex = 0
        Dim outputCondString As String = ""

        Select Case comboIndex
            Case 0
                getCutConditionIDFromComboIndex = -1
            Case 1
                getCutConditionIDFromComboIndex = -2
            Case -1
            Case Else
                outputCondString = OutputConditionColumn.Items.Item(comboIndex)
                getCutConditionIDFromComboIndex = CondSet.getCutConditionIDFromName(outputCondString)
        End Select

    End Function

    ''' <summary>
    ''' Reads condition text from the grid, so it only works after updateLayerDataGrid. Returns 1,
    ''' and saves the current INI setting, when a comment row with the comment condition exists;
    ''' otherwise returns 2.
    ''' </summary>
    Private Function commentExist() As Short

        Dim index As Integer
        Dim layer As LayerTable

        For index = 0 To nowLayerTableData.Count - 1
            layer = nowLayerTableData(index)
            If (layer.layerName = "CAMLINK2_comment" And LayerDataGrid(OutputConditionColumn.Index, index).Value = My.Resources.str1465) Then
                BeforeCommentOutput = INIFileData.Other.CommentOutput
                Return 1
            End If
        Next
        Return 2
    End Function

End Class
