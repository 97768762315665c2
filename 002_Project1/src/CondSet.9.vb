' Validates and saves one cutting-condition set edited in a grid on a form. RewriteDB takes the
' rows with the current condition number out of grdJoken, adds back the MaxJokenRows entries held
' in TempCondition, then sorts and writes both files. GyoCheck checks one EditGrid row by calling
' one Check function per column. Each call moves EditGrid.CurrentCell, and CheckProcess stays True
' for the whole run. The grid handlers sort grdCondSet by numeric value, limit typed characters in
' every EditGrid column except column 3, and hide the focus rectangle.
Option Strict Off
Option Explicit On

Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form
    '切り下げチェック用フラグ
    '下記の変数内容はcfgファイルの値を反映する
    '（交換無しの場合プロッタ出力時にcfgファイルの内容と異なっていてはいけないため）
    Private Sub RewriteDB()
        ' Any runtime error shows its message unless its number is 3021, then Resume Next carries
        ' on with the statement after the one that failed, so a failed step does not stop the
        ' later saves.
        On Error GoTo SAVE_DB_ERR
        Dim i As Short
        '変更された条件セットを消す
        i = 0
        ' The bound is read again on each pass, so it follows the row count as rows are removed;
        ' the last row is never examined.
        Do While i < (grdJoken.Rows.Count - 1)
            grdJoken.CurrentCell = grdJoken.Item(0, i)
            ' A removed row shifts the next row into index i, so i only advances when nothing was
            ' removed; this catches adjacent matches, e.g. rows 2 and 3 both holding lCondNo.
            If lCondNo = CShort(grdJoken.Item(0, i).Value) Then
                grdJoken.Rows.RemoveAt(i)
            Else
                i = i + 1
            End If
        Loop
        '追加された条件セットを加える
        For i = 0 To MaxJokenRows - 1
            ' Every entry from 0 to MaxJokenRows - 1 is added under the same condition number
            ' lCondNo, so MaxJokenRows must count the filled TempCondition entries.
            AddJyoken(TempCondition(i).Press, TempCondition(i).Number, CShort(lCondNo), TempCondition(i).CutNo, _
                TempCondition(i).Speed, TempCondition(i).PenNo, TempCondition(i).CutDown, TempCondition(i).CutDir, _
                TempCondition(i).Rpm, TempCondition(i).ZSpeed, TempCondition(i).VUncut, TempCondition(i).VOffset)
        Next i
        '入力された項目をカット順にSortする
        Call JokenSort()
        '条件セットをJokenファイルに書き込む
        Call JokenSave()
        ' Sorting comes first so that JokenSave writes the rows in cut order; CondSetSave runs
        ' last.
        Call CondSetSave()
        On Error GoTo 0
        Exit Sub
