Option Strict Off
Option Explicit On

Partial Friend Class MDIForm1
    ''' <summary>
    ''' While a read drawing waits for its placement click (H_flag 1), only the view commands stay
    ''' usable. ZumenLoadEditOn gives the commands back.
    ''' </summary>
    Private Sub ZumenLoadEdit()
        file_menu.Enabled = False
        edit_menu.Enabled = False
        out_menu.Enabled = False
        config_menu.Enabled = False
        For Each item As ToolStripItem In Toolbar1.Items
            If Not item.Name.StartsWith("Szoom") And item.Name <> "Smove" Then item.Enabled = False
        Next
    End Sub

    Friend Sub ZumenLoadEditOn()
        file_menu.Enabled = True
        edit_menu.Enabled = True
        out_menu.Enabled = True
        config_menu.Enabled = True
        If Eizumenid = 0 Then Exit Sub
        Call Edit_on()
        Call BottanSet()
    End Sub

    ''' <summary>
    ''' Copy and cut need a selection.
    ''' </summary>
    Private Function CheckEdit() As Boolean
        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            MsgBox(My.Resources.str1009)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Brings undo, redo and paste up to date before the edit menu (or the context menu) shows
    ''' them: they follow the undo/redo buffers and the clipboard block, and stay off during an edit
    ''' mode.
    ''' </summary>
    Public Sub edit_menu_Click(eventSender As Object, eventArgs As EventArgs)
        Dim idle As Boolean = Eizumenid <> 0 AndAlso EDrawObj IsNot Nothing AndAlso EDrawObj.H_flag = 0
        undo_edit_menu.Enabled = idle And UndoBuf.UnRedo
        redo_edit_menu.Enabled = idle And RedoBuf.UnRedo
        past_edit_menu.Enabled = idle And Not TempBoad.Sog.Equals(IntPtr.Zero)
    End Sub

    Public Sub create_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles create_file_menu.Click
        If CheckBaseDatabaseOpen() Then Exit Sub
        Call NewEdit()
        Call NewFig()
        Call Edit_on()
        UNewfig(Eizumenid).Show()
    End Sub

    Private Sub close_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles close_file_menu.Click
        If Eizumenid = 0 Then Exit Sub
        ' Form1's FormClosing asks whether to save.
        UNewfig(Eizumenid).Close()
    End Sub

    Public Sub cut_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles cut_edit_menu.Click
        If edit_menu.Enabled = False Then Exit Sub
        If CheckEdit() = False Then Exit Sub
        If EDrawObj.H_flag <> 0 Then Exit Sub
        Call WinCopy()
        ' WinCopy refuses linked copies; then nothing is deleted either.
        If MemoryDataEdit.checkLinkCopyDestinationGroup() Then Exit Sub
        Call DeleteEle()
    End Sub

    ''' <summary>
    ''' Link copy: base point, then target point (mode 3); each target click places another linked
    ''' copy of the selected groups.
    ''' </summary>
    Public Sub copy_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles copy_edit_menu.Click
        If Edit_Set(My.Resources.str1001) = False Then Exit Sub
        UNewfig(Eizumenid).H_flag = 3
        Call ReleaseEditData()
        E_DataEdit = New EditCopy
        E_DataEdit.CopyMode = True
    End Sub

    Private Sub copyUnLink_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles copyUnLink_edit_menu.Click
        If Edit_Set("") = False Then Exit Sub
        Call ReleaseEditData()
        E_DataEdit = New EditCopy
        E_DataEdit.LinkCopyUnLink()
        Call GlobalIni()
        Call DrawDataSet()
    End Sub

    ''' <summary>
    ''' Scale (mode 6): base point, then a second click whose distance gives the factor, or the
    ''' factor typed in DataSetEN (status bar or Alt+A).
    ''' </summary>
    Public Sub enlarge_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles enlarge_edit_menu.Click
        If MemoryDataEdit.checkLinkCopyGroup Then
            MsgBox(My.Resources.str1285, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Edit_Set(My.Resources.str1006) = False Then Exit Sub
        UNewfig(Eizumenid).H_flag = 6
        Call ReleaseEditData()
        E_DataEdit = New EditEn
    End Sub

    Private Sub delete_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles delete_edit_menu.Click
        If Eizumenid = 0 Then Exit Sub
        If EDrawObj.H_flag <> 0 Then Exit Sub
        Call DeleteEle()
    End Sub

    Public Sub group_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles group_edit_menu.Click
        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            MsgBox(My.Resources.str1009)
            Exit Sub
        End If
        If MemoryDataEdit.checkLinkCopyGroup() Then
            MsgBox(My.Resources.str1285, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Call ReleaseEditData()
        E_DataEdit = New EditData
        EditMode = ""
        E_DataEdit.Ch_Group()
        Call GlobalIni()
    End Sub

    ''' <summary>
    ''' Splits each selected closed shape into shapes of one element each (SetSinP.Edit_ExeExp).
    ''' </summary>
    Private Sub explode_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles explode_out_menu.Click
        If Edit_Set("") = False Then Exit Sub
        Call ReleaseEditData()
        E_DataEdit = New SetSinP
        E_DataEdit.Edit_ExeExp()
        Call GlobalIni()
        Call DrawDataSet()
    End Sub

    Private Sub grid_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles grid_view_menu.Click
        If Eizumenid = 0 Then Exit Sub
        Gridsettei.ShowDialog()
        Gridsettei.Dispose()
        Call DrawDataSet()
    End Sub

    Public Sub all_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles all_view_menu.Click
        If Eizumenid = 0 Then Exit Sub
        Call Zoom_E()
    End Sub

    Public Sub allW_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles allW_view_menu.Click
        If Eizumenid = 0 Then Exit Sub
        Call Zoom_WE()
    End Sub

    Private Sub down_move_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles down_move_view_menu.Click
        If Eizumenid = 0 Then Exit Sub
        Move_UD(-1)
    End Sub

    ''' <summary>
    ''' Split a line (mode 21): the lines clicked on the selected shape are marked, Return opens
    ''' DivideDialog and splits them (SetSinP.RetDown).
    ''' </summary>
    Private Sub divideline_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles divideline_out_menu.Click
        If UBound(SeekCatchGroup) <> 0 Then Exit Sub
        If UBound(SeekCatchdata) <> 1 Then Exit Sub
        ReleaseEditData()
        E_DataEdit = New SetSinP
        If E_DataEdit.DrawPointer <> True Then
            MsgBox(My.Resources.str1016)
            Call GlobalIni()
            Exit Sub
        End If
        EDrawObj.H_flag = 21
    End Sub

    Private Sub cutenv_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles cutenv_config_menu.Click
        If CheckBaseDatabaseOpen() Then Exit Sub
        Call JokenSettei()
    End Sub

    Private Sub env_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles env_config_menu.Click
        If CheckBaseDatabaseOpen() Then Exit Sub
        Call EnvSetup()
    End Sub

    ''' <summary>
    ''' Drawing information: file, size, scale and what the drawing memory holds.
    ''' </summary>
    Private Sub fig_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles fig_config_menu.Click
        If Eizumenid = 0 Then Exit Sub
        Dim groups, shapes, elements As Integer
        For Each gp As IntPtr In AllGroups(Etmemory(Eizumenid))
            Dim g As M_GroupData = RdGrp(gp)
            If g.uiGroupID <> 0 Then groups += 1
            For Each mp As IntPtr In GroupMims(g)
                shapes += 1
                elements += MimElements(RdMim(mp)).Count
            Next
        Next
        Call SeekMinimam()
        Dim info As String = UNewfig(Eizumenid).Text & vbCrLf &
            My.Resources.str1469 & " " & UNewfig(Eizumenid).EsMDT2FilePath & vbCrLf &
            My.Resources.str0483 & ": " & Format(EsMaxx - EsMinix, "0.00") & " x " & Format(EsMaxy - EsMiniy, "0.00") & " mm" & vbCrLf &
            My.Resources.str0425 & " " & Format(SsRitu, "0.000") & vbCrLf &
            My.Resources.str1470 & " " & groups & vbCrLf &
            My.Resources.str1471 & " " & shapes & vbCrLf &
            My.Resources.str1472 & " " & elements & vbCrLf &
            My.Resources.str1473 & " " & If(CheckLayerDataExists(Eizumenid) = NOLAYER_ZUMEN, 0, layerTableData(Eizumenid).Count)
        EsMinix = 0 : EsMaxx = 0
        MsgBox(info, MsgBoxStyle.Information, fig_config_menu.Text.Replace("&", ""))
    End Sub

    ''' <summary>
    ''' Opens the base database program (DataBaseExeName beside this program) on the current
    ''' series; when its window is already open, it is brought forward instead.
    ''' </summary>
    Private Sub DBaccess_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles DBaccess_config_menu.Click
        Dim hw As IntPtr = FindWindow(IntPtr.Zero, My.Resources.str0700)
        If Not hw.Equals(IntPtr.Zero) Then
            SetFocusA(hw)
            Exit Sub
        End If
        Process.Start(IO.Path.Combine(My.Application.Info.DirectoryPath, DataBaseExeName & ".exe"), CFGFileData.Config.SeriesName)
    End Sub

    Private Sub DBbackUp_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles DBbackUp_config_menu.Click
        If CheckBaseDatabaseOpen() Then Exit Sub
        Call DBbackupExe(False)
    End Sub

    Private Sub DBprint_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles DBprint_config_menu.Click
        If CheckBaseDatabaseOpen() Then Exit Sub
        DBPRINT.ShowDialog()
        DBPRINT.Dispose()
    End Sub

    Private Sub about_camlink_Click(eventSender As Object, eventArgs As EventArgs) Handles about_camlink.Click
        CAMLink.ShowDialog()
        CAMLink.Dispose()
    End Sub
End Class
