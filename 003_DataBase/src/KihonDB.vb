' Edits the pen list and the cutting-condition names of one settings folder in two grids, and
' keeps grdCondSet and grdJoken, loaded from the same folder, in step with them by condition and
' pen number. Load ends a second running instance, needs a command-line argument, builds the
' folder path from My Documents, CAMLINK2 and the first argument, and fills all four grids from
' CSV files. Row validation checks each edited row's number and name. When a number changes, it
' rewrites the linked rows using the old number kept in the ID cell's Tag. Exit writes all four
' grids back and closes only when no writer set bError. On Mono the same checks are driven from
' CellEndEdit and CurrentCellChanged through grdEdited and iEditedRow.
Option Strict Off
Option Explicit On

Imports System.Math
Friend Class KihonDB
    Inherits System.Windows.Forms.Form
    Public AvailableGrid As Integer '新規行入力OK／NG用フラグ -1:OK 0:ATU 1:ZAI 2:PEN

    Public mtlSelectedRow As Integer
    Public tickSelectedRow As Integer
    Public cutSelectedRow As Integer

    ''' <summary>
    ''' Set to True while Load fills the grids and while Exit writes the files, and set back to
    ''' False afterwards, including when a write fails.
    ''' </summary>
    Dim grdSelCancel As Boolean
    Dim FirstATU As Boolean
    Dim FirstZAI As Boolean
    Dim FirstPEN As Boolean 'フォーカス制御
    Dim grdNewLine As Boolean '新規行キー入力 on off
    Dim fNowInput As Boolean '入力中のフラグ　True：入力中  Flase:非入力中
    Dim fTabSelRollback As Boolean
    ''' <summary>
    ''' Set by each of the four rewrite methods when its file operation throws; EndButton_Click
    ''' clears it before writing and reads it afterwards to decide whether to close. The two
    ''' condition loaders also overwrite it.
    ''' </summary>
    Dim bError As Boolean
    Dim bDragged As Boolean

    ''' <summary>
    ''' My Documents path plus MYSETTING_FOLDER_NAME, ending in a backslash; MyPens.csv is read and
    ''' written directly in this folder, so the pen list is shared by every plotter folder.
    ''' </summary>
    Public EsMyDocFolder As String
    ''' <summary>
    ''' EsMyDocFolder plus the first command-line token, with no trailing backslash, which is why
    ''' every file name joined to it starts with "\".
    ''' </summary>
    Public EsMyDocPlotterFolder As String
    ''' <summary>
    ''' Keeps its trailing backslash so the plotter folder name can be appended directly.
    ''' </summary>
    Dim MYSETTING_FOLDER_NAME As String = "CAMLINK2\"

    ''' <summary>
    ''' Longest name, in characters, that CheckNameText accepts for pen names and condition names; a
    ''' longer name gets result 3.
    ''' </summary>
    Public Const MAXNAMETEXT As Short = 100


    ''' <summary>
    ''' Startup: checks for a single instance, picks the resource culture, then either exits or
    ''' loads every grid from the folder named by the first argument. The grids are laid out before
    ''' they are filled, and grdCondSet and grdJoken are filled before the name grids whose
    ''' validation renumbers them.
    ''' </summary>
    Private Sub KihonDB_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim cmds As String
        Dim SelMode As Integer
        ' Command() returns all arguments as one string, so an empty string means the program was
        ' started without any argument.
        cmds = Command() '起動コマンドライン保存

        '二重起動チェック
        Dim pList As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        ' Another process with the same name counts as a second instance, and End stops this one
        ' before any file is touched.
        If pList.Length > 1 Then
            End
        End If

        '　言語選択処理
        Dim findCulture As String = System.Globalization.CultureInfo.CurrentCulture.Name.ToString()   ' 現在のカルチャ名の取得

        ' Only the exact name "ja-JP" keeps Japanese resources. Any other culture, such as
        ' "en-GB", switches both the resources and the formatting culture to en-US, so later CSng,
        ' IsNumeric and ToString calls use "." as the decimal separator.
        If findCulture = "ja-JP" Then
            My.Resources.Culture = System.Globalization.CultureInfo.GetCultureInfo("ja-JP")
        Else
            My.Resources.Culture = System.Globalization.CultureInfo.GetCultureInfo("en-US")
            System.Globalization.CultureInfo.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        End If

        ' No argument means there is no folder to edit: the message is shown and the application
        ' exits without loading anything.
        If cmds = "" Then
            MessageBox.Show(My.Resources.str315, SelMode.ToString, MessageBoxButtons.OK)
            System.Windows.Forms.Application.Exit()
        Else
            Dim cmdTokens As String()
            ' Only the first space-separated token is used as the folder name. For example, the
            ' arguments "PLOT1 extra" give mySettingFolderName "PLOT1", and a folder name
            ' containing a space is cut at the space.
            cmdTokens = cmds.Split(" "c)        ' スペースで分離
            Dim mySettingFolderName As String = cmdTokens(0)  'PLOTTER

            AplName = My.Resources.str106

            Me.Text = My.Resources.str101
            MyPen_TabPage.Text = My.Resources.str104
            CutConditionName_TabPage.Text = My.Resources.str300
            EndButton.Text = My.Resources.str105

            CutConditionName_Delete_Button.Text = My.Resources.str311
            MyPen_Delete_Button.Text = My.Resources.str311

            CutConditionName_Up_Button.Text = My.Resources.str312
            MyPen_Up_Button.Text = My.Resources.str312

            CutConditionName_Down_Button.Text = My.Resources.str313
            MyPen_Down_Button.Text = My.Resources.str313

            ' Centres the form on the primary screen. Only the Location is applied, so the zero
            ' width and height are ignored, and the "/" result is converted to Integer under
            ' Option Strict Off.
            Me.SetBounds((Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, BoundsSpecified.Location)

            ' The WScript.Shell COM object is late-bound here to read the My Documents path.
            EsMyDocFolder = CreateObject("WScript.Shell").SpecialFolders("MyDocuments")
            EsMyDocFolder &= "\" & MYSETTING_FOLDER_NAME
            EsMyDocPlotterFolder = EsMyDocFolder & mySettingFolderName


            Dim dirName As String
            ' Dir with vbDirectory returns an empty string when the folder does not exist, so a
            ' missing plotter folder ends the program before any file is read or written.
            dirName = Dir(EsMyDocPlotterFolder, vbDirectory)
            If "" = dirName Then
                MessageBox.Show(My.Resources.str316, SelMode.ToString, MessageBoxButtons.OK)
                System.Windows.Forms.Application.Exit()
            Else
                ''画面初期化
                grdSelCancel = True
                StartFlag = True
                'ファイル内容を画面グリッドに表示


                MyPenGrdDesign()
                ConditionGrdDesign()

                ' Each of these loaders returns quietly when its file is missing or unreadable and
                ' leaves its grid empty or partly filled, so startup continues either way.
                condsetLoad()
                jokenLoad()

                MyPensLoad()
                grdConditionNameLoad()

                ' Runs after all loads so the current cell is placed on the loaded data.
                grdInit()
                grdSelCancel = False
                StartFlag = False
                fTabSelRollback = False
                bDragged = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Exit: finishes any check pending on Mono, writes the four CSV files from the grids, and
    ''' closes the form only when every write succeeded.
    ''' </summary>
    Private Sub EndButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EndButton.Click
        Dim i As Short
        Dim iRet As Short
        Dim j As Long
        Dim WorkValue As String
        Dim WorkValue2 As String
        Dim mCondNo As Single
        Dim mSetNo As Short
        Dim mtlID As Short
        Dim tickID As Short
        Dim sPpM As Single
        Dim stpPpM As Single
        Dim WkReturnResult As Boolean
        Dim WkReturnResults As Boolean
        Dim blbTemp As Boolean
        Dim fTabChange As Boolean
        If fNowInput = True Then

        End If

        ' Under Mono the edited row is checked only once the current cell leaves it (see
        ' grd_CellEndEdit), so Exit checks it first and stops when the check refuses it.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso grdEdited IsNot Nothing Then
            ' The column index is not used by the validating handlers; only the row index matters.
            Dim args As New DataGridViewCellCancelEventArgs(0, iEditedRow)
            ' Called directly because Mono raises no RowValidating; the handler checks the row
            ' because sender Is grdEdited.
            If grdEdited Is grdMyPEN Then grdMyPEN_RowValidating(grdEdited, args) Else grdCutConditionName_RowValidating(grdEdited, args)
            If args.Cancel Then Exit Sub
        End If

        WkReturnResult = True
        WkReturnResults = False
        grdSelCancel = True

        ' All four files are rewritten from the grids and overwrite what is on disk. Each writer
        ' catches its own exceptions, shows the message and sets bError; the form then stays open.
        bError = False
        ' All writers use file number 1 in turn, and each closes it before the next one opens it.
        ' Files written before a failure stay rewritten even though the form stays open.
        MyPensRewrite()
        CondSetRewrite()
        JokenRewrite()
        CutConditionNameRewrite()
        If bError Then
            grdSelCancel = False
            Exit Sub
        End If

        ' Lets queued window messages, including callbacks posted with BeginInvoke by the grid
        ' handlers, run before the form closes.
        System.Windows.Forms.Application.DoEvents()

        Me.Close()


    End Sub

    ''' <summary>
    ''' Skips the new-row line and rows that are neither dirty nor the pending Mono edit. On Windows
    ''' grdEdited stays Nothing, so only dirty rows are checked. A failed check sets e.Cancel, which
    ''' keeps the current cell in the row, and shows the message.
    ''' </summary>
    Private Sub grdCutConditionName_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdCutConditionName.RowValidating
        Dim senderGrid = DirectCast(sender, DataGridView)

        If e.RowIndex = senderGrid.NewRowIndex OrElse Not (senderGrid.IsCurrentRowDirty OrElse sender Is grdEdited) Then
            Return
        End If

        Dim ChkRow As Short

        ChkRow = senderGrid.Rows(e.RowIndex).Index

        Dim ErrMessage As String = ""
        Dim bRet As Boolean
        ' On success this also renumbers the linked grdCondSet and grdJoken rows when the row's
        ' number changed.
        bRet = CutConditionNameLineCheck(ChkRow, ErrMessage)
        If bRet = False Then
            ' The error text shows an icon in the row header until RowValidated, or the Mono path
            ' in grd_CurrentCellChanged, clears it.
            senderGrid.Rows(e.RowIndex).ErrorText = ErrMessage
            e.Cancel = True
            MsgBox(ErrMessage, MsgBoxStyle.OkOnly, AplName)
        End If
    End Sub

    Private Sub grdCutConditionName_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCutConditionName.RowValidated
        Dim senderGrid = DirectCast(sender, DataGridView)
        ' RowValidated follows only a RowValidating that was not cancelled, so this removes the
        ' error mark left by an earlier failed check of the same row.
        senderGrid.Rows(e.RowIndex).ErrorText = Nothing
    End Sub

    ''' <summary>
    ''' Same flow as the condition-name handler, using grdMyPEN_LineCheck. That check also clamps
    ''' the row's numeric cells and renumbers grdJoken column 3.
    ''' </summary>
    Private Sub grdMyPEN_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdMyPEN.RowValidating
        Dim senderGrid = DirectCast(sender, DataGridView)

        If e.RowIndex = senderGrid.NewRowIndex OrElse Not (senderGrid.IsCurrentRowDirty OrElse sender Is grdEdited) Then
            Return
        End If

        Dim ChkRow As Short

        ChkRow = senderGrid.Rows(e.RowIndex).Index

        Dim ErrMessage As String = ""

        Dim bRet As Boolean
        bRet = grdMyPEN_LineCheck(ChkRow, ErrMessage)

        If bRet = False Then
            senderGrid.Rows(e.RowIndex).ErrorText = ErrMessage
            e.Cancel = True
            MsgBox(ErrMessage, MsgBoxStyle.OkOnly, AplName)
        End If
    End Sub

    Private Sub grdMyPEN_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMyPEN.RowValidated
        Dim senderGrid = DirectCast(sender, DataGridView)

        senderGrid.Rows(e.RowIndex).ErrorText = Nothing
    End Sub

    ''' <summary>
    ''' Mono's DataGridView raises neither RowValidating nor RowValidated and keeps
    ''' IsCurrentRowDirty False. There the row the user edited is checked once the current cell
    ''' has left it, and a row that fails gets the current cell back. Mono also moves the current
    ''' cell on to the new-row line once a cell of the new row is committed; it is put back there.
    ''' </summary>
    Dim iEditedRow As Integer = -1
    ''' <summary>
    ''' Grid holding the row that awaits a check on Mono. Nothing means no row is pending; it is set
    ''' together with iEditedRow.
    ''' </summary>
    Dim grdEdited As DataGridView
    ''' <summary>
    ''' On .NET this returns at once, so grdEdited stays Nothing and checking is left to
    ''' RowValidating.
    ''' </summary>
    Private Sub grd_CellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grdMyPEN.CellEndEdit, grdCutConditionName.CellEndEdit
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        Dim senderGrid = DirectCast(sender, DataGridView)
        If e.RowIndex <> senderGrid.NewRowIndex Then
            grdEdited = senderGrid
            iEditedRow = e.RowIndex
        Else
            ' For the new-row line, the reset is posted with BeginInvoke so it runs after the grid
            ' has finished committing the cell and moving on. The pending row is recorded only
            ' once the current cell is back on it.
            BeginInvoke(New MethodInvoker(Sub()
                                              senderGrid.CurrentCell = senderGrid(e.ColumnIndex, e.RowIndex)
                                              grdEdited = senderGrid
                                              iEditedRow = e.RowIndex
                                          End Sub))
        End If
    End Sub

    ''' <summary>
    ''' Runs the pending check once the current cell lands on another row of the same grid. For
    ''' example, if row 3 of grdMyPEN was edited and the user clicks row 5, row 3 is checked; on
    ''' failure the current cell goes back to row 3 in the clicked column. The move back raises this
    ''' event again, but then the row equals iEditedRow and the handler returns.
    ''' </summary>
    Private Sub grd_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdMyPEN.CurrentCellChanged, grdCutConditionName.CurrentCellChanged
        Dim senderGrid = DirectCast(sender, DataGridView)
        If sender IsNot grdEdited OrElse senderGrid.CurrentCell Is Nothing OrElse senderGrid.CurrentCell.RowIndex = iEditedRow Then Exit Sub
        Dim args As New DataGridViewCellCancelEventArgs(senderGrid.CurrentCell.ColumnIndex, iEditedRow)
        If sender Is grdMyPEN Then grdMyPEN_RowValidating(sender, args) Else grdCutConditionName_RowValidating(sender, args)
        If args.Cancel Then
            ' Posted rather than set directly because changing CurrentCell inside its own change
            ' event is not allowed to run immediately.
            BeginInvoke(New MethodInvoker(Sub() senderGrid.CurrentCell = senderGrid(args.ColumnIndex, args.RowIndex)))
        Else
            ' The check passed, so the pending row is cleared and its error mark removed.
            grdEdited = Nothing
            senderGrid.Rows(args.RowIndex).ErrorText = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Deletes one pen row without confirmation. The delete goes ahead when every selected cell
    ''' lies on the first selected cell's row, or when exactly one whole row is selected; otherwise
    ''' the str309 message is shown.
    ''' </summary>
    Private Sub MyPen_Delete_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyPen_Delete_Button.Click
        If grdMyPEN.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdMyPEN.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex

        For i = 1 To grdMyPEN.SelectedCells.Count - 1
            cell = grdMyPEN.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdMyPEN.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str309, , AplName)
                    Exit Sub
                End If
            End If
        Next

        ' A negative index or the last line, the grid's new-row line, cannot be removed.
        If curRow < 0 Then Exit Sub
        If curRow = grdMyPEN.RowCount - 1 Then Exit Sub

        ' Rows.RemoveAt does not raise UserDeletingRow, and grdJoken rows that refer to this pen
        ' number are left as they are.
        grdMyPEN.Rows.RemoveAt(curRow)

    End Sub

    ''' <summary>
    ''' Moves the selected pen row up one place by swapping every cell's Value and Tag with the row
    ''' above. For example, with curRow 2, rows 1 and 2 swap and row 1 is then selected. Swapping
    ''' the Tag keeps each row's old number with its content, so later renumbering still finds the
    ''' linked rows.
    ''' </summary>
    Private Sub MyPen_Up_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyPen_Up_Button.Click
        If grdMyPEN.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdMyPEN.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex
        ' Untyped Object variable, allowed by Option Strict Off, used as the swap temporary for
        ' both Value and Tag.
        Dim u1
        For i = 1 To grdMyPEN.SelectedCells.Count - 1
            cell = grdMyPEN.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdMyPEN.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str310, , AplName)
                    Exit Sub
                End If
            End If
        Next

        ' Row 0 has nothing above it, and the new-row line cannot be moved.
        If curRow <= 0 Then Exit Sub
        If curRow = grdMyPEN.RowCount - 1 Then Exit Sub
        Dim columnID As Integer

        For columnID = 0 To grdMyPEN.Columns.Count - 1
            u1 = grdMyPEN.Item(columnID, curRow - 1).Value
            grdMyPEN.Item(columnID, curRow - 1).Value = grdMyPEN.Item(columnID, curRow).Value
            grdMyPEN.Item(columnID, curRow).Value = u1
            u1 = grdMyPEN.Item(columnID, curRow - 1).Tag
            grdMyPEN.Item(columnID, curRow - 1).Tag = grdMyPEN.Item(columnID, curRow).Tag
            grdMyPEN.Item(columnID, curRow).Tag = u1
        Next
        grdMyPEN.ClearSelection()

        grdMyPEN.Rows(curRow - 1).Selected = True


    End Sub

    ''' <summary>
    ''' Mirror of the Up button: swaps Value and Tag of every cell with the row below, then selects
    ''' the moved row.
    ''' </summary>
    Private Sub MyPen_Down_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyPen_Down_Button.Click
        If grdMyPEN.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdMyPEN.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex
        Dim u1
        For i = 1 To grdMyPEN.SelectedCells.Count - 1
            cell = grdMyPEN.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdMyPEN.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str310, , AplName)
                    Exit Sub
                End If
            End If
        Next
        If curRow < 0 Then Exit Sub
        If curRow = grdMyPEN.RowCount - 1 Then Exit Sub
        ' The last data row would swap with the new-row line. For example, with RowCount 5, rows 0
        ' to 3 hold data and row 3 is refused.
        If curRow = grdMyPEN.RowCount - 2 Then Exit Sub
        Dim columnID As Integer

        For columnID = 0 To grdMyPEN.Columns.Count - 1
            u1 = grdMyPEN.Item(columnID, curRow + 1).Value
            grdMyPEN.Item(columnID, curRow + 1).Value = grdMyPEN.Item(columnID, curRow).Value
            grdMyPEN.Item(columnID, curRow).Value = u1
            u1 = grdMyPEN.Item(columnID, curRow + 1).Tag
            grdMyPEN.Item(columnID, curRow + 1).Tag = grdMyPEN.Item(columnID, curRow).Tag
            grdMyPEN.Item(columnID, curRow).Tag = u1
        Next
        grdMyPEN.ClearSelection()

        grdMyPEN.Rows(curRow + 1).Selected = True
    End Sub
    ''' <summary>
    ''' Same selection rule as the pen delete, but asks for confirmation and first removes the
    ''' linked grdCondSet and grdJoken rows for the condition number.
    ''' </summary>
    Private Sub CutConditionName_Delete_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutConditionName_Delete_Button.Click
        If grdCutConditionName.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdCutConditionName.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex

        For i = 1 To grdCutConditionName.SelectedCells.Count - 1
            cell = grdCutConditionName.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdCutConditionName.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str309, , AplName)
                    Exit Sub
                End If
            End If
        Next

        If curRow < 0 Then Exit Sub
        If curRow = grdCutConditionName.RowCount - 1 Then Exit Sub


        If MessageBox.Show(My.Resources.str305, AplName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The ID cell's Value is converted to Short by DeleteCutCondition's parameter; a blank or
        ' non-numeric ID makes this conversion throw.
        DeleteCutCondition(grdCutConditionName.Item(Column_CutConditionID.Index, curRow).Value)
        grdCutConditionName.Rows.RemoveAt(curRow)

    End Sub

    ''' <summary>
    ''' Removes only the first grdCondSet row whose column 0 equals the number. Only when such a row
    ''' exists are all grdJoken rows with that number removed. For example, with ConditionNo 3,
    ''' grdCondSet "1","3" loses row 1, and grdJoken "3","3","1" loses rows 1 and 0.
    ''' </summary>
    Private Sub DeleteCutCondition(ConditionNo As Short)
        Dim i As Integer
        Dim bFound As Boolean
        bFound = False

        For i = 0 To grdCondSet.Rows.Count - 1
            ' Late-bound comparison of the cell's Object value with a Short, so a string cell "3"
            ' matches 3.
            If grdCondSet(0, i).Value = ConditionNo Then
                grdCondSet.Rows.RemoveAt(i)
                bFound = True
                Exit For
            End If
        Next

        If bFound = False Then Exit Sub

        ' Walks backwards so removing a row does not shift the rows still to be visited.
        For i = grdJoken.Rows.Count - 1 To 0 Step -1
            If grdJoken(0, i).Value = ConditionNo Then
                grdJoken.Rows.RemoveAt(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves a condition-name row up one place by swapping Value and Tag of every cell, so the old
    ''' number in the Tag moves with its name.
    ''' </summary>
    Private Sub CutConditionName_Up_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutConditionName_Up_Button.Click
        If grdCutConditionName.SelectedCells.Count = 0 Then
            Exit Sub
        End If
        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdCutConditionName.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex
        Dim u1
        For i = 1 To grdCutConditionName.SelectedCells.Count - 1
            cell = grdCutConditionName.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdCutConditionName.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str310, , AplName)
                    Exit Sub
                End If
            End If
        Next

        If curRow <= 0 Then Exit Sub
        If curRow = grdCutConditionName.RowCount - 1 Then Exit Sub


        Dim columnID As Integer

        For columnID = 0 To grdCutConditionName.Columns.Count - 1
            u1 = grdCutConditionName.Item(columnID, curRow - 1).Value
            grdCutConditionName.Item(columnID, curRow - 1).Value = grdCutConditionName.Item(columnID, curRow).Value
            grdCutConditionName.Item(columnID, curRow).Value = u1
            u1 = grdCutConditionName.Item(columnID, curRow - 1).Tag
            grdCutConditionName.Item(columnID, curRow - 1).Tag = grdCutConditionName.Item(columnID, curRow).Tag
            grdCutConditionName.Item(columnID, curRow).Tag = u1
        Next


        grdCutConditionName.ClearSelection()

        grdCutConditionName.Rows(curRow - 1).Selected = True

    End Sub

    ''' <summary>
    ''' Moves a condition-name row down one place. The last data row and the new-row line are
    ''' refused, as for pens.
    ''' </summary>
    Private Sub CutConditionName_Down_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutConditionName_Down_Button.Click
        If grdCutConditionName.SelectedCells.Count = 0 Then
            Exit Sub
        End If

        Dim cell As DataGridViewCell
        Dim i As Integer
        cell = grdCutConditionName.SelectedCells(0)
        Dim curRow As Short
        curRow = cell.RowIndex
        Dim u1
        For i = 1 To grdCutConditionName.SelectedCells.Count - 1
            cell = grdCutConditionName.SelectedCells(i)
            If curRow <> cell.RowIndex Then
                If grdCutConditionName.SelectedRows.Count <> 1 Then
                    MsgBox(My.Resources.str310, , AplName)
                    Exit Sub
                End If
            End If
        Next

        If curRow < 0 Then Exit Sub
        If curRow = grdCutConditionName.RowCount - 1 Then Exit Sub
        If curRow = grdCutConditionName.RowCount - 2 Then Exit Sub

        Dim columnID As Integer

        For columnID = 0 To grdCutConditionName.Columns.Count - 1
            u1 = grdCutConditionName.Item(columnID, curRow + 1).Value
            grdCutConditionName.Item(columnID, curRow + 1).Value = grdCutConditionName.Item(columnID, curRow).Value
            grdCutConditionName.Item(columnID, curRow).Value = u1
            u1 = grdCutConditionName.Item(columnID, curRow + 1).Tag
            grdCutConditionName.Item(columnID, curRow + 1).Tag = grdCutConditionName.Item(columnID, curRow).Tag
            grdCutConditionName.Item(columnID, curRow).Tag = u1
        Next


        grdCutConditionName.ClearSelection()
        grdCutConditionName.Rows(curRow + 1).Selected = True
    End Sub

    ''' <summary>
    ''' Selects the whole text when the box gets focus, so typing replaces it; Len of an empty text
    ''' is 0.
    ''' </summary>
    Private Sub InputText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles InputText.Enter
        InputText.SelectionStart = 0
        InputText.SelectionLength = Len(InputText.Text)
    End Sub

    ''' <summary>
    ''' The Enter key (code 13) is changed to character 0 and marked handled, so it never reaches
    ''' the text box. Every other key passes through unchanged.
    ''' </summary>
    Private Sub InputText_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles InputText.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Checks one condition-name row in this order: number, empty name, CheckNameText result,
    ''' duplicate name, reserved name. The first failure sets ErrMessage and returns False. Only
    ''' after all checks pass does it move the linked rows from the old number to the new one.
    ''' </summary>
    Private Function CutConditionNameLineCheck(ChkRow As Integer, ByRef ErrMessage As String) As Boolean
        CutConditionNameLineCheck = False
        Try
            With grdCutConditionName
                ' The 3-argument grdIDChk also rewrites the ID cell in normalised form, for
                ' example "007" to "7".
                If grdIDChk(grdCutConditionName, ChkRow, ErrMessage) = True Then
                    ' A Nothing cell value yields Nothing, and TextChk treats Nothing like an
                    ' empty string, so an unfilled name is reported as missing.
                    Dim CutConditionNameText As String = grdCutConditionName.Item(Column_CutConditionName.Index, ChkRow).Value
                    If TextChk(CutConditionNameText) = False Then
                        ErrMessage = My.Resources.str302
                        Exit Function
                    End If

                    Dim iRet As Short = CheckNameText(CutConditionNameText, MAXNAMETEXT)
                    If iRet = 1 Then
                        ErrMessage = My.Resources.str318
                        Exit Function
                    ElseIf iRet = 2 Then
                        ErrMessage = My.Resources.str314
                        Exit Function
                    ElseIf iRet = 3 Then
                        ErrMessage = My.Resources.str317
                        Exit Function
                    End If


                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ''重複チェック
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Dim r As Integer
                    ' Rows.Count - 2 stops before the new-row line. Only the other data rows are
                    ' compared with the checked row's name.
                    For r = 0 To grdCutConditionName.Rows.Count - 2
                        If ChkRow <> r Then
                            If grdCutConditionName.Item(Column_CutConditionName.Index, r).Value = CutConditionNameText Then
                                ' The message ends with the number of the row that already uses
                                ' the name.
                                ErrMessage = My.Resources.str303 & System.Environment.NewLine & My.Resources.str304 & grdCutConditionName.Item(Column_CutConditionID.Index, r).Value
                                Exit Function
                            End If
                        End If
                    Next


                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    'リザーブバッファチェック
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    If CutConditionNameText = My.Resources.str116 Then
                        ErrMessage = My.Resources.str319
                        Exit Function
                    End If

                    ' The result is set to True before the renumbering below, so an exception
                    ' there is swallowed by the Catch and the row still passes.
                    CutConditionNameLineCheck = True

                    '条件NO更新
                    Dim NewCondNoText As String
                    Dim OldCondNo As Short
                    Dim NewCondNo As Short
                    ' Read after grdIDChk stored CStr(r), so the text is a whole positive number.
                    ' CShort would throw on bad text, and Int(Val()) supplies the value actually
                    ' kept.
                    NewCondNoText = grdCutConditionName.Item(0, ChkRow).Value.ToString
                    NewCondNo = CShort(NewCondNoText)
                    NewCondNo = Int(Val(NewCondNoText))

                    ' The old number is the ID the linked rows use, kept in the ID cell's Tag
                    ' from loading and from the last check. Up and Down move it with the row. A
                    ' new row has none and keeps its number.
                    OldCondNo = NewCondNo
                    ' Example: a row loaded with number 5 has Tag "5". If the user changes the
                    ' number to 8, OldCondNo is 5, and every linked row with 5 becomes 8.
                    If grdCutConditionName.Item(0, ChkRow).Tag IsNot Nothing Then
                        OldCondNo = CShort(Int(Val(grdCutConditionName.Item(0, ChkRow).Tag.ToString)))
                    End If
                    ' The Tag now holds the number just applied, so the next check of this row
                    ' compares against it rather than the loaded one.
                    grdCutConditionName.Item(0, ChkRow).Tag = CStr(NewCondNo)

                    ' ジョケン
                    Dim i As Integer
                    ' Column 0 of both grdJoken and grdCondSet holds the condition number. The
                    ' late-bound "=" compares the string cell with the Short numerically.
                    For i = 0 To grdJoken.Rows.Count - 1
                        If grdJoken.Item(0, i).Value = OldCondNo Then
                            grdJoken.Item(0, i).Value = NewCondNo
                        End If

                    Next
                    For i = 0 To grdCondSet.Rows.Count - 1
                        If grdCondSet.Item(0, i).Value = OldCondNo Then
                            grdCondSet.Item(0, i).Value = NewCondNo
                        End If

                    Next

                End If
            End With
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Checks one pen row: number, name, CheckNameText result and duplicate name. It then forces
    ''' each numeric column into range and moves grdJoken column 3 from the old pen number to the
    ''' new one. ErrMessage is set only for the name and number failures; numeric cells are
    ''' corrected, never rejected.
    ''' </summary>
    Private Function grdMyPEN_LineCheck(ChkRow As Integer, ByRef ErrMessage As String) As Boolean
        grdMyPEN_LineCheck = False
        Try
            With grdMyPEN
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ' 行チェック
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                If grdIDChk(grdMyPEN, ChkRow, ErrMessage) = False Then
                    Exit Function
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''MyPenPenName
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim PenNameText As String = grdMyPEN.Item(grdPEN_PENNAME_Column.Index, ChkRow).Value
                If TextChk(PenNameText) = False Then
                    ErrMessage = My.Resources.str1002 '名前が未入力です。再設定して下さい.
                    Exit Function
                End If

                Dim iRet As Short = CheckNameText(PenNameText, MAXNAMETEXT)
                If iRet = 1 Then
                    ErrMessage = My.Resources.str318
                    Exit Function
                ElseIf iRet = 2 Then
                    ErrMessage = My.Resources.str314
                    Exit Function
                ElseIf iRet = 3 Then
                    ErrMessage = My.Resources.str317
                    Exit Function
                End If

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''重複チェック
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                Dim r As Integer
                For r = 0 To grdMyPEN.Rows.Count - 2
                    If ChkRow <> r Then
                        If grdMyPEN.Item(grdPEN_PENNAME_Column.Index, r).Value = PenNameText Then
                            ErrMessage = My.Resources.str306 & System.Environment.NewLine & My.Resources.str307 & grdMyPEN.Item(grdPEN_PENNO_Column.Index, r).Value
                            Exit Function
                        End If
                    End If
                Next

                Dim bBackUpOK As Boolean
                Dim iTemp As Single
                Dim i As Integer
                Dim columnID As Integer
                ' Walks from the type column to the last column. Empty, non-numeric or negative
                ' text becomes "0". Type is floored and capped at 1. Offset is cut to one decimal
                ' and capped at 10. Width, height, diameter and the V-cut length are cut to one
                ' decimal and capped at 100. For example, width "3.47" becomes 3.4 and "250"
                ' becomes 100.
                For columnID = grdPEN_PENTYPE_Column.Index To grdMyPEN.Columns.Count - 1
                    bBackUpOK = False

                    ' PenNameText is reused here to hold each numeric cell's text.
                    PenNameText = grdMyPEN.Item(columnID, ChkRow).Value
                    If PenNameText Is Nothing Then
                        grdMyPEN.Item(columnID, ChkRow).Value = "0"
                        Continue For
                    ElseIf IsNumeric(PenNameText) = False Then
                        grdMyPEN.Item(columnID, ChkRow).Value = "0"
                        Continue For
                    Else '数値あり
                        iTemp = CSng(PenNameText)
                        If iTemp < 0 Then
                            grdMyPEN.Item(columnID, ChkRow).Value = "0"
                            Continue For
                        Else
                            Select Case columnID
                                Case grdPEN_PENTYPE_Column.Index
                                    ' Type allows only 0 or 1: "1.9" floors to 1, and "2" is
                                    ' capped to 1.
                                    iTemp = Floor(iTemp)
                                    If iTemp > 1 Then
                                        iTemp = 1
                                    End If
                                Case grdPEN_OFFSET_Column.Index
                                    ' Times ten, floor, divided by ten truncates to one decimal
                                    ' rather than rounding: 2.39 becomes 23.9, then 23, then 2.3.
                                    iTemp *= 10
                                    iTemp = Floor(iTemp)
                                    iTemp /= 10
                                    If iTemp > 10 Then
                                        iTemp = 10
                                    End If
                                Case grdPEN_WIDTH_Column.Index
                                    iTemp *= 10
                                    iTemp = Floor(iTemp)
                                    iTemp /= 10
                                    If iTemp > 100 Then
                                        iTemp = 100
                                    End If
                                Case grdPEN_HEIGHT_Column.Index
                                    iTemp *= 10
                                    iTemp = Floor(iTemp)
                                    iTemp /= 10
                                    If iTemp > 100 Then
                                        iTemp = 100
                                    End If
                                Case grdPEN_DIAMETER_Column.Index
                                    iTemp *= 10
                                    iTemp = Floor(iTemp)
                                    iTemp /= 10
                                    If iTemp > 100 Then
                                        iTemp = 100
                                    End If
                                Case grdPEN_VCUTMINLENGTH_Column.Index
                                    iTemp *= 10
                                    iTemp = Floor(iTemp)
                                    iTemp /= 10
                                    If iTemp > 100 Then
                                        iTemp = 100
                                    End If
                                ' Exit For stops at the first column not listed, so any columns
                                ' after it are left as typed.
                                Case Else
                                    '処理なし
                                    Exit For
                            End Select

                            ' Stored back as text in the current culture's format, which after
                            ' Load is en-US unless the culture is ja-JP.
                            grdMyPEN.Item(columnID, ChkRow).Value = iTemp.ToString
                        End If
                    End If
                Next

                grdMyPEN_LineCheck = True

                'ペン番号更新
                Dim NewPenNoText As String
                Dim OldPenNo As Short
                Dim NewPenNo As Short
                ' Same normalised-number reading as in the condition check.
                NewPenNoText = grdMyPEN.Item(0, ChkRow).Value.ToString
                NewPenNo = CShort(NewPenNoText)
                NewPenNo = Int(Val(NewPenNoText))

                ' The old number is the ID the linked rows use, kept in the ID cell's Tag as
                ' for the condition names.
                OldPenNo = NewPenNo
                ' The Tag holds the pen number last applied, set at load and at each check, and
                ' moved by Up and Down.
                If grdMyPEN.Item(0, ChkRow).Tag IsNot Nothing Then
                    OldPenNo = CShort(Int(Val(grdMyPEN.Item(0, ChkRow).Tag.ToString)))
                End If
                grdMyPEN.Item(0, ChkRow).Tag = CStr(NewPenNo)

                ' ジョケン
                For i = 0 To grdJoken.Rows.Count - 1
                    ' grdJoken column 3 holds the pen number a condition line refers to, and the
                    ' late-bound "=" compares it numerically with the Short.
                    If grdJoken.Item(3, i).Value = OldPenNo Then
                        grdJoken.Item(3, i).Value = NewPenNo
                    End If

                Next

            End With
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for a valid name, 1 for empty or only half- and full-width spaces, 2 for any of
    ''' the listed characters, and 3 for more than maxCount characters. The checks run in that
    ''' order, so the first failure decides. For example, "a,b" gives 2, and 101 characters with
    ''' MAXNAMETEXT 100 give 3.
    ''' </summary>
    Public Function CheckNameText(ByVal text As String, ByVal maxCount As Short) As Short
        CheckNameText = 1
        If text Is Nothing Then Exit Function
        If text = "" Then Exit Function

        ' Spaces are removed only for the emptiness test; the character and length tests below use
        ' the original text, spaces included.
        Dim buf As String = Replace(text, Space(1), String.Empty)    '半角空白の削除
        buf = Replace(buf, "　", String.Empty)    '全角空白の削除

        If buf Is Nothing Then Exit Function
        If buf = "" Then Exit Function

        CheckNameText = 2
        If text.Contains(",") OrElse
           text.Contains(":") OrElse
           text.Contains("<") OrElse
           text.Contains(">") OrElse
           text.Contains("/") OrElse
           text.Contains("\") OrElse
           text.Contains(ControlChars.Quote) OrElse
           text.Contains(";") OrElse
           text.Contains("?") OrElse
           text.Contains("*") OrElse
           text.Contains("|") OrElse
           text.Contains("=") OrElse
           text.Contains("'") OrElse
           text.Contains("、") Then
            Exit Function
        End If

        CheckNameText = 3

        ' Length counts UTF-16 characters, so a full-width character counts as one.
        If text.Length > maxCount Then Exit Function
        CheckNameText = 0

    End Function


    ''' <summary>
    ''' Sets the pen grid's widths and headers. Every column is right-aligned, except the name
    ''' column, which is set back to left.
    ''' </summary>
    Private Sub MyPenGrdDesign()
        grdMyPEN.RowHeadersWidth = 20
        grdPEN_PENNO_Column.Width = 30
        grdPEN_PENNAME_Column.Width = 100
        grdPEN_PENTYPE_Column.Width = 30
        grdPEN_OFFSET_Column.Width = 60
        grdPEN_WIDTH_Column.Width = 70
        grdPEN_HEIGHT_Column.Width = 70
        grdPEN_DIAMETER_Column.Width = 60
        grdPEN_VCUTMINLENGTH_Column.Width = 50

        grdPEN_PENNO_Column.HeaderText = "No."
        grdPEN_PENNAME_Column.HeaderText = My.Resources.str109
        grdPEN_PENTYPE_Column.HeaderText = My.Resources.str110

        grdPEN_OFFSET_Column.HeaderText = My.Resources.str111
        grdPEN_WIDTH_Column.HeaderText = My.Resources.str112
        grdPEN_HEIGHT_Column.HeaderText = My.Resources.str113
        grdPEN_DIAMETER_Column.HeaderText = My.Resources.str114


        grdPEN_VCUTMINLENGTH_Column.HeaderText = My.Resources.str115


        Dim columnID As Short
        For columnID = 0 To grdMyPEN.Columns.Count - 1
            grdMyPEN.Columns(columnID).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdMyPEN.Columns(columnID).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        grdMyPEN.Columns(grdPEN_PENNAME_Column.Index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' Same layout for the condition-name grid; column 1, the name column by position, is
    ''' left-aligned.
    ''' </summary>
    Private Sub ConditionGrdDesign()
        grdCutConditionName.RowHeadersWidth = 20
        Column_CutConditionID.Width = 70
        Column_CutConditionName.Width = 390

        Column_CutConditionID.HeaderText = "No."
        Column_CutConditionName.HeaderText = My.Resources.str301

        Dim columnID As Short
        For columnID = 0 To grdCutConditionName.Columns.Count - 1
            grdCutConditionName.Columns(columnID).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            grdCutConditionName.Columns(columnID).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next
        grdCutConditionName.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


    End Sub

    ''' <summary>
    ''' Refills the pen grid from MyPens.csv in EsMyDocFolder, skipping its header line. Each data
    ''' line is inserted just above the new-row line, so rows keep file order. On Error covers only
    ''' the open and the header read: a missing file closes file 1 and leaves the grid empty, while
    ''' an error in a data line is raised to the caller.
    ''' </summary>
    Public Sub MyPensLoad()
        Dim i As Short
        Dim buf As String
        Dim ColNum As Short
        Dim Pos As Short
        Dim Workstr() As String

        On Error GoTo FileErrorMyPens
        grdMyPEN.Rows.Insert(0)
        grdMyPEN.Rows.Clear()

        ColNum = grdMyPEN.Columns.Count
        ReDim Workstr(ColNum - 1)
        FileOpen(1, EsMyDocFolder & "MyPens.csv", OpenMode.Input)
        buf = LineInput(1)
        On Error GoTo 0

        While Not EOF(1)
            buf = LineInput(1)
            ' GetToken splits the line at commas into Workstr, which has exactly one slot per grid
            ' column.
            Call GetToken(buf, ",", Workstr, ColNum)
            Pos = grdMyPEN.Rows.Count - 1
            grdMyPEN.Rows.Insert(Pos)
            For i = 0 To ColNum - 1
                grdMyPEN.Item(i, Pos).Value = Workstr(i)
            Next
            ' The loaded number is kept as the row's old number for the renumbering in
            ' grdMyPEN_LineCheck.
            grdMyPEN.Item(0, Pos).Tag = Workstr(0)
        End While
        FileClose(1)
        Exit Sub
FileErrorMyPens:
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Same loading pattern for the condition names, from OutputConditionNameData.csv in the
    ''' plotter folder; the token count is returned in TokenCount and not used.
    ''' </summary>
    Public Sub grdConditionNameLoad()
        Dim i As Short
        Dim buf As String
        Dim ColNum As Short
        Dim Pos As Short
        Dim Workstr() As String
        Dim TokenCount As Short

        On Error GoTo FileError
        grdCutConditionName.Rows.Insert(0)
        grdCutConditionName.Rows.Clear()

        ColNum = grdCutConditionName.Columns.Count
        ReDim Workstr(ColNum)
        FileOpen(1, EsMyDocPlotterFolder & "\OutputConditionNameData.csv", OpenMode.Input)
        buf = LineInput(1)
        On Error GoTo 0

        While Not EOF(1)
            buf = LineInput(1)
            Call GetToken(buf, ",", Workstr, TokenCount)
            Pos = grdCutConditionName.Rows.Count - 1
            grdCutConditionName.Rows.Insert(Pos)
            For i = 0 To ColNum - 1
                grdCutConditionName.Item(i, Pos).Value = Workstr(i)
            Next
            ' Keeps the loaded condition number as the row's old number, used when
            ' CutConditionNameLineCheck moves linked rows to a new number.
            grdCutConditionName.Item(0, Pos).Tag = Workstr(0)
        End While

        FileClose(1)
        Exit Sub
FileError:
        FileClose(1)

    End Sub


    ''' <summary>
    ''' True only when every cell of the row is in SelectedCells. A grid without columns gives
    ''' False.
    ''' </summary>
    Private Function RowSelectedCheck(ByRef targetGrid As DataGridView, ChkRow As Integer) As Boolean
        RowSelectedCheck = True
        If 0 < targetGrid.Columns.Count Then
            Dim columnID As Integer
            For columnID = 0 To targetGrid.Columns.Count - 1
                If Not targetGrid.SelectedCells.Contains(targetGrid(columnID, ChkRow)) Then
                    RowSelectedCheck = False
                    Exit Function
                End If
            Next
        Else
            RowSelectedCheck = False
        End If
    End Function

    ''' <summary>
    ''' Variant of the number check that shows its own message boxes and, on failure, moves the
    ''' current cell to the number and blanks it. The value used is Int(Val()), which truncates, so
    ''' "2.7" becomes 2. CShort only makes non-numeric or out-of-range text throw into the Catch.
    ''' </summary>
    Private Function grdIDChk(ByRef targetGrid As DataGridView, ChkRow As Integer) As Boolean
        Dim WorkValue As String
        Dim r As Short
        Dim i As Integer
        grdIDChk = False
        Try
            'ID読込み
            WorkValue = targetGrid.Item(0, ChkRow).Value.ToString
            r = CShort(WorkValue)
            r = Int(Val(WorkValue))
            If r > 0 Then
                '重複チェック
                For i = 0 To targetGrid.Rows.Count - 2
                    If i <> ChkRow Then
                        ' Val of another row's blank cell is 0, and r is positive here, so blank
                        ' numbers never count as duplicates.
                        If Val(targetGrid.Item(0, i).Value) = r Then
                            MsgBox(My.Resources.str1008, , AplName)
                            Exit For
                        End If
                    End If
                Next
                ' The loop leaves i at Rows.Count - 1 only when it ran to the end. For example,
                ' with 3 data rows plus the new-row line, i ends at 3 > 2 and the number is
                ' accepted, while Exit For leaves i at or below 2.
                If i > targetGrid.Rows.Count - 2 Then
                    grdIDChk = True
                    targetGrid.Item(0, ChkRow).Value = CStr(r)
                End If
            Else
                MsgBox(My.Resources.str1009, , AplName)
            End If
        Catch ex As Exception
            MsgBox(My.Resources.str1010, , AplName)
        End Try
        If grdIDChk = False Then
            targetGrid.CurrentCell = targetGrid.Item(0, ChkRow)
            targetGrid.Item(0, ChkRow).Value = ""
        End If
    End Function

    ''' <summary>
    ''' Same number rules as the overload above, but it returns the message in ErrMessage and leaves
    ''' the cell as typed. On success it writes the normalised number back; an empty cell or
    ''' unreadable text gives str1010, and zero or a negative number gives str1009.
    ''' </summary>
    Private Function grdIDChk(ByRef targetGrid As DataGridView, ChkRow As Integer, ByRef ErrMessage As String) As Boolean
        Dim WorkValue As String
        Dim r As Short
        Dim i As Integer
        grdIDChk = False
        Try
            If Not targetGrid.Item(0, ChkRow).Value Is Nothing Then
                'ID読込み
                WorkValue = targetGrid.Item(0, ChkRow).Value.ToString
                r = CShort(WorkValue)
                r = Int(Val(WorkValue))
                If r > 0 Then
                    '重複チェック
                    For i = 0 To targetGrid.Rows.Count - 2
                        If i <> ChkRow Then
                            If Val(targetGrid.Item(0, i).Value) = r Then
                                ErrMessage = My.Resources.str1008
                                Exit Function
                            End If
                        End If
                    Next
                    If i > targetGrid.Rows.Count - 2 Then
                        grdIDChk = True
                        targetGrid.Item(0, ChkRow).Value = CStr(r)
                    End If
                Else
                    ErrMessage = My.Resources.str1009
                End If
            Else
                ErrMessage = My.Resources.str1010
                Exit Function
            End If
        Catch ex As Exception
            ErrMessage = My.Resources.str1010
        End Try
    End Function

    ''' <summary>
    ''' True as soon as any cell of the row is not Nothing; an empty string counts as data.
    ''' </summary>
    Private Function grdRowDataNothingCheck(ByRef targetGrid As DataGridView, ChkRow As Integer) As Boolean
        grdRowDataNothingCheck = False
        Dim columnID As Integer
        For columnID = 0 To targetGrid.Columns.Count - 1
            If Not targetGrid.Item(columnID, ChkRow).Value Is Nothing Then
                grdRowDataNothingCheck = True
                Exit Function
            End If
        Next
    End Function

    ''' <summary>
    ''' VB string comparison treats Nothing as equal to "", so a Nothing argument also returns
    ''' False.
    ''' </summary>
    Private Function TextChk(TargetText As String) As Boolean 'TRUE:文字入力有り FALSR:空白
        TextChk = False
        If TargetText = "" Then
            TextChk = False

        Else
            TextChk = True
        End If
    End Function


    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''数値チェック
    '''ID=1の時 0以上の時：TRUE　0未満の時：FALSE    
    '''ID=0の時 0を越える時：TRUE　それ以外の時：FALSE
    '''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Function ValChk(textValue As String, ID As Short) As Boolean
        ' Non-numeric text makes CSng throw, and the swallowed exception leaves the result False.
        ' An ID other than 0 or 1 also returns False.
        ValChk = False
        Try
            Dim iRet As Double
            iRet = CSng(textValue)
            ' Rounds half up to two decimals before comparing, so "-0.004" becomes Int(0.1) / 100
            ' = 0. That passes for ID 1 and fails for ID 0, and "0.004" also becomes 0.
            iRet = Int((iRet + 0.005) * 100) / 100
            If ID = 1 Then
                If iRet >= 0 Then
                    ValChk = True
                End If
            ElseIf ID = 0 Then
                If iRet > 0 Then
                    ValChk = True
                End If
            End If
        Catch ex As Exception
        End Try
    End Function

#Region "書き込み処理"

    ''' <summary>
    ''' Writes MyPens.csv in EsMyDocFolder with a fixed header. Rows are skipped when they are the
    ''' new-row line, have no number or have an empty name, and missing numeric cells are written as
    ''' "0". OpenMode.Output empties the file when it opens, so a failure midway leaves only the
    ''' lines already written.
    ''' </summary>
    Private Sub MyPensRewrite()
        Dim outStr As String
        Dim PENID As String
        Dim PENNAME As String
        Dim PENTYPE As String
        Dim PENOFFSET As String
        Dim PENWIDTH As String
        Dim PENHEIGHT As String
        Dim PENDIAMETER As String
        Dim PENVCUTMINLENGTH As String
        Dim record As Short
        Dim gCode As String = ""
        Dim rowcnt As Short

        '名称
        Try
            rowcnt = grdMyPEN.Rows.Count

            FileOpen(1, EsMyDocFolder & "MyPens.csv", OpenMode.Output)
            PrintLine(1, New Object() {"PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH"})
            For record = 0 To rowcnt - 2
                'ID
                PENID = grdMyPEN.Item(grdPEN_PENNO_Column.Index, record).Value
                If PENID Is Nothing Then
                    Continue For
                End If
                'PENNAME
                PENNAME = grdMyPEN.Item(grdPEN_PENNAME_Column.Index, record).Value
                If PENID Is Nothing Then
                    Continue For
                End If

                If PENNAME = "" Then
                    Continue For
                End If

                ' ConvertComma fills gCode from the name, and gCode, not the raw name, is what
                ' goes into the line.
                Call ConvertComma(PENNAME, gCode)
                'PENTYPE
                PENTYPE = grdMyPEN.Item(grdPEN_PENTYPE_Column.Index, record).Value
                If PENTYPE Is Nothing Then
                    PENTYPE = "0"
                End If
                'OFFSET
                PENOFFSET = grdMyPEN.Item(grdPEN_OFFSET_Column.Index, record).Value
                If PENOFFSET Is Nothing Then
                    PENOFFSET = "0"
                End If
                'WIDTH
                PENWIDTH = grdMyPEN.Item(grdPEN_WIDTH_Column.Index, record).Value
                If PENWIDTH Is Nothing Then
                    PENWIDTH = "0"
                End If
                'HEIGHT
                PENHEIGHT = grdMyPEN.Item(grdPEN_HEIGHT_Column.Index, record).Value
                If PENHEIGHT Is Nothing Then
                    PENHEIGHT = "0"
                End If
                'DIAMETER
                PENDIAMETER = grdMyPEN.Item(grdPEN_DIAMETER_Column.Index, record).Value
                If PENDIAMETER Is Nothing Then
                    PENDIAMETER = "0"
                End If
                'VCUTMINLENGTH
                PENVCUTMINLENGTH = grdMyPEN.Item(grdPEN_VCUTMINLENGTH_Column.Index, record).Value
                If PENVCUTMINLENGTH Is Nothing Then
                    PENVCUTMINLENGTH = "0"
                End If

                ' Field order follows the header line above; the numeric cells are written as they
                ' stand in the grid, without further checking.
                outStr = PENID & "," & gCode & "," & PENTYPE & "," & PENOFFSET & "," & PENWIDTH & "," & PENHEIGHT & "," & PENDIAMETER & "," & PENVCUTMINLENGTH
                PrintLine(1, New Object() {outStr})
            Next
            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            bError = True
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AplName)
        End Try

    End Sub

    ''' <summary>
    ''' Writes OutputConditionNameData.csv with one "number,name" line per data row, skipping the
    ''' new-row line and rows with a missing number or an empty name. The name is passed through
    ''' ConvertComma as for pens.
    ''' </summary>
    Private Sub CutConditionNameRewrite()
        Dim record As Short
        Dim rowcnt As Short
        Dim gCode As String = ""
        '名称
        Try
            rowcnt = grdCutConditionName.Rows.Count
            FileOpen(1, EsMyDocPlotterFolder & "\OutputConditionNameData.csv", OpenMode.Output)
            PrintLine(1, New Object() {"CONDNO,CONDNAME"})
            For record = 0 To rowcnt - 2
                Dim ConditionID As String
                Dim outStr As String
                Dim ConditionName As String

                ConditionID = grdCutConditionName.Item(Column_CutConditionID.Index, record).Value
                ConditionName = grdCutConditionName.Item(Column_CutConditionName.Index, record).Value
                ' "And" evaluates both tests, which is harmless here because neither can throw.
                If ConditionID IsNot Nothing And ConditionName IsNot Nothing Then
                    If ConditionName <> "" Then
                        Call ConvertComma(ConditionName, gCode)
                        outStr = ConditionID & "," & gCode
                        PrintLine(1, New Object() {outStr})
                    End If
                End If


            Next
            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            bError = True
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AplName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every grdCondSet row to MyCondSet.csv, joining all cells with commas in column order.
    ''' The header is fixed text, so the grid's columns must stay in the order condsetLoad read
    ''' them. An empty cell yields an empty field.
    ''' </summary>
    Private Sub CondSetRewrite()
        Dim CondSetData As String
        Dim outStr As String
        Dim record As Short
        Dim i As Short
        Dim rowcnt As Short
        Dim cnt As Short

        Try
            rowcnt = grdCondSet.Rows.Count
            cnt = grdCondSet.Columns.Count
            FileOpen(1, EsMyDocPlotterFolder & "\MyCondSet.csv", OpenMode.Output)
            PrintLine(1, New Object() {"CONDNO,mWorkTHICKNESS,CircleOverCut,SITAFLAG,STARTPRESS,MinDiameter,MINMUMR,MINARC,MINUnit,MINTOOL,MINRCUTTERID,MINPRESS,MINRZPOS,MINRSPEED,MINRZSPEED,DEGSet,Unit1DEG1,Unit1DEG2,Unit1DEG3,Unit1DEG4,Unit1DEG5,Unit1DEG6,Unit1DEG7,Unit2DEG1,Unit2DEG2,Unit2DEG3,Unit2DEG4,Unit2DEG5,Unit2DEG6,Unit2DEG7,Unit3DEG1,Unit3DEG2,Unit3DEG3,Unit3DEG4,Unit3DEG5,Unit3DEG6,Unit3DEG7,CircleCutCount,CircleCutCountDiameter,CircleCutCountPlusCutTimes,mUseOut,mAdStEnd,mJointSet,mJointNum,mJointL,mJointH,mJointPause,mFinishCut,mFinishOffset,vPos,vFoldW,vDir,vZUncutSingle,vZUncutDouble,vFoldWSingle,vTheta,vCutFoldSingleWay,vCutFoldDoubleWay,ArcCutSpeedflag,ArcCutSpeed,FluteFlag,FlutePressure,FluteZpos,FluteDeg,mDrill,mHatching,mHatchSpace,mHatchType,mHatchRemain,FluteSpeed"})
            For record = 0 To rowcnt - 1
                CondSetData = ""
                For i = 0 To cnt - 1
                    outStr = grdCondSet.Item(i, record).Value
                    If i = 0 Then
                        CondSetData = outStr
                    Else
                        CondSetData = CondSetData & "," & outStr
                    End If
                Next
                PrintLine(1, New Object() {CondSetData})
            Next
            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            bError = True
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AplName)
        End Try
    End Sub

    ''' <summary>
    ''' Same as CondSetRewrite for grdJoken and Conditions.csv, with a fixed 13-name header.
    ''' </summary>
    Private Sub JokenRewrite()
        Dim JokenData As String
        Dim outStr As String
        Dim record As Short
        Dim i As Short
        Dim rowcnt As Short
        Dim cnt As Short
        Try
            rowcnt = grdJoken.Rows.Count
            cnt = grdJoken.Columns.Count
            FileOpen(1, EsMyDocPlotterFolder & "\Conditions.csv", OpenMode.Output)
            PrintLine(1, New Object() {"CONDNO,UNIT,TOOLNO,CUTTERNO,CUTPRESS,CUTDOWN,CUTSPEED,CUTCOUNT,CUTDIR,RPM,ZSPEED,VUNCUT,VOFFSET"})
            For record = 0 To rowcnt - 1
                JokenData = ""
                For i = 0 To cnt - 1
                    outStr = grdJoken.Item(i, record).Value
                    If i = 0 Then
                        JokenData = outStr
                    Else
                        JokenData = JokenData & "," & outStr
                    End If
                Next
                PrintLine(1, New Object() {JokenData})
            Next
            FileClose(1)

        Catch ex As Exception
            FileClose(1)
            bError = True
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, AplName)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Resets the selection indices and focus flags after loading. AvailableGrid -1 is the "new
    ''' rows allowed" value given in its field comment.
    ''' </summary>
    Private Sub grdInit()

        mtlSelectedRow = 0
        tickSelectedRow = 0
        cutSelectedRow = 0

        FirstZAI = True
        FirstATU = True
        FirstPEN = True 'フォーカス制御

        AvailableGrid = -1

        grdNewLine = False '新規行キー入力 on off

        ' Puts the current cell on the first cell of the condition-name grid so editing starts
        ' there.
        grdCutConditionName.CurrentCell = grdCutConditionName.Item(0, 0)

    End Sub

    ''' <summary>
    ''' Fills grdJoken from Conditions.csv, skipping the header. A grid that already has 13 columns
    ''' is left as it is, so a second call never duplicates rows. Missing columns are added unnamed
    ''' and unsortable, which keeps file order for JokenRewrite.
    ''' </summary>
    Private Sub jokenLoad()

        '出力条件グリッドの規定項目表示
        Dim buf As String
        Dim Workstr(0 To 13) As String
        Dim i As Short
        Dim TokenCount As Short

        Try
            If grdJoken.Columns.Count = 13 Then
                Exit Sub
            End If

            While grdJoken.Columns.Count < 13
                grdJoken.Columns.Add("", "")
                grdJoken.Columns(grdJoken.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            End While

            FileOpen(1, EsMyDocPlotterFolder & "\Conditions.csv", OpenMode.Input)
            buf = LineInput(1)

            While Not EOF(1)
                buf = LineInput(1)
                Call GetToken(buf, ",", Workstr, TokenCount)
                ' A blank row of 13 cells is added first, then the first 13 tokens are copied in
                ' as text; Workstr has 14 slots.
                grdJoken.Rows.Add(Enumerable.Repeat("", 13).ToArray())
                For i = 0 To 12
                    grdJoken.Item(i, grdJoken.Rows.Count - 1).Value = Workstr(i)
                Next
            End While
            FileClose(1)
            bError = False
        Catch ex As Exception
            FileClose(1)
            bError = True
        End Try
    End Sub

    ''' <summary>
    ''' Same as jokenLoad for grdCondSet and MyCondSet.csv with 70 columns; Workstr has 71 slots, of
    ''' which 70 are copied.
    ''' </summary>
    Private Sub condsetLoad()

        '条件設定条件グリッドの規定項目表示
        Dim buf As String
        Dim Workstr(0 To 70) As String
        Dim i As Short
        Dim TokenCount As Short

        Try
            If grdCondSet.Columns.Count = 70 Then
                Exit Sub
            End If

            While grdCondSet.Columns.Count < 70
                grdCondSet.Columns.Add("", "")
                grdCondSet.Columns(grdCondSet.Columns.Count - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            End While

            FileOpen(1, EsMyDocPlotterFolder & "\MyCondSet.csv", OpenMode.Input)
            buf = LineInput(1)

            While Not EOF(1)
                buf = LineInput(1)
                Call GetToken(buf, ",", Workstr, TokenCount)
                grdCondSet.Rows.Add(Enumerable.Repeat("", 70).ToArray())
                For i = 0 To 69
                    grdCondSet.Item(i, grdCondSet.Rows.Count - 1).Value = Workstr(i)
                Next
            End While

            FileClose(1)
            bError = False
        Catch ex As Exception
            FileClose(1)
            bError = True
        End Try
    End Sub

    ''' <summary>
    ''' レコード削除時出力条件設定チェック
    ''' </summary>
    ''' <param name="mtlID"></param>
    ''' <param name="tickID"></param>
    ''' <param name="ID">ID=0:素材 ID=1:板厚 </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DelCondSet(ByVal mtlID As Integer, ByVal tickID As Integer, ID As Integer) As Boolean
        Dim blbTemp As Boolean
        Dim rowID As Short
        blbTemp = True
        DelCondSet = True

        Dim MessgStr As String

        Dim valMtl As Integer
        Dim valTick As Integer

        Dim RowCnt As Short = grdCondSet.Rows.Count
        rowID = 0
        Do
            ' The Do loop reads row 0 before testing the count, so it expects at least one row.
            valMtl = Val(grdCondSet.Item(1, rowID).Value)
            valTick = Val(grdCondSet.Item(2, rowID).Value)
            If (ID = 0 And valMtl = mtlID) Or
               (ID = 1 And valTick = tickID) Then
                If blbTemp Then
                    blbTemp = False
                    ' The prompt joins str1011, then str108 or str102 depending on ID, then
                    ' str1012 and str1013.
                    MessgStr = My.Resources.str1011 '該当する出力条件設定が存在します。
                    If ID = 1 Then
                        MessgStr &= My.Resources.str108
                    ElseIf ID = 0 Then
                        MessgStr &= My.Resources.str102
                    End If
                    MessgStr &= My.Resources.str1012
                    MessgStr &= vbCrLf & My.Resources.str1013 'この操作は行毎に実行されます。
                    If MsgBox(MessgStr, MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, AplName) = MsgBoxResult.No Then
                        DelCondSet = False
                        Exit Function
                    End If
                End If
                grdCondSet.Rows.RemoveAt(rowID)
                RowCnt -= 1
                ' Stepping back after RemoveAt makes the next pass re-read the same index, which
                ' now holds the following row.
                rowID -= 1
            End If
            rowID += 1
        Loop Until rowID > RowCnt - 1

    End Function

    ''' <summary>
    ''' 指定した条件IDを持つ設定データを削除する
    ''' </summary>
    ''' <param name="CondNo"></param>
    ''' <remarks></remarks>
    Public Sub DelCondSetByCondID(CondNo As Integer)
        Dim i As Integer
        Dim Pos As Short
        Dim RowCnt As Short = grdCondSet.Rows.Count
        Dim mWork As String

        For Pos = grdCondSet.Rows.Count - 1 To 0 Step -1
            mWork = grdCondSet.Item(0, Pos).Value
            i = Val(mWork)
            If i = CondNo Then
                grdCondSet.Rows.RemoveAt(Pos)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 指定した条件IDを持つ条件データを削除する
    ''' </summary>
    ''' <param name="CondNo">条件№</param>
    ''' <remarks></remarks>
    Public Sub DelCutCond(CondNo As Integer)
        Dim i As Integer
        Dim Pos As Short
        Dim RowCnt As Short = grdJoken.Rows.Count
        Dim mWork As String

        For Pos = grdJoken.Rows.Count - 1 To 0 Step -1
            mWork = grdJoken.Item(0, Pos).Value
            i = Val(mWork)
            If i = CondNo Then
                grdJoken.Rows.RemoveAt(Pos)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Raised when the user deletes a whole row with the Delete key. Cancel keeps the row. OK
    ''' removes all linked grdCondSet and grdJoken rows, unlike DeleteCutCondition, which needs a
    ''' grdCondSet match first. The grid then removes the name row itself.
    ''' </summary>
    Private Sub grdCutConditionName_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grdCutConditionName.UserDeletingRow
        Dim senderGrid = DirectCast(sender, DataGridView)
        If MessageBox.Show(My.Resources.str305, AplName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.OK Then
            e.Cancel = True
        Else
            Dim ChkRow As Short
            ChkRow = senderGrid.Rows(e.Row.Index).Index
            ' Uses the number currently in the cell; after a passed check it matches the linked
            ' rows because the renumbering has already moved them.
            DelCondSetByCondID(grdCutConditionName.Item(Column_CutConditionID.Index, ChkRow).Value)
            DelCutCond(grdCutConditionName.Item(Column_CutConditionID.Index, ChkRow).Value)
        End If

    End Sub


    Private Sub grdZAI_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Marking the wheel event handled stops the grid from scrolling. The cast holds because
        ' Control raises MouseWheel with HandledMouseEventArgs. There is no Handles clause, so it
        ' has an effect only where it is attached with AddHandler.
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub
    Private Sub grdATU_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub grdPEN_MouseWheel(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        CType(e, System.Windows.Forms.HandledMouseEventArgs).Handled = True
    End Sub

    Private Sub grdZAI_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        ' Clearing the Focus part stops the grid from drawing the focus rectangle on the current
        ' cell of the row.
        e.PaintParts = e.PaintParts And Not System.Windows.Forms.DataGridViewPaintParts.Focus
    End Sub

    Private Sub grdATU_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        e.PaintParts = e.PaintParts And Not System.Windows.Forms.DataGridViewPaintParts.Focus
    End Sub

    Private Sub grdPEN_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs)
        e.PaintParts = e.PaintParts And Not System.Windows.Forms.DataGridViewPaintParts.Focus
    End Sub

End Class