SAVE_DB_ERR:
        If Err.Number <> 3021 Then MsgBox(Err.Description)
        Resume Next
    End Sub
    ''' <summary>
    ''' Returns True only if every column of row Gyo passes. On success the original current cell
    ''' and selection are restored; on failure the failing cell stays current and is cleared.
    ''' </summary>
    Private Function GyoCheck(ByVal Gyo As Short) As Boolean
        Dim Row, Col As Short
        Dim Down2 As Single
        Dim tempS As System.Windows.Forms.DataGridViewSelectedCellCollection
        Dim scell As System.Windows.Forms.DataGridViewCell
        ' The starting cell and selection are saved here so that the success path can put them
        ' back after all the cell moves below.
        Row = EditGrid.CurrentCell.RowIndex
        Col = EditGrid.CurrentCell.ColumnIndex
        tempS = EditGrid.SelectedCells
        GyoCheck = False
        CheckProcess = True
        '工具の入力チェック
        EditGrid.CurrentCell = EditGrid.Item(4, Gyo) '行移動
        ' A failed tool check skips the whole Else block and drops through to GYO_CHECK_ERR, the
        ' same as the other failures.
        If CheckTool(EditGrid.Item(4, Gyo).Value) = False Then
        Else
            '圧力の入力チェック
            EditGrid.CurrentCell = EditGrid.Item(0, Gyo) '行移動
            If CheckPress(EditGrid.Item(0, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            '速度の入力チェック
            EditGrid.CurrentCell = EditGrid.Item(1, Gyo) '行移動
            If CheckSpeed(EditGrid.Item(1, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            '回数の入力チェック
            EditGrid.CurrentCell = EditGrid.Item(2, Gyo) '行移動
            If CheckKaisu(EditGrid.Item(2, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            '刃物名の入力チェック
            EditGrid.CurrentCell = EditGrid.Item(3, Gyo) '行移動
            ' The cutter check uses the number stored in TempCondition for this row and the name
            ' shown in column 3.
            If CheckCutter((TempCondition(Gyo).CutNo), EditGrid.Item(3, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            '下げの入力チェック
            EditGrid.CurrentCell = EditGrid.Item(5, Gyo) '行移動
            ' CheckDown may rewrite this cell, and it moves the current cell to column 4 and back
            ' to column 5.
            If CheckDown(EditGrid.Item(5, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            'フライス機能が有効なら切削方向・回転数・Ｚ速度をチェック　2004.02.12
            If CFGFileData.Config.Milling = True Then               '2004.02.12
                '切削方向の入力チェック
                EditGrid.CurrentCell = EditGrid.Item(6, Gyo) '行移動
                If CheckCutDir(EditGrid.Item(6, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
                '回転数の入力チェック
                EditGrid.CurrentCell = EditGrid.Item(7, Gyo) '行移動
                If CheckRpm(EditGrid.Item(7, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
                'Ｚ速度の入力チェック
                EditGrid.CurrentCell = EditGrid.Item(8, Gyo) '行移動
                If CheckZSpeed(EditGrid.Item(8, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            End If                                                  '2004.02.12
            'ブレード空送りの入力チェック
            EditGrid.CurrentCell = EditGrid.Item(10, Gyo) '行移動
            If CheckVUncut(EditGrid.Item(10, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            'カット原点オフセットの入力チェック
            EditGrid.CurrentCell = EditGrid.Item(11, Gyo) '行移動
            If CheckVOffset(EditGrid.Item(11, Gyo).Value) = False Then GoTo GYO_CHECK_ERR
            ' The comparison reads the column of the current cell, which is moved to column 5, the
            ' depth, first. A nonzero value smaller than the one in the same column one row
            ' up fails with message 4, and 0 always passes. Row index 0 has no row above and is
            ' skipped.
            EditGrid.CurrentCell = EditGrid.Item(5, Gyo) '行移動
            ' The three blocks below are the same test guarded by different flags. Each one puts
            ' the current cell back on (5, Gyo) before it ends, so a later block compares the same
            ' pair. Example: 2.0 above and 1.5 here fails, while 0 here passes.
            If fCutDownSet = True Then
                If EditGrid.CurrentCell.RowIndex + 1 > 1 Then
                    '押込量の入力チェック
                    '現在の行の押込量を記録
                    Down2 = CSng(EditGrid.CurrentCell.Value)
                    '上の行との押込量の大小をチェック
                    EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo - 1) '行移動
                    If Down2 < CSng(EditGrid.CurrentCell.Value) And Down2 <> 0 Then
                        'コア63の不具合修正
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                        CallMsg(4)
                        GoTo GYO_CHECK_ERR
                    Else
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                    End If
                End If
            End If
            If fZPositionSet = True Then
                If EditGrid.CurrentCell.RowIndex + 1 > 1 Then
                    '押込量の入力チェック
                    '現在の行の押込量を記録
                    Down2 = CSng(EditGrid.CurrentCell.Value)
                    '上の行との押込量の大小をチェック
                    EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo - 1) '行移動
                    If Down2 < CSng(EditGrid.CurrentCell.Value) And Down2 <> 0 Then
                        'コア63の不具合修正
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                        CallMsg(4)
                        GoTo GYO_CHECK_ERR
                    Else
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                    End If
                End If
            End If
            If bZDown = True Then
                If EditGrid.CurrentCell.RowIndex + 1 > 1 Then
                    '押込量の入力チェック
                    '現在の行の押込量を記録
                    Down2 = CSng(EditGrid.CurrentCell.Value)
                    '上の行との押込量の大小をチェック
                    EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo - 1) '行移動
                    If Down2 < CSng(EditGrid.CurrentCell.Value) And Down2 <> 0 Then
                        'コア63の不具合修正
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                        CallMsg(4)
                        GoTo GYO_CHECK_ERR
                    Else
                        EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Gyo) '行移動
                    End If
                End If
            End If
            'すべての入力が規定値であることが確認された
            GyoCheck = True
            ' Rows are counted from 1 here, so passing row index 4 while MaxJokenRows is 4 raises
            ' it to 5, and RewriteDB will then save that row.
            If EditGrid.CurrentCell.RowIndex + 1 > MaxJokenRows Then MaxJokenRows = MaxJokenRows + 1
GYO_CHECK_EXIT:
            '初めて戻る
            EditGrid.CurrentCell = EditGrid.Item(CInt(Col), CInt(Row)) '行移動
            For Each scell In tempS
                scell.Selected = True
            Next scell
            CheckProcess = False
            Exit Function
        End If
' Failure path: the selection is not restored and GyoCheck stays False.
GYO_CHECK_ERR:
        CheckProcess = False
        '最初のセルに移動し、文字列セル以外をクリア
        Call GridVisibleLocate()
        ' Column 3 holds the cutter name as text and is left as typed; any other failing cell is
        ' emptied for re-entry.
        If EditGrid.CurrentCell.ColumnIndex <> 3 Then
            EditGrid.CurrentCell.Value = ""
        End If
    End Function
    ''' <summary>
    ''' Conversion or lookup errors, such as non-numeric text or a tool number of 0 that makes the
    ''' index -1, jump to the error label.
    ''' </summary>
    Private Function CheckPress(ByVal PressText As String) As Boolean
        Dim no, ToolNo, tempc As Short
        Dim mes As String
        On Error GoTo CHECK_PRESS_ERR
        CheckPress = False
        '空白なら即時抜け
        If PressText = "" Then
            mes = My.Resources.str1042 '"圧力値が入っていません"
            MsgBox(mes)
            Exit Function
        End If
        '圧力値の入力チェック
        no = CShort(PressText)
        ' The tool is read from column 4 of the current row, so the current cell must already be
        ' on row Gyo when this is called.
        ToolNo = Val(EditGrid.Item(4, EditGrid.CurrentCell.RowIndex).Value)
        EditGrid.CurrentCell = EditGrid.Item(0, EditGrid.CurrentCell.RowIndex) '行移動 'Rev07.12.12
        mes = My.Resources.str1043 '"範囲外の圧力値が入力されています"
        ' Tools whose EiTool entry is 3 always use the Henshin range. Any other tool is
        ' range-checked only while MinDiameter_Check is ticked, and otherwise any number that
        ' converts passes.
        If EiTool((ToolNo - 1)) = 3 Then  '交換工具の場合
            If no > SetMaxHenshinPress Or no < SetMinHenshinPress Then
                MsgBox(mes)
                Exit Function
            End If
        Else   '交換無し工具の場合
            If MinDiameter_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
                If no > SetMaxPress Or no < SetMinPress Then
                    MsgBox(mes)
                    Exit Function
                End If
            End If
        End If
        CheckPress = True
        Exit Function
CHECK_PRESS_ERR:
        mes = My.Resources.str1044 '"圧力値の入力内容がおかしい"
        MsgBox(mes)
    End Function
    ''' <summary>
    ''' Val turns text that is not numeric into 0 instead of raising an error, so text like "abc"
    ''' fails the range check rather than reaching the error label.
    ''' </summary>
    Private Function CheckSpeed(ByVal SpeedText As String) As Boolean
        Dim no As Single
        Dim mes As String
        On Error GoTo CHECK_SPEED_ERR
        CheckSpeed = False
        If SpeedText = "" Then
            mes = My.Resources.str1045 '"速度が入っていません"
            MsgBox(mes)
            Exit Function
        End If
        '速度値の入力チェック
        no = Val(SpeedText)
        ' Both ends are inclusive: SetMinSpeed and SetMaxSpeed themselves pass.
        If no > SetMaxSpeed Or no < SetMinSpeed Then
            mes = My.Resources.str1046 '"範囲外の速度値が入力されています"
            MsgBox(mes)
            Exit Function
        End If
        CheckSpeed = True
        Exit Function
CHECK_SPEED_ERR:
        mes = My.Resources.str1047 '"速度値の入力内容がおかしい"
        MsgBox(mes)
    End Function
    Private Function CheckKaisu(ByVal KaisuText As String) As Boolean
        Dim no As Short
        Dim mes As String
        On Error GoTo CHECK_KAISU_ERR
        CheckKaisu = False
        If KaisuText = "" Then
            mes = My.Resources.str1048 '"回数が入っていません"
            MsgBox(mes)
            Exit Function
        End If
        '回数の入力チェック
        no = CShort(KaisuText)
        If no < 1 Then
            mes = My.Resources.str1049 '"回数は１以上です"
            MsgBox(mes)
            Exit Function
        End If
        On Error GoTo 0
        CheckKaisu = True
        Exit Function
CHECK_KAISU_ERR:
        mes = My.Resources.str1050 '"回数の入力内容がおかしい"
        MsgBox(mes)
    End Function
    ''' <summary>
    ''' Fails when the cutter number is 0, when the name is empty, or when the name equals the
    ''' resource text str1037.
    ''' </summary>
    Private Function CheckCutter(ByVal CutterValue As Short, ByVal CutterName As String) As Boolean
        Dim mes As String
        Dim str As String
        'RS9320のマニュアルカットでは使用できない
        str = My.Resources.str1037 'マニュアルカット
        CheckCutter = False
        If CutterValue = 0 Or CutterName = "" Then
            mes = My.Resources.str1051 '"この工具で使用できる刃物がありません"
            MsgBox(mes)
        Else
            If CutterName = str Then
                mes = My.Resources.str1052 '"この工具は使用できません"
                MsgBox(mes)
            Else
                CheckCutter = True
            End If
        End If
    End Function
    Private Function CheckTool(ByVal ToolText As String) As Boolean
        Dim Tool As Short
        Dim mes As String
        On Error GoTo CHECK_TOOL_ERR
        CheckTool = False
        If ToolText = "" Then
            mes = My.Resources.str1053 '"工具が入っていません"
            Call DispCondMsg(mes)
            Exit Function
        End If
        ' The valid tool range is 1 to SetMaxTool inclusive; EiTool is indexed from zero, hence
        ' Tool - 1.
        Tool = CShort(ToolText)
        If Tool > SetMaxTool Or Tool < 1 Then
            mes = My.Resources.str1054 '"範囲外の工具が入力されています"
            Call DispCondMsg(mes)
            Exit Function
        End If
        '交換無しナイフＵ９のは入力できない
        If EiTool((Tool - 1)) = 4 Then
            mes = My.Resources.str1055 '"交換無し工具U9は入力できません"
            Call DispCondMsg(mes)
            Exit Function
        End If
        CheckTool = True
        Exit Function
CHECK_TOOL_ERR:
        mes = My.Resources.str1056 '"工具の入力内容がおかしい"
        Call DispCondMsg(mes)
    End Function
    ''' <summary>
    ''' With none of the three depth modes on, any entry passes after being normalised through Val;
    ''' e.g. "" becomes "0" and " 3.50" becomes "3.5". This writes to the current cell, not to
    ''' DownText.
    ''' </summary>
    Private Function CheckDown(ByVal DownText As String) As Boolean
        Dim Limit As Single
        Dim Value As Single
        Dim Tool As Integer
        Dim mes As String 'Rev07.12.12
        Dim str(20) As String
        Dim dCount As Short
        Dim ExCFGString As String
        On Error GoTo CHECK_DOWN_ERR
        CheckDown = False
        If fCutDownSet = False And fZPositionSet = False And bZDown = False Then
            If EditGrid.CurrentCell.Value = "" Then
                EditGrid.CurrentCell.Value = "0"
            Else
                EditGrid.CurrentCell.Value = CStr(Val(EditGrid.CurrentCell.Value))
            End If
            CheckDown = True
            Exit Function
        End If
        If DownText = "" Then
            mes = My.Resources.str1057 '"押込量が入っていません"
            Call DispCondMsg(mes)
            Exit Function
        End If
        Value = CSng(DownText)
        ' The current cell moves to column 4 to read the tool, then back to column 5; callers see
        ' it left on column 5.
        EditGrid.CurrentCell = EditGrid.Item(4, EditGrid.CurrentCell.RowIndex) '行移動
        Tool = Val(EditGrid.CurrentCell.Value)
        EditGrid.CurrentCell = EditGrid.Item(5, EditGrid.CurrentCell.RowIndex) '行移動
        ' Limit is set only for EiTool values 1 and 2. Otherwise it keeps its default of 0, so
        ' with fCutDownSet only a depth of 0 passes.
        If EiTool((Tool - 1)) = 1 Then
            Limit = ErHighLimit
        ElseIf EiTool((Tool - 1)) = 2 Then
            Limit = ErLowLimit
        End If
        ' Only the first flag that is set in the order fCutDownSet, fZPositionSet, bZDown picks
        ' the range, even if more than one flag is set.
        If fCutDownSet = True Then
            If Value < 0 Or Limit < Value Then
                mes = My.Resources.str1058 '"範囲外の押込量です"
                Call DispCondMsg(mes)
                Exit Function
            End If
        ElseIf fZPositionSet = True Then
            If Value < -155 Or 5 < Value Then
                mes = My.Resources.str1058 '"範囲外の押込量です"
                Call DispCondMsg(mes)
                Exit Function
            End If
        ElseIf bZDown = True Then
            ' The HeadHeigh entry is read as comma-separated numbers: the first is the minimum and
            ' the smaller of the second and the work thickness is the maximum. Example: "0,50"
            ' with a thickness of 30 gives 0 to 30.
            ExCFGString = ReadCFG("Config", "HeadHeigh", tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg")
            Call GetToken(ExCFGString, ",", str, dCount)
            ' Too few tokens or a value that is not numeric raises an error, which shows the
            ' out-of-range message.
            SetMinZDown = CShort(str(0))
            If CShort(str(1)) < EobjSetProp.mWorkThickness Then
                SetMaxZDown = CShort(str(1))
            Else
                SetMaxZDown = CShort(EobjSetProp.mWorkThickness)
            End If
            If Value < SetMinZDown Or SetMaxZDown < Value Then
                mes = My.Resources.str1058 '"範囲外の押込量です"
                Call DispCondMsg(mes)
                Exit Function
            End If
        End If
        CheckDown = True
        Exit Function
CHECK_DOWN_ERR:
        mes = My.Resources.str1058 '"範囲外の押込量です"
        Call DispCondMsg(mes)
    End Function
    ''' <summary>
    ''' Only an empty direction is rejected; any non-empty text passes.
    ''' </summary>
    Private Function CheckCutDir(ByVal pCutDirText As String) As Boolean
        Dim mes As String
        On Error GoTo CHECK_CUTDIR_ERR
        CheckCutDir = False
        If pCutDirText = "" Then
            mes = My.Resources.str1270 '"切削方向が入っていません。"
            MsgBox(mes)
            Exit Function
        End If
        CheckCutDir = True
        Exit Function
CHECK_CUTDIR_ERR:
        mes = My.Resources.str1271 '"切削方向の入力内容がおかしい"
        MsgBox(mes)
    End Function
    Private Function CheckRpm(ByVal pRpmText As String) As Boolean
        Dim TempVal As Single
        Dim mes As String
        On Error GoTo CHECK_RPM_ERR
        CheckRpm = False
        If pRpmText = "" Then
            mes = My.Resources.str1272 '"回転数が入っていません。"
            MsgBox(mes)
            Exit Function
        End If
        TempVal = CSng(Val(pRpmText))
        ' The accepted range is 5000 to 60000 inclusive; e.g. 4999 fails and 5000 passes.
        If TempVal > 60000 Or TempVal < 5000 Then     '2004.02.11 Ｚ5000→60000に変更
            mes = My.Resources.str1273 '"範囲外の回転数が入力されています。"
            mes = mes & vbCrLf
            mes = mes & "範囲は5000～60000"
            Call DispCondMsg(mes)
            Exit Function
        End If
        CheckRpm = True
        Exit Function
CHECK_RPM_ERR:
        mes = My.Resources.str1274 '"回転数の入力内容がおかしい"
        MsgBox(mes)
    End Function
    Private Function CheckZSpeed(ByVal pZSpeed As String) As Boolean
        Dim TempVal As Single
        Dim mes As String
        On Error GoTo CHECK_ZSPEED_ERR
        CheckZSpeed = False
        If pZSpeed = "" Then
            mes = My.Resources.str1275 '"Ｚ速度が入っていません。"
            MsgBox(mes)
            Exit Function
        End If
        TempVal = CSng(Val(pZSpeed))
        ' The accepted range is 1 to 100 inclusive; Val gives 0 for text that is not numeric, so
        ' such text fails here.
        If TempVal > 100 Or TempVal < 1 Then    '2004.02.11 Ｚ5～100 → 1～100に変更
            mes = My.Resources.str1276 '"範囲外のＺ速度が入力されています。"
            mes = mes & vbCrLf
            mes = mes & "範囲は1～100"
            Call DispCondMsg(mes)
            Exit Function
        End If
        CheckZSpeed = True
        Exit Function
CHECK_ZSPEED_ERR:
        mes = My.Resources.str1277 '"Ｚ速度の入力内容がおかしい"
        MsgBox(mes)
    End Function
    Private Function CheckVUncut(ByVal pVUncut As String) As Boolean
        Dim TempVal As Single
        Dim mes As String
        On Error GoTo CHECK_VUNCUT_ERR
        CheckVUncut = False
        If pVUncut = "" Then
            mes = My.Resources.str1456
            MsgBox(mes)
            Exit Function
        End If
        TempVal = CSng(Val(pVUncut))
        ' The accepted range is 0 to 20 inclusive; the same limits are used for the offset check
        ' below.
        If (TempVal > 20) Or (TempVal < 0) Then
            mes = My.Resources.str1457
            mes = mes & vbCrLf
            mes = mes & "範囲は0～20"
            Call DispCondMsg(mes)
            Exit Function
        End If
        CheckVUncut = True
        Exit Function
CHECK_VUNCUT_ERR:
        mes = My.Resources.str1458
        MsgBox(mes)
    End Function
    Private Function CheckVOffset(ByVal pVOffset As String) As Boolean
        Dim TempVal As Single
        Dim mes As String
        On Error GoTo CHECK_VOFFSET_ERR
        CheckVOffset = False
        If pVOffset = "" Then
            mes = My.Resources.str1459
            MsgBox(mes)
            Exit Function
        End If
        TempVal = CSng(Val(pVOffset))
        ' Uses the same 0 to 20 inclusive range as the blade uncut check, with its own messages.
        If (TempVal > 20) Or (TempVal < 0) Then
            mes = My.Resources.str1460
            mes = mes & vbCrLf
            mes = mes & "範囲は0～20"
            Call DispCondMsg(mes)
            Exit Function
        End If
        CheckVOffset = True
        Exit Function
CHECK_VOFFSET_ERR:
        mes = My.Resources.str1461
        MsgBox(mes)
    End Function
    ''' <summary>
    ''' Returns True only when all nine columns 0 to 8 of BottomRow are empty; columns 9 to 11 are
    ''' not looked at.
    ''' </summary>
    Private Function BottomGyoCheck(ByVal BottomRow As Short) As Boolean
        Dim Col, Row As Short
        Dim i, EmptyCount As Short
        Row = EditGrid.CurrentCell.RowIndex
        Col = EditGrid.CurrentCell.ColumnIndex
        CheckProcess = True
        EmptyCount = 0      '空のセル数
        For i = 0 To 8  '0 To 8
            If EditGrid.Item(i, BottomRow).Value = "" Then EmptyCount = CShort(EmptyCount + 1)
        Next i
        If EmptyCount = 9 Then
            BottomGyoCheck = True
        Else
            BottomGyoCheck = False
        End If
        EditGrid.CurrentCell = EditGrid.Item(Col, Row)
        CheckProcess = False
    End Function
    '行番号に応じてグリッドのスクロール
    Private Sub GridVisibleLocate()
        ' Keeps about four rows above SelectedRow in view; e.g. SelectedRow 6 scrolls to row 2,
        ' and rows 0 to 3 scroll to the top.
        If SelectedRow > 3 Then
            EditGrid.FirstDisplayedScrollingRowIndex = SelectedRow - 4
        Else
            EditGrid.FirstDisplayedScrollingRowIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Every message in this form goes to a MsgBox, whether a check calls this or calls MsgBox
    ''' directly.
    ''' </summary>
    Private Sub DispCondMsg(ByRef Msg As String)
        MsgBox(Msg)
    End Sub
    ''' <summary>
    ''' Orders rows by the numeric value of the sorted column, and values whose Val is 0 (including
    ''' blanks) are compared separately. A negative SortResult puts row 1 first in an ascending
    ''' sort.
    ''' </summary>
    Private Sub grdCondSet_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles grdCondSet.SortCompare
        Dim tdata1, tdata2 As Double
        '空白のセルがあったら最後にする
        If Val(e.CellValue1) = 0 Then
            ' Two zero values compare equal, and a zero against a nonzero value gives -1.
            e.SortResult = IIf(Val(e.CellValue2) = 0, 0, -1)
            e.Handled = True
        ElseIf Val(e.CellValue2) = 0 Then
            e.SortResult = 1
            e.Handled = True
        Else
            ' The difference is value 2 minus value 1, so larger values come first; e.g. 5 against
            ' 3 gives -2, so SortResult is -1.
            tdata1 = Val(e.CellValue2) - Val(e.CellValue1)
            If tdata1 < 0 Then
                e.SortResult = -1
            ElseIf tdata1 = 0 Then
                e.SortResult = 0
            Else
                e.SortResult = 1
            End If
            If e.SortResult = 0 Then
                '圧力の値が等しい場合は番号順に
                tdata2 = Val(grdCondSet.Item(1, e.RowIndex2).Value) - Val(grdCondSet.Item(1, e.RowIndex1).Value)
                If tdata2 < 0 Then
                    e.SortResult = -1
                ElseIf tdata2 = 0 Then
                    e.SortResult = 0
                Else
                    e.SortResult = 1
                End If
            End If
            e.Handled = True
        End If
    End Sub
    'セルへの入力による呼び出し・・・数値のみかチェックする
    Private Sub EditGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles EditGrid.EditingControlShowing
        If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then

            ' 対象のDataGridViewであるかを必要に応じてチェックする
            Dim d As DataGridView = DirectCast(sender, DataGridView)

            Dim tb As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)

            ' The editing control is reused from cell to cell, so the handler is removed first to
            ' avoid attaching it twice.
            RemoveHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress

            ' Column 3 takes free text, so only the other columns get the numeric key filter.
            If d.CurrentCell.ColumnIndex <> 3 Then
                AddHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            End If
        End If
    End Sub

    'KeyPressのイベントハンドラ。
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If TypeOf (sender) Is DataGridViewTextBoxEditingControl Then

            Dim tb As DataGridViewTextBoxEditingControl = DirectCast(sender, DataGridViewTextBoxEditingControl)

            '入力された文字が数字かどうかを調べる
            If Not (Convert.ToInt32(e.KeyChar) = 8 _
            Or Convert.ToInt32(e.KeyChar) = 127 _
            Or Convert.ToInt32(e.KeyChar) > 47 And Convert.ToInt32(e.KeyChar) < 58 _
            Or Convert.ToInt32(e.KeyChar) = 46 _
            Or Convert.ToInt32(e.KeyChar) = 45) Then '改造2010/02/03
                '数字でない時は入力しないようにする
                e.Handled = True
            End If
            ' A minus sign first empties the box and is then still typed, so the cell reads "-"
            ' alone and the number is entered after it.
            If Convert.ToInt32(e.KeyChar) = 45 Then    '2010/02/03
                tb.Text = ""        '2010/02/03
            End If                  '2010/02/03
        End If
    End Sub
    'New Changed Rev07.01.23
    Private Sub EditGrid_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles EditGrid.RowPrePaint
        ' Removes the focus rectangle from each row as it is painted.
        e.PaintParts = e.PaintParts And Not DataGridViewPaintParts.Focus
    End Sub

End Class
