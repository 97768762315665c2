' Handles menu, toolbar and context-menu events on the main MDI window by checking guards and then
' switching shared editing state, kept mostly in jele3(Eizumenid) and in the drawing object
' EDrawObj. Most handlers start with CheckBaseDatabaseOpen, which refuses the command while a
' window with a given title exists. The zoom items only arm a mode (cursor, Zoomparam and H_flag
' 9) and do no zooming themselves. The context menu borrows edit_menu's items while it is open and
' gives them back on close, so Opening and Closed work as a pair.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class MDIForm1
    Inherits System.Windows.Forms.Form
    Public WithEvents wincopy_edit_menu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Toolbar1 As System.Windows.Forms.ToolStrip
    Public WithEvents ToggleSet As System.Windows.Forms.ToolStripButton

    Public Sub tombo_recognition_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tombo_recognition_menu.Click
        ' CheckBaseDatabaseOpen has already shown its message and focused the other window when it
        ' returns True, so the handler just leaves.
        If CheckBaseDatabaseOpen() = True Then Exit Sub 'add 2004/07/21

        Call Edit_m.GlobalIni() 'add 2007/12/01

        ' When Tomboflag is False, the option dialog is shown. Otherwise the work area and both
        ' tombo flags are cleared, and the toolbar and menu captions are reset to str1243.
        If jele3(Eizumenid).TomboInfoStruct.Tomboflag = False Then
            ' A nonzero WK_Flag means a work area is set. Answering Yes routes through the
            ' work-area menu handler first, while No goes on to the dialog with the work area
            ' untouched.
            If jele3(Eizumenid).WK_Flag <> 0 Then
                Select Case VB.MsgBox(My.Resources.str1353, MsgBoxStyle.YesNo)

                    Case MsgBoxResult.Yes
                        Call wark_view_menu_Click(wark_view_menu, New System.EventArgs())

                End Select
            End If
            ' TomboOption is used as a default form instance. Disposing it after ShowDialog means
            ' the next use creates a fresh form.
            TomboOption.ShowDialog()
            TomboOption.Dispose()

        Else
            UndoLayerFlag = False 'Add 2014/05/19
            ' Undo is prepared before any of the flags or the work area below are changed.
            Call UndoSet(2) 'add 2003/09/22 取り消し用領域のセット
            With EDrawObj
                .WK_KitenX = (0) 'add 2004/06/24 to mov_global()
                .WK_KitenY = (0) 'add 2004/06/24 to mov_global()
                ' Keeps the work type as it was before WK_Flag is zeroed two steps later.
                .Old_Work_Type = (jele3(Eizumenid).WK_Flag)
            End With
            ' The order matters here: the True call runs while WK_Flag still holds the old type,
            ' and the False call runs after it is 0.
            Call WK_Box((True)) '作業域表示(破線)
            jele3(Eizumenid).WK_Flag = 0
            Call WK_Box((False)) '作業域表示(解除)
            jele3(Eizumenid).TomboInfoStruct.Tomboflag = False
            jele3(Eizumenid).TomboInfoStruct.FreeTomboflag = False
            Toolbar1.Items.Item("Tombo").ToolTipText = My.Resources.str1243
            tombo_recognition_menu.Text = My.Resources.str1243
            ' Only this path re-enables the work-area button and menu; the path that opens the
            ' dialog leaves them as they are.
            Toolbar1.Items.Item("Swark").Enabled = True
            wark_view_menu.Enabled = True
        End If
    End Sub
    Public Sub toggle_setting_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles toggle_setting_menu.Click 'add 2011/01/05
        If CheckBaseDatabaseOpen() = True Then Exit Sub 'add 2004/07/21

        ' Switching on requires LAN status, a nonzero TableExpand and cutSet equal to 2. If any
        ' check fails, a message is shown and the handler exits with ToggleSetting still False and
        ' the plotter size unchanged.
        If jele3(Eizumenid).ToggleSetting = False Then
            ' These three error flags are set before GetLANSTAT is evaluated on the next line.
            StatusPortOpenErrFlag = True    'add 2011/05/09
            StatusGetErrFlag = True         'add 2012/02/02
            StatusGetEtcErrFlag = True      'add 2012/02/02
            Dim LANflag As Boolean = GetLANSTAT
            If LANflag Then
                'ST-4000M トグルスイッチによる設定切り替え
                If staData.TableExpand = 0 Then
                    MessageBox.Show(My.Resources.str1306, My.Resources.str0714, MessageBoxButtons.OK)
                    Exit Sub
                End If
                If staData.cutSet <> 2 Then
                    MessageBox.Show(My.Resources.str1307, My.Resources.str0714, MessageBoxButtons.OK)
                    Exit Sub
                End If
            Else
                'ST-4000Mがオフラインの時
                MessageBox.Show(My.Resources.str1305, My.Resources.str0714, MessageBoxButtons.OK)
                Exit Sub
            End If
            ' On success the user plotter size is taken from staData: Width from mmFeed and Height
            ' from mmScan.
            INIFileData.Plotter.UserWidth = staData.mmFeed
            INIFileData.Plotter.UserHeight = staData.mmScan
            jele3(Eizumenid).ToggleSetting = True
        Else
            ' Switching off restores the user width and height from the configuration file data.
            INIFileData.Plotter.UserWidth = CFGFileData.Config.Width
            INIFileData.Plotter.UserHeight = CFGFileData.Config.Height
            jele3(Eizumenid).ToggleSetting = False
        End If

        ' This is reached only after a successful switch. The caption reads str0721 while the
        ' setting is on and str0714 while it is off.
        If jele3(Eizumenid).ToggleSetting = True Then
            Toolbar1.Items.Item("ToggleSet").ToolTipText = My.Resources.str0721
            toggle_setting_menu.Text = My.Resources.str0721
        Else
            Toolbar1.Items.Item("ToggleSet").ToolTipText = My.Resources.str0714
            toggle_setting_menu.Text = My.Resources.str0714
        End If
    End Sub
    Public Sub wincopy_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles wincopy_edit_menu.Click
        ' Three guards must pass: edit_menu enabled, CheckEdit True, and this item enabled.
        ' WinCopy then runs only when H_flag is 0, so it is skipped while a mode such as zoom (9)
        ' is armed.
        If Me.edit_menu.Enabled = False Then Exit Sub
        If CheckEdit() = False Then
            Exit Sub
        End If


        If Me.wincopy_edit_menu.Enabled = False Then Exit Sub
        If EDrawObj.H_flag = 0 Then
            Call WinCopy()
        End If

        Exit Sub

    End Sub
    Public Sub writenew_file_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles writenew_file_menu.Click
        If CheckBaseDatabaseOpen() = True Then Exit Sub 'add 2004/07/21

        ' MDT2SaveMain is called with flg False, and its result is not checked.
        Call NewEdit()   '新規ファイル作成処理 '=== 20090312 ===
        Dim flg As Boolean = False 'add 2012/10/09
        Call MDT2SaveMain(flg) 'add 2012/10/09
        Exit Sub

    End Sub
    Public Sub zoomdown_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zoomdown_view_menu.Click
        Call ViewMenuSet()
        ' The previous custom cursor is disposed before it is replaced, so tempMouseIcon must
        ' already hold a cursor here.
        tempMouseIcon.Dispose()
        tempMouseIcon = IconCursor(My.Resources.Z_minus)
        EDrawObj.Cursor = tempMouseIcon
        ' Zoom out uses Zoomparam 1.5, while zoom in below uses 0.5. Both set H_flag to 9, so only
        ' Zoomparam tells the two apart.
        E_DataEdit.Zoomparam = 1.5
        EDrawObj.H_flag = 9
        Exit Sub
    End Sub
    Public Sub zoomup_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles zoomup_view_menu.Click
        Call ViewMenuSet()
        tempMouseIcon.Dispose()
        tempMouseIcon = IconCursor(My.Resources.Z_plus)
        EDrawObj.Cursor = tempMouseIcon
        E_DataEdit.Zoomparam = 0.5
        EDrawObj.H_flag = 9
        Exit Sub
    End Sub
    ''' <summary>
    ''' The edit and out menu handlers are run each time the main menu opens, so their items reflect
    ''' the current state before they are shown.
    ''' </summary>
    Private Sub MainMenu1_MenuActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenu1.MenuActivate
        If (Me.edit_menu.Enabled = True) Then
            edit_menu_Click(Me.edit_menu, New System.EventArgs())
        End If

        If (Me.out_menu.Enabled = True) Then
            out_menu_Click(Me.out_menu, New System.EventArgs())
        End If
        'カーソル描画
        If EDrawObj Is Nothing = False Then
            ' The drawing cursor is saved in tempCursor and shown as the default arrow while the
            ' menu is open; MenuDeactivate puts it back.
            tempCursor = EDrawObj.Cursor
            EDrawObj.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub
    Private Sub MainMenu1_MenuDeactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenu1.MenuDeactivate
        'カーソル復帰
        If EDrawObj Is Nothing = False Then

            EDrawObj.Cursor = tempCursor
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        ' The handler stops only when both menus are empty. If the items already sit in the
        ' context menu, edit_menu_Click still runs and the loop below moves nothing.
        If Me.edit_menu.DropDownItems.Count = 0 And Me.ContextMenuStrip1.Items.Count = 0 Then Exit Sub

        Call edit_menu_Click(Me.edit_menu, New System.EventArgs())

        Dim n As Integer
        ' n stays 0. Each item is taken out of edit_menu before it is added to the context menu
        ' (Mono's Add does not take it from its old owner), and the loop ends when edit_menu is empty.
        Do Until n >= Me.edit_menu.DropDownItems.Count
            Dim item As ToolStripItem = Me.edit_menu.DropDownItems.Item(n)
            Me.edit_menu.DropDownItems.Remove(item)
            Me.ContextMenuStrip1.Items.Add(item)
        Loop
        e.Cancel = False
        ' After opening, the cursor is the default arrow; Closed later sets it to tempMouseIcon,
        ' not to tempCursor.
        EDrawObj.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub ContextMenuStrip1_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles ContextMenuStrip1.Closed

        Dim n As Integer
        ' This is the reverse of Opening, with n again staying 0: every item goes back to
        ' edit_menu so the main menu is complete once more.
        Do Until n >= Me.ContextMenuStrip1.Items.Count
            Dim item As ToolStripItem = Me.ContextMenuStrip1.Items.Item(n)
            Me.ContextMenuStrip1.Items.Remove(item)
            Me.edit_menu.DropDownItems.Add(item)
        Loop
        EDrawObj.Cursor = tempMouseIcon
    End Sub
    'add start 20110315
    Private Sub LayerSetting_config_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerSetting_config_menu.Click
        If CheckBaseDatabaseOpen() = True Then Exit Sub 'add 2010/09/14
        Dim dialog As LayerDialog = New LayerDialog
        ' The layer dialog opens only when CheckLayerDataExists returns 0; any other value shows
        ' the str0823 message instead.
        If LayerDataEdit.CheckLayerDataExists(Eizumenid) = 0 Then
            dialog.ShowDialog()
            dialog.Dispose()
        Else
            MessageBox.Show(My.Resources.str0823, My.Resources.str0802, MessageBoxButtons.OK)
        End If
    End Sub
    Private Sub LayerMove_edit_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerMove_edit_menu.Click
        ' Upper bound 0 on both selection arrays is treated as nothing selected, which matches the
        ' ReDim SeekCatchdata(0) used to clear the selection elsewhere in this class.
        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            Exit Sub
        End If

        If LayerDataEdit.CheckLayerDataExists(Eizumenid) <> 0 Then
            MessageBox.Show(My.Resources.str0823, My.Resources.str0802, MessageBoxButtons.OK)
        Else
            Dim dialog As LayerMoveDialog = New LayerMoveDialog
            dialog.ShowDialog()
            dialog.Dispose()

        End If
    End Sub

    Private Sub LayerGroup_edit_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LayerGroup_edit_menu.Click
        Dim i As Short
        Dim num As Short

        ' The command is refused while any H_flag mode is armed.
        If EDrawObj.H_flag <> 0 Then
            MsgBox(My.Resources.str1022)
            Exit Sub
        End If

        If MsgBox(My.Resources.str1341, MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        UndoLayerFlag = False 'Add 2014/05/19
        Call UndoSet(2)

        ' EditProgramFlag stays True for the whole loop and is cleared on every exit path, each of
        ' which also calls GlobalIni. A failure on one layer leaves the earlier layers already
        ' regrouped.
        EditProgramFlag = True 'add 2012/08/03
        ' The loop covers every layer of the current drawing. A count of 0 gives 0 To -1, so no
        ' iteration runs.
        For i = 0 To CShort(layerTableData(Eizumenid).Count - 1)
            num = layerTableData(Eizumenid)(i).layerID
            selectLayerData(num, Eizumenid)
            ' For a layer whose selection holds groups, link copies are unlinked (EditCopy) and
            ' the groups dissolved (EditData) before regrouping. The layer is selected again after
            ' each of these steps.
            If SeekCountGroup Then

                E_DataEdit = New EditCopy

                'リンク図の解除中の場合 mod start 2009/11/10
                If E_DataEdit.LinkCopyUnLink = False Then
                    EditProgramFlag = False 'add 2012/08/03
                    GlobalIni()
                    Exit Sub
                End If
                selectLayerData(num, Eizumenid) 'add 2018/07/09 BD_2018_1307

                E_DataEdit = New EditData

                If E_DataEdit.Ch_GroupDel = False Then
                    EditProgramFlag = False 'add 2012/08/03
                    GlobalIni()
                    Exit Sub
                End If
                'リンク図の解除中の場合 mod end 2009/11/10


                selectLayerData(num, Eizumenid) 'add 2018/07/09 BD_2018_1307

            End If

            ' Ch_Group runs on whatever E_DataEdit currently holds. That is the EditData created
            ' above when the layer had groups; otherwise it is the object left from an earlier
            ' layer or from before the loop.
            If SeekCount Then
                'グループ化関数
                If E_DataEdit.Ch_Group = False Then
                    EditProgramFlag = False 'add 2012/08/03
                    GlobalIni()
                    Exit Sub
                End If
            End If
        Next i
        EditProgramFlag = False 'add 2012/08/03
        GlobalIni() ' add 2018/08/19 BD_2018_1730
        Exit Sub

    End Sub

    ''' <summary>
    ''' Builds the header str1325 plus a carriage return, then names each flagged type in the order
    ''' Line, Arc, Circle, Ellipse, Spline, Text. isFirst keeps the spaced separator str1326 from
    ''' appearing before the first name. For example, Line and Circle give str1325, vbCr, str1327, "
    ''' ", str1326, " ", str1329. With no flags set, only the header and the carriage return remain.
    ''' </summary>
    Private Sub makeErrMsgNGData(ByRef ErrMsg As String, ByVal NgDataUiType As TuiTypeData)  'Add 2018/02/02 BB-1621
        Dim isFirst As Boolean = True
        ErrMsg = My.Resources.str1325 & vbCr 'Add 2018/02/02 BB-1621
        If NgDataUiType.Line Then
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1327  'Add 2018/01/05 BB-1402
        End If
        If NgDataUiType.Arc Then
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1328  'Add 2018/01/05 BB-1402
        End If
        If NgDataUiType.Circle Then
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1329
        End If
        If NgDataUiType.Ellipse Then
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1330
        End If
        If NgDataUiType.Spline Then
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1331
        End If

        If NgDataUiType.Text Then 'Add 2018/07/11 BB-1621
            If isFirst = False Then
                ErrMsg = ErrMsg & " " & My.Resources.str1326 & " " 'Add 2018/06/15 BB-1621
            Else
                isFirst = False
            End If
            ErrMsg = ErrMsg & My.Resources.str1332
        End If

    End Sub
    'add end 20110315


    Public Function CheckBaseDatabaseOpen() As Boolean
        ' FindWindow is passed IntPtr.Zero as its class argument, so it matches any top-level
        ' window whose title equals str0700. A nonzero handle means that window exists.
        Dim hw_dialog As IntPtr
        Dim hw_parent As IntPtr
        hw_parent = IntPtr.Zero
        '2010/09/14 あいたままプロジェクトで落ちるため追加

        hw_dialog = FindWindow(hw_parent, My.Resources.str0700)
        If hw_dialog.Equals(IntPtr.Zero) = False Then
            MsgBox(My.Resources.str1354)
            SetFocusA(hw_dialog)
            CheckBaseDatabaseOpen = True
            Exit Function ' データベースが立ち上がっていれば終了 
        Else
            'データベースは立ちっていない
        End If
        CheckBaseDatabaseOpen = False
    End Function
    Private Sub DoubleLine_edit_menu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoubleLine_edit_menu.Click
        Dim ret As Boolean = False    ' 関数戻り値
        ' dataEdit is typed Object, so its calls are late bound under Option Strict Off and their
        ' names are resolved at run time.
        Dim dataEdit As Object = New EditData
        Dim Previous_dr As DialogResult   ' ダイアログの戻り値
        Dim flg As Boolean = False  ' 作業域に平行線があればTrue

        ' === 20080430 枠取り中はコマンド無効 ===
        If MemoryDataEdit.checkLinkCopyGroup() Then
            VB.MsgBox(My.Resources.str1285, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' There are three outcomes: flg set shows str1007; ret False shows str1419; otherwise the
        ' found lines are previewed and the user is asked. The first two outcomes reset the search
        ' state at once.
        ret = dataEdit.doubleLineSerch(flg)

        If flg Then  ' 作業域内に二重罫線が存在した場合
            VB.MsgBox(My.Resources.str1007, MsgBoxStyle.Exclamation)
            dataEdit.DoubleLineStr_Reset()
        ElseIf ret = False Then
            VB.MsgBox(My.Resources.str1419)
            dataEdit.DoubleLineStr_Reset()
            DoubleLineFlag = False
        Else
            ' The selection is emptied, and DoubleLineFlag stays True through the first redraw and
            ' the question. Either answer clears it.
            DoubleLineFlag = True
            SeekCount = 0
            ReDim SeekCatchdata(0)
            Dataread2.Mread2(Eizumenid, SsRitu)
            EDrawObj.Refresh()
            Call WorkAreaZoom()
            Previous_dr = MessageBox.Show(My.Resources.str1420, My.Resources.str1418, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            ' Each answer erases by redrawing everything with a white pen of width 4, then redraws
            ' with the drawing's fore color at width 1. A YesNo box returns only these two
            ' results.
            If Previous_dr = DialogResult.No Then
                DoubleLineFlag = False
                EDrawObj.drawPen.Color = Color.White  'Add 2017/03/31
                EDrawObj.drawPen.Width = 4            'Add 2017/03/31

                Call Dataread2.Mread2(Eizumenid, SsRitu)

                EDrawObj.drawPen.Color = UNewfig(Eizumenid).ForeColor    'Add 2017/03/31
                EDrawObj.drawPen.Width = 1                               'Add 2017/03/31

                Call Dataread2.Mread2(Eizumenid, SsRitu)
                EDrawObj.Refresh()

            ElseIf Previous_dr = DialogResult.Yes Then
                ' Deletion happens before the erase-and-redraw pass, so the final redraw shows the
                ' figure without the double lines.
                dataEdit.DoubleLineDelete()
                DoubleLineFlag = False


                EDrawObj.drawPen.Color = Color.White     'Add 2017/03/31
                EDrawObj.drawPen.Width = 4               'Add 2017/03/31

                Call Dataread2.Mread2(Eizumenid, SsRitu)

                EDrawObj.drawPen.Color = UNewfig(Eizumenid).ForeColor    'Add 2017/03/31
                EDrawObj.drawPen.Width = 1                               'Add 2017/03/31

                Call Dataread2.Mread2(Eizumenid, SsRitu)
                EDrawObj.Refresh()
            End If
            ' The search state is reset after either answer.
            dataEdit.DoubleLineStr_Reset()

        End If
    End Sub
    'BB-1659 start
    'ズーム前後で開始点が座標がずれないよう調整を追加
    Sub WorkAreaZoom()

        ' Nothing is done for drawing 0 or when the drawing has no Soc handle.
        If Eizumenid = 0 Then Exit Sub
        If Etmemory(Eizumenid).Soc = IntPtr.Zero Then Exit Sub

        Dim zoom As Single
        Dim sa As Single

        ' --- 2018/05/22
        zoom = SsRitu
        Edit_m.Zoom_E()
        ' sa is the ratio of the new scale to the old one. For example, SsRitu going from 2 to 4
        ' gives sa = 2, so a WK_HL of 100 becomes 50 below.
        sa = SsRitu / zoom

        ' *** 2016/11/09
        If jele3(0).WK_HL = 0 And jele3(0).WK_VR = 0 Then
        Else
            jele3(0).WK_HL = jele3(0).WK_HL / sa
            jele3(0).WK_VR = jele3(0).WK_VR / sa
        End If
        ' --- 2018/05/22
        If EDrawObj.ECatchHoseiX <> 0 Or EDrawObj.ECatchHoseiY <> 0 Then
            EDrawObj.ECatchHoseiX = EDrawObj.ECatchHoseiX / sa
            EDrawObj.ECatchHoseiY = EDrawObj.ECatchHoseiY / sa
        End If
    End Sub
    'BB-1659 end
End Class
