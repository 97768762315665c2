Partial Friend Class MDIForm1
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード"

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIForm1))
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.create_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.read_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.read_hpgl_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar1 = New System.Windows.Forms.ToolStripSeparator
		Me.read_mimakifile_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.readplas_mimakifile_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.overwrite_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.writenew_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.close_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar2 = New System.Windows.Forms.ToolStripSeparator
		Me.setprinter_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.print_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar3 = New System.Windows.Forms.ToolStripSeparator()
		Me.quit_file_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.undo_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.redo_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar4 = New System.Windows.Forms.ToolStripSeparator
		Me.cut_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.wincopy_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.past_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.move_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.copy_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.copyUnLink_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.rotate_move_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.mirror_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.enlarge_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.hairetu_copy_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar5 = New System.Windows.Forms.ToolStripSeparator
		Me.delete_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.selectall_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar6 = New System.Windows.Forms.ToolStripSeparator
		Me.group_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.groupDel_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.explode_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.komment_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.LayerMove_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.LayerGroup_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.DoubleLine_edit_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.grid_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar7 = New System.Windows.Forms.ToolStripSeparator
		Me.zoomup_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.zoomdown_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.all_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.allW_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.redraw_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.point_move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.left_move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.right_move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.up_move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.down_move_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.outpurotta_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.outscreen_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.outset_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.init_order_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.singleoutset_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.vectorset_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.divideline_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.start_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.bar8 = New System.Windows.Forms.ToolStripSeparator
		Me.outfile_out_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.tombo_recognition_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.wark_view_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.cutenv_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.henshin_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.env_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.fig_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.DBaccess_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.DBprint_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.DBbackUp_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.LayerSetting_config_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.toggle_setting_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.window = New System.Windows.Forms.ToolStripMenuItem
		Me.overlap_window_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.lineup_window_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.icon_window_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.help_help_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.help_menu = New System.Windows.Forms.ToolStripMenuItem
		Me.about_camlink = New System.Windows.Forms.ToolStripMenuItem
		Me.Tombo = New System.Windows.Forms.ToolStripButton
		Me.Swark = New System.Windows.Forms.ToolStripButton
		Me.Cplot = New System.Windows.Forms.ToolStripButton
		Me.Smove = New System.Windows.Forms.ToolStripButton
		Me.Szoomw = New System.Windows.Forms.ToolStripButton
		Me.Szoome = New System.Windows.Forms.ToolStripButton
		Me.Szoomm = New System.Windows.Forms.ToolStripButton
		Me.Szoomp = New System.Windows.Forms.ToolStripButton
		Me.Ckoment = New System.Windows.Forms.ToolStripButton
		Me.Cgroupdel = New System.Windows.Forms.ToolStripButton
		Me.Cgroup = New System.Windows.Forms.ToolStripButton
		Me.Chaichi = New System.Windows.Forms.ToolStripButton
		Me.Cen = New System.Windows.Forms.ToolStripButton
		Me.Cmirror = New System.Windows.Forms.ToolStripButton
		Me.Ckaiten = New System.Windows.Forms.ToolStripButton
		Me.Ccopy = New System.Windows.Forms.ToolStripButton
		Me.Cmove = New System.Windows.Forms.ToolStripButton
		Me.Past = New System.Windows.Forms.ToolStripButton
		Me.Copy = New System.Windows.Forms.ToolStripButton
		Me.Cut = New System.Windows.Forms.ToolStripButton
		Me.Redo = New System.Windows.Forms.ToolStripButton
		Me.Undo = New System.Windows.Forms.ToolStripButton
		Me.Ssave = New System.Windows.Forms.ToolStripButton
		Me.Smopen = New System.Windows.Forms.ToolStripButton
		Me.Shopen = New System.Windows.Forms.ToolStripButton
		Me.Sdopen = New System.Windows.Forms.ToolStripButton
		Me.Snew = New System.Windows.Forms.ToolStripButton
		Me.Toolbar1 = New System.Windows.Forms.ToolStrip
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
		Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
		Me.ToggleSet = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
		Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.StatusBar1 = New System.Windows.Forms.StatusStrip
		Me.toolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
		Me.toolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
		Me.toolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
		Me.ComD1Open = New System.Windows.Forms.OpenFileDialog
		Me.ComD1Save = New System.Windows.Forms.SaveFileDialog
		Me.ComD1Color = New System.Windows.Forms.ColorDialog
		Me.ComD1Print = New System.Windows.Forms.PrintDialog
		Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.MainMenu1.SuspendLayout()
		Me.Toolbar1.SuspendLayout()
		Me.StatusBar1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.file_menu, Me.edit_menu, Me.view_menu, Me.out_menu, Me.config_menu, Me.window, Me.help_help_menu})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.MdiWindowListItem = Me.window
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(756, 24)
		Me.MainMenu1.TabIndex = 2
		'
		'file_menu
		'
		Me.file_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.create_file_menu, Me.read_file_menu, Me.read_hpgl_menu, Me.bar1, Me.read_mimakifile_menu, Me.readplas_mimakifile_menu, Me.overwrite_file_menu, Me.writenew_file_menu, Me.close_file_menu, Me.bar2, Me.setprinter_file_menu, Me.print_file_menu, Me.bar3, Me.quit_file_menu})
		Me.file_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.file_menu.Name = "file_menu"
		Me.file_menu.Size = New System.Drawing.Size(67, 20)
		Me.file_menu.Text = "ファイル(&F)"
		'
		'create_file_menu
		'
		Me.create_file_menu.Name = "create_file_menu"
		Me.create_file_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
		Me.create_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.create_file_menu.Text = "新規作成(&N)"
		'
		'read_file_menu
		'
		Me.read_file_menu.Name = "read_file_menu"
		Me.read_file_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
		Me.read_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.read_file_menu.Text = "DXF読み込み(&F)"
		'
		'read_hpgl_menu
		'
		Me.read_hpgl_menu.Name = "read_hpgl_menu"
		Me.read_hpgl_menu.Size = New System.Drawing.Size(226, 22)
		Me.read_hpgl_menu.Text = "HPGL読み込み(&L)"
		Me.read_hpgl_menu.Visible = False
		'
		'bar1
		'
		Me.bar1.Name = "bar1"
		Me.bar1.Size = New System.Drawing.Size(223, 6)
		'
		'read_mimakifile_menu
		'
		Me.read_mimakifile_menu.Name = "read_mimakifile_menu"
		Me.read_mimakifile_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
		Me.read_mimakifile_menu.Size = New System.Drawing.Size(226, 22)
		Me.read_mimakifile_menu.Text = "開く(&O)"
		'
		'readplas_mimakifile_menu
		'
		Me.readplas_mimakifile_menu.Name = "readplas_mimakifile_menu"
		Me.readplas_mimakifile_menu.Size = New System.Drawing.Size(226, 22)
		Me.readplas_mimakifile_menu.Text = "追加読み込み(&R)"
		'
		'overwrite_file_menu
		'
		Me.overwrite_file_menu.Name = "overwrite_file_menu"
		Me.overwrite_file_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
		Me.overwrite_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.overwrite_file_menu.Text = "上書き保存(&S)"
		'
		'writenew_file_menu
		'
		Me.writenew_file_menu.Name = "writenew_file_menu"
		Me.writenew_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.writenew_file_menu.Text = "名前をつけて保存(&A)"
		'
		'close_file_menu
		'
		Me.close_file_menu.Name = "close_file_menu"
		Me.close_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.close_file_menu.Text = "閉じる(&C)"
		'
		'bar2
		'
		Me.bar2.Name = "bar2"
		Me.bar2.Size = New System.Drawing.Size(223, 6)
		'
		'setprinter_file_menu
		'
		Me.setprinter_file_menu.Name = "setprinter_file_menu"
		Me.setprinter_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.setprinter_file_menu.Text = "プリンタの設定(&U)"
		'
		'print_file_menu
		'
		Me.print_file_menu.Name = "print_file_menu"
		Me.print_file_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
		Me.print_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.print_file_menu.Text = "印刷(&P)"
		'
		'bar3
		'
		Me.bar3.Name = "bar3"
		Me.bar3.Size = New System.Drawing.Size(223, 6)
		'
		'quit_file_menu
		'
		Me.quit_file_menu.Name = "quit_file_menu"
		Me.quit_file_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
		Me.quit_file_menu.Size = New System.Drawing.Size(226, 22)
		Me.quit_file_menu.Text = "ＣＡＭLINKの終了(&X)"
		'
		'edit_menu
		'
		Me.edit_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.undo_edit_menu, Me.redo_edit_menu, Me.bar4, Me.cut_edit_menu, Me.wincopy_edit_menu, Me.past_edit_menu, Me.move_edit_menu, Me.copy_edit_menu, Me.copyUnLink_edit_menu, Me.rotate_move_edit_menu, Me.mirror_edit_menu, Me.enlarge_edit_menu, Me.hairetu_copy_edit_menu, Me.bar5, Me.delete_edit_menu, Me.selectall_edit_menu, Me.bar6, Me.group_edit_menu, Me.groupDel_edit_menu, Me.explode_out_menu, Me.komment_edit_menu, Me.LayerMove_edit_menu, Me.LayerGroup_edit_menu, Me.DoubleLine_edit_menu})
		Me.edit_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.edit_menu.Name = "edit_menu"
		Me.edit_menu.Size = New System.Drawing.Size(57, 20)
		Me.edit_menu.Text = "編集(&E)"
		'
		'undo_edit_menu
		'
		Me.undo_edit_menu.Name = "undo_edit_menu"
		Me.undo_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
		Me.undo_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.undo_edit_menu.Text = "元に戻す(&U)"
		'
		'redo_edit_menu
		'
		Me.redo_edit_menu.Enabled = False
		Me.redo_edit_menu.Name = "redo_edit_menu"
		Me.redo_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
		Me.redo_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.redo_edit_menu.Text = "やり直し(&R)"
		'
		'bar4
		'
		Me.bar4.Name = "bar4"
		Me.bar4.Size = New System.Drawing.Size(182, 6)
		'
		'cut_edit_menu
		'
		Me.cut_edit_menu.Name = "cut_edit_menu"
		Me.cut_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
		Me.cut_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.cut_edit_menu.Text = "切り取り(&T)"
		'
		'wincopy_edit_menu
		'
		Me.wincopy_edit_menu.Name = "wincopy_edit_menu"
		Me.wincopy_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
		Me.wincopy_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.wincopy_edit_menu.Text = "ｺﾋﾟｰ(&C)"
		'
		'past_edit_menu
		'
		Me.past_edit_menu.Name = "past_edit_menu"
		Me.past_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
		Me.past_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.past_edit_menu.Text = "貼り付け(&P)"
		'
		'move_edit_menu
		'
		Me.move_edit_menu.Name = "move_edit_menu"
		Me.move_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.move_edit_menu.Text = "移動(&M)"
		'
		'copy_edit_menu
		'
		Me.copy_edit_menu.Name = "copy_edit_menu"
		Me.copy_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.copy_edit_menu.Text = "リンクコピー(&Y)"
		'
		'copyUnLink_edit_menu
		'
		Me.copyUnLink_edit_menu.Name = "copyUnLink_edit_menu"
		Me.copyUnLink_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.copyUnLink_edit_menu.Text = "リンクコピー解除"
		'
		'rotate_move_edit_menu
		'
		Me.rotate_move_edit_menu.Name = "rotate_move_edit_menu"
		Me.rotate_move_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
		Me.rotate_move_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.rotate_move_edit_menu.Text = "回転(&O)"
		'
		'mirror_edit_menu
		'
		Me.mirror_edit_menu.Name = "mirror_edit_menu"
		Me.mirror_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.mirror_edit_menu.Text = "ミラー"
		'
		'enlarge_edit_menu
		'
		Me.enlarge_edit_menu.Name = "enlarge_edit_menu"
		Me.enlarge_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.enlarge_edit_menu.Text = "拡大．縮小(&E)"
		'
		'hairetu_copy_edit_menu
		'
		Me.hairetu_copy_edit_menu.Name = "hairetu_copy_edit_menu"
		Me.hairetu_copy_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.hairetu_copy_edit_menu.Text = "配列ｺﾋﾟｰ(&I)"
		'
		'bar5
		'
		Me.bar5.Name = "bar5"
		Me.bar5.Size = New System.Drawing.Size(182, 6)
		'
		'delete_edit_menu
		'
		Me.delete_edit_menu.Name = "delete_edit_menu"
		Me.delete_edit_menu.ShortcutKeys = System.Windows.Forms.Keys.Delete
		Me.delete_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.delete_edit_menu.Text = "削除(&D)"
		'
		'selectall_edit_menu
		'
		Me.selectall_edit_menu.Name = "selectall_edit_menu"
		Me.selectall_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
		Me.selectall_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.selectall_edit_menu.Text = "全て選択(&A)"
		'
		'bar6
		'
		Me.bar6.Name = "bar6"
		Me.bar6.Size = New System.Drawing.Size(182, 6)
		'
		'group_edit_menu
		'
		Me.group_edit_menu.Name = "group_edit_menu"
		Me.group_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
		Me.group_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.group_edit_menu.Text = "グループ化(&G)"
		'
		'groupDel_edit_menu
		'
		Me.groupDel_edit_menu.Name = "groupDel_edit_menu"
		Me.groupDel_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.groupDel_edit_menu.Text = "グループ解除(&N)"
		'
		'explode_out_menu
		'
		Me.explode_out_menu.Name = "explode_out_menu"
		Me.explode_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.explode_out_menu.Text = "閉図形分解(&V)"
		'
		'komment_edit_menu
		'
		Me.komment_edit_menu.Name = "komment_edit_menu"
		Me.komment_edit_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
		Me.komment_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.komment_edit_menu.Text = "コメント入力(&K)"
		'
		'LayerMove_edit_menu
		'
		Me.LayerMove_edit_menu.Name = "LayerMove_edit_menu"
		Me.LayerMove_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.LayerMove_edit_menu.Text = "レイヤー移動"
		'
		'LayerGroup_edit_menu
		'
		Me.LayerGroup_edit_menu.Name = "LayerGroup_edit_menu"
		Me.LayerGroup_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.LayerGroup_edit_menu.Text = "レイヤー毎にグループ化"
		'
		'DoubleLine_edit_menu
		'
		Me.DoubleLine_edit_menu.Name = "DoubleLine_edit_menu"
		Me.DoubleLine_edit_menu.Size = New System.Drawing.Size(185, 22)
		Me.DoubleLine_edit_menu.Text = "ダブルラインチェック"
		'
		'view_menu
		'
		Me.view_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.grid_view_menu, Me.bar7, Me.zoomup_view_menu, Me.zoomdown_view_menu, Me.all_view_menu, Me.allW_view_menu, Me.redraw_view_menu, Me.move_view_menu})
		Me.view_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.view_menu.Name = "view_menu"
		Me.view_menu.Size = New System.Drawing.Size(58, 20)
		Me.view_menu.Text = "表示(&V)"
		'
		'grid_view_menu
		'
		Me.grid_view_menu.Name = "grid_view_menu"
		Me.grid_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.grid_view_menu.Text = "グリッド表示(&G)"
		'
		'bar7
		'
		Me.bar7.Name = "bar7"
		Me.bar7.Size = New System.Drawing.Size(208, 6)
		'
		'zoomup_view_menu
		'
		Me.zoomup_view_menu.Name = "zoomup_view_menu"
		Me.zoomup_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.zoomup_view_menu.Text = "ズームイン(&I)"
		'
		'zoomdown_view_menu
		'
		Me.zoomdown_view_menu.Name = "zoomdown_view_menu"
		Me.zoomdown_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.zoomdown_view_menu.Text = "ズームアウト(&O)"
		'
		'all_view_menu
		'
		Me.all_view_menu.Name = "all_view_menu"
		Me.all_view_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
		Me.all_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.all_view_menu.Text = "図形全体表示(&S)"
		'
		'allW_view_menu
		'
		Me.allW_view_menu.Name = "allW_view_menu"
		Me.allW_view_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
		Me.allW_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.allW_view_menu.Text = "ワーク全体表示(&W)"
		'
		'redraw_view_menu
		'
		Me.redraw_view_menu.Name = "redraw_view_menu"
		Me.redraw_view_menu.ShortcutKeys = System.Windows.Forms.Keys.F5
		Me.redraw_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.redraw_view_menu.Text = "再描画"
		'
		'move_view_menu
		'
		Me.move_view_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.point_move_view_menu, Me.left_move_view_menu, Me.right_move_view_menu, Me.up_move_view_menu, Me.down_move_view_menu})
		Me.move_view_menu.Name = "move_view_menu"
		Me.move_view_menu.Size = New System.Drawing.Size(211, 22)
		Me.move_view_menu.Text = "画面移動(&M)"
		'
		'point_move_view_menu
		'
		Me.point_move_view_menu.Name = "point_move_view_menu"
		Me.point_move_view_menu.Size = New System.Drawing.Size(125, 22)
		Me.point_move_view_menu.Text = "点指定(&P)"
		'
		'left_move_view_menu
		'
		Me.left_move_view_menu.Name = "left_move_view_menu"
		Me.left_move_view_menu.Size = New System.Drawing.Size(125, 22)
		Me.left_move_view_menu.Text = "左(&L)"
		'
		'right_move_view_menu
		'
		Me.right_move_view_menu.Name = "right_move_view_menu"
		Me.right_move_view_menu.Size = New System.Drawing.Size(125, 22)
		Me.right_move_view_menu.Text = "右(&R)"
		'
		'up_move_view_menu
		'
		Me.up_move_view_menu.Name = "up_move_view_menu"
		Me.up_move_view_menu.Size = New System.Drawing.Size(125, 22)
		Me.up_move_view_menu.Text = "上(&U)"
		'
		'down_move_view_menu
		'
		Me.down_move_view_menu.Name = "down_move_view_menu"
		Me.down_move_view_menu.Size = New System.Drawing.Size(125, 22)
		Me.down_move_view_menu.Text = "下(&D)"
		'
		'out_menu
		'
		Me.out_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.outpurotta_out_menu, Me.outscreen_out_menu, Me.outset_out_menu, Me.init_order_menu, Me.singleoutset_out_menu, Me.vectorset_out_menu, Me.divideline_out_menu, Me.start_out_menu, Me.bar8, Me.outfile_out_menu})
		Me.out_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.out_menu.Name = "out_menu"
		Me.out_menu.Size = New System.Drawing.Size(60, 20)
		Me.out_menu.Text = "出力(&O)"
		'
		'outpurotta_out_menu
		'
		Me.outpurotta_out_menu.Enabled = False
		Me.outpurotta_out_menu.Name = "outpurotta_out_menu"
		Me.outpurotta_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.outpurotta_out_menu.Text = "プロッタ出力(&P)"
		'
		'outscreen_out_menu
		'
		Me.outscreen_out_menu.Name = "outscreen_out_menu"
		Me.outscreen_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.outscreen_out_menu.Text = "画面出力(&S)"
		'
		'outset_out_menu
		'
		Me.outset_out_menu.Name = "outset_out_menu"
		Me.outset_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.outset_out_menu.Text = "出力順指定(&O)"
		'
		'init_order_menu
		'
		Me.init_order_menu.Enabled = False
		Me.init_order_menu.Name = "init_order_menu"
		Me.init_order_menu.Size = New System.Drawing.Size(185, 22)
		Me.init_order_menu.Text = "出力順の初期化(&I)"
		'
		'singleoutset_out_menu
		'
		Me.singleoutset_out_menu.Name = "singleoutset_out_menu"
		Me.singleoutset_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.singleoutset_out_menu.Text = "単線出力順指定(&L)"
		'
		'vectorset_out_menu
		'
		Me.vectorset_out_menu.Name = "vectorset_out_menu"
		Me.vectorset_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.vectorset_out_menu.Text = "単線方向指定(&V)"
		'
		'divideline_out_menu
		'
		Me.divideline_out_menu.Name = "divideline_out_menu"
		Me.divideline_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.divideline_out_menu.Text = "線分の分割(&D)"
		'
		'start_out_menu
		'
		Me.start_out_menu.Name = "start_out_menu"
		Me.start_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.start_out_menu.Text = "カット開始位置指定(&T)"
		'
		'bar8
		'
		Me.bar8.Name = "bar8"
		Me.bar8.Size = New System.Drawing.Size(182, 6)
		'
		'outfile_out_menu
		'
		Me.outfile_out_menu.Name = "outfile_out_menu"
		Me.outfile_out_menu.Size = New System.Drawing.Size(185, 22)
		Me.outfile_out_menu.Text = "ファイルの送信(&F)"
		'
		'config_menu
		'
		Me.config_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tombo_recognition_menu, Me.wark_view_menu, Me.cutenv_config_menu, Me.henshin_config_menu, Me.env_config_menu, Me.fig_config_menu, Me.DBaccess_config_menu, Me.DBprint_config_menu, Me.DBbackUp_config_menu, Me.LayerSetting_config_menu, Me.toggle_setting_menu})
		Me.config_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.config_menu.Name = "config_menu"
		Me.config_menu.Size = New System.Drawing.Size(57, 20)
		Me.config_menu.Text = "設定(&S)"
		'
		'tombo_recognition_menu
		'
		Me.tombo_recognition_menu.Name = "tombo_recognition_menu"
		Me.tombo_recognition_menu.Size = New System.Drawing.Size(195, 22)
		Me.tombo_recognition_menu.Text = "トンボ認識"
		'
		'wark_view_menu
		'
		Me.wark_view_menu.Name = "wark_view_menu"
		Me.wark_view_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
		Me.wark_view_menu.Size = New System.Drawing.Size(195, 22)
		Me.wark_view_menu.Text = "ワーク設定(&W)"
		'
		'cutenv_config_menu
		'
		Me.cutenv_config_menu.Name = "cutenv_config_menu"
		Me.cutenv_config_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
		Me.cutenv_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.cutenv_config_menu.Text = "カット条件(&D)"
		'
		'henshin_config_menu
		'
		Me.henshin_config_menu.Name = "henshin_config_menu"
		Me.henshin_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.henshin_config_menu.Text = "偏芯補正(&E)"
		'
		'env_config_menu
		'
		Me.env_config_menu.Name = "env_config_menu"
		Me.env_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.env_config_menu.Text = "環境(&V)"
		'
		'fig_config_menu
		'
		Me.fig_config_menu.Name = "fig_config_menu"
		Me.fig_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.fig_config_menu.Text = "図面情報(&I)"
		'
		'DBaccess_config_menu
		'
		Me.DBaccess_config_menu.Name = "DBaccess_config_menu"
		Me.DBaccess_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.DBaccess_config_menu.Text = "基本ＤＢへのアクセス(&A)"
		'
		'DBprint_config_menu
		'
		Me.DBprint_config_menu.Name = "DBprint_config_menu"
		Me.DBprint_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.DBprint_config_menu.Text = "ﾃﾞｰﾀﾍﾞｰｽ一覧表示(&V)"
		'
		'DBbackUp_config_menu
		'
		Me.DBbackUp_config_menu.Name = "DBbackUp_config_menu"
		Me.DBbackUp_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.DBbackUp_config_menu.Text = "ﾃﾞｰﾀﾍﾞｰｽのﾊﾞｯｸｱｯﾌﾟ(&B)"
		'
		'LayerSetting_config_menu
		'
		Me.LayerSetting_config_menu.Name = "LayerSetting_config_menu"
		Me.LayerSetting_config_menu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
		Me.LayerSetting_config_menu.Size = New System.Drawing.Size(195, 22)
		Me.LayerSetting_config_menu.Text = "レイヤー設定"
		'
		'toggle_setting_menu
		'
		Me.toggle_setting_menu.Name = "toggle_setting_menu"
		Me.toggle_setting_menu.Size = New System.Drawing.Size(195, 22)
		Me.toggle_setting_menu.Text = My.Resources.Resources.str0714
		'
		'window
		'
		Me.window.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.overlap_window_menu, Me.lineup_window_menu, Me.icon_window_menu})
		Me.window.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.window.Name = "window"
		Me.window.Size = New System.Drawing.Size(80, 20)
		Me.window.Text = "ウィンドウ(&W)"
		'
		'overlap_window_menu
		'
		Me.overlap_window_menu.Name = "overlap_window_menu"
		Me.overlap_window_menu.Size = New System.Drawing.Size(149, 22)
		Me.overlap_window_menu.Text = "重ねて表示(&C)"
		'
		'lineup_window_menu
		'
		Me.lineup_window_menu.Name = "lineup_window_menu"
		Me.lineup_window_menu.Size = New System.Drawing.Size(149, 22)
		Me.lineup_window_menu.Text = "並べて表示(&H)"
		'
		'icon_window_menu
		'
		Me.icon_window_menu.Name = "icon_window_menu"
		Me.icon_window_menu.Size = New System.Drawing.Size(149, 22)
		Me.icon_window_menu.Text = "アイコン整列(&A)"
		'
		'help_help_menu
		'
		Me.help_help_menu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.help_menu, Me.about_camlink})
		Me.help_help_menu.MergeAction = System.Windows.Forms.MergeAction.Remove
		Me.help_help_menu.Name = "help_help_menu"
		Me.help_help_menu.Size = New System.Drawing.Size(65, 20)
		Me.help_help_menu.Text = "ヘルプ(&H)"
		'
		'help_menu
		'
		Me.help_menu.Name = "help_menu"
		Me.help_menu.Size = New System.Drawing.Size(165, 22)
		Me.help_menu.Text = "トピックの検索(&S)"
		'
		'about_camlink
		'
		Me.about_camlink.Name = "about_camlink"
		Me.about_camlink.Size = New System.Drawing.Size(165, 22)
		Me.about_camlink.Text = "CAMLINK情報(&A)"
		'
		'Tombo
		'
		Me.Tombo.Image = My.Resources.Resources._27_DetectMark
		Me.Tombo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Tombo.Name = "Tombo"
		Me.Tombo.Size = New System.Drawing.Size(23, 22)
		'
		'Swark
		'
		Me.Swark.Image = My.Resources.Resources._26_WorkSettings
		Me.Swark.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Swark.Name = "Swark"
		Me.Swark.Size = New System.Drawing.Size(23, 22)
		'
		'Cplot
		'
		Me.Cplot.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.Cplot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.Cplot.Image = My.Resources.Resources._29_Output_ver2
		Me.Cplot.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cplot.Name = "Cplot"
		Me.Cplot.Size = New System.Drawing.Size(70, 22)
		'
		'Smove
		'
		Me.Smove.Image = My.Resources.Resources._24_ScreenMove
		Me.Smove.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Smove.Name = "Smove"
		Me.Smove.Size = New System.Drawing.Size(23, 22)
		'
		'Szoomw
		'
		Me.Szoomw.Image = My.Resources.Resources._23_ZoomWork
		Me.Szoomw.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Szoomw.Name = "Szoomw"
		Me.Szoomw.Size = New System.Drawing.Size(23, 22)
		'
		'Szoome
		'
		Me.Szoome.Image = My.Resources.Resources._22_ZoomShape
		Me.Szoome.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Szoome.Name = "Szoome"
		Me.Szoome.Size = New System.Drawing.Size(23, 22)
		'
		'Szoomm
		'
		Me.Szoomm.Image = My.Resources.Resources._21_ZoomOut
		Me.Szoomm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Szoomm.Name = "Szoomm"
		Me.Szoomm.Size = New System.Drawing.Size(23, 22)
		'
		'Szoomp
		'
		Me.Szoomp.Image = My.Resources.Resources._20_ZoomIn
		Me.Szoomp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Szoomp.Name = "Szoomp"
		Me.Szoomp.Size = New System.Drawing.Size(23, 22)
		'
		'Ckoment
		'
		Me.Ckoment.Image = My.Resources.Resources._19_Comment
		Me.Ckoment.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Ckoment.Name = "Ckoment"
		Me.Ckoment.Size = New System.Drawing.Size(23, 22)
		'
		'Cgroupdel
		'
		Me.Cgroupdel.Image = My.Resources.Resources._18_UnGroup
		Me.Cgroupdel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cgroupdel.Name = "Cgroupdel"
		Me.Cgroupdel.Size = New System.Drawing.Size(23, 22)
		'
		'Cgroup
		'
		Me.Cgroup.Image = My.Resources.Resources._17_Group
		Me.Cgroup.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cgroup.Name = "Cgroup"
		Me.Cgroup.Size = New System.Drawing.Size(23, 22)
		'
		'Chaichi
		'
		Me.Chaichi.Image = My.Resources.Resources._16_ArrayLinkCopy
		Me.Chaichi.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Chaichi.Name = "Chaichi"
		Me.Chaichi.Size = New System.Drawing.Size(23, 22)
		'
		'Cen
		'
		Me.Cen.Image = My.Resources.Resources._15_Scale
		Me.Cen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cen.Name = "Cen"
		Me.Cen.Size = New System.Drawing.Size(23, 22)
		'
		'Cmirror
		'
		Me.Cmirror.Image = My.Resources.Resources._14_Mirror
		Me.Cmirror.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cmirror.Name = "Cmirror"
		Me.Cmirror.Size = New System.Drawing.Size(23, 22)
		'
		'Ckaiten
		'
		Me.Ckaiten.Image = My.Resources.Resources._13_Rotate
		Me.Ckaiten.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Ckaiten.Name = "Ckaiten"
		Me.Ckaiten.Size = New System.Drawing.Size(23, 22)
		'
		'Ccopy
		'
		Me.Ccopy.Image = My.Resources.Resources._12_LinkCopy
		Me.Ccopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Ccopy.Name = "Ccopy"
		Me.Ccopy.Size = New System.Drawing.Size(23, 22)
		'
		'Cmove
		'
		Me.Cmove.Image = My.Resources.Resources._11_Move
		Me.Cmove.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cmove.Name = "Cmove"
		Me.Cmove.Size = New System.Drawing.Size(23, 22)
		'
		'Past
		'
		Me.Past.Image = My.Resources.Resources._10_Past
		Me.Past.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Past.Name = "Past"
		Me.Past.Size = New System.Drawing.Size(23, 22)
		'
		'Copy
		'
		Me.Copy.Image = My.Resources.Resources._9_Copy
		Me.Copy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Copy.Name = "Copy"
		Me.Copy.Size = New System.Drawing.Size(23, 22)
		'
		'Cut
		'
		Me.Cut.Image = My.Resources.Resources._8_Cut
		Me.Cut.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Cut.Name = "Cut"
		Me.Cut.Size = New System.Drawing.Size(23, 22)
		'
		'Redo
		'
		Me.Redo.Enabled = False
		Me.Redo.Image = My.Resources.Resources._7_Redo
		Me.Redo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Redo.Name = "Redo"
		Me.Redo.Size = New System.Drawing.Size(23, 22)
		'
		'Undo
		'
		Me.Undo.Enabled = False
		Me.Undo.Image = My.Resources.Resources._6_Undo
		Me.Undo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Undo.Name = "Undo"
		Me.Undo.Size = New System.Drawing.Size(23, 22)
		'
		'Ssave
		'
		Me.Ssave.Image = My.Resources.Resources._5_Save
		Me.Ssave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Ssave.Name = "Ssave"
		Me.Ssave.Size = New System.Drawing.Size(23, 22)
		'
		'Smopen
		'
		Me.Smopen.Image = My.Resources.Resources._4_MDT_FileOpen
		Me.Smopen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Smopen.Name = "Smopen"
		Me.Smopen.Size = New System.Drawing.Size(23, 22)
		'
		'Shopen
		'
		Me.Shopen.Image = CType(resources.GetObject("Shopen.Image"), System.Drawing.Image)
		Me.Shopen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Shopen.Name = "Shopen"
		Me.Shopen.Size = New System.Drawing.Size(23, 22)
		Me.Shopen.Visible = False
		'
		'Sdopen
		'
		Me.Sdopen.Image = My.Resources.Resources._3_DXF_FileOpen
		Me.Sdopen.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Sdopen.Name = "Sdopen"
		Me.Sdopen.Size = New System.Drawing.Size(23, 22)
		'
		'Snew
		'
		Me.Snew.Image = My.Resources.Resources._2_New
		Me.Snew.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.Snew.Name = "Snew"
		Me.Snew.Size = New System.Drawing.Size(23, 22)
		'
		'Toolbar1
		'
		Me.Toolbar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Snew, Me.Sdopen, Me.Shopen, Me.Smopen, Me.Ssave, Me.ToolStripSeparator1, Me.Undo, Me.Redo, Me.Cut, Me.Copy, Me.Past, Me.Cmove, Me.Ccopy, Me.Ckaiten, Me.Cmirror, Me.Cen, Me.Chaichi, Me.Cgroup, Me.Cgroupdel, Me.Ckoment, Me.ToolStripSeparator2, Me.Szoomp, Me.Szoomm, Me.Szoome, Me.Szoomw, Me.Smove, Me.ToolStripSeparator4, Me.Swark, Me.ToolStripSeparator5, Me.Tombo, Me.ToolStripSeparator6, Me.ToggleSet, Me.ToolStripSeparator3, Me.Cplot})
		Me.Toolbar1.Location = New System.Drawing.Point(0, 24)
		Me.Toolbar1.Name = "Toolbar1"
		Me.Toolbar1.Size = New System.Drawing.Size(756, 25)
		Me.Toolbar1.TabIndex = 0
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
		'
		'ToolStripSeparator4
		'
		Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
		Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
		'
		'ToolStripSeparator5
		'
		Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
		Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
		'
		'ToolStripSeparator6
		'
		Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
		Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
		'
		'ToggleSet
		'
		Me.ToggleSet.Image = My.Resources.Resources._28_ToggleSettings
		Me.ToggleSet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
		Me.ToggleSet.Name = "ToggleSet"
		Me.ToggleSet.Size = New System.Drawing.Size(23, 22)
		'
		'ToolStripSeparator3
		'
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
		'
		'Timer2
		'
		Me.Timer2.Interval = 1
		'
		'Timer1
		'
		Me.Timer1.Interval = 200
		'
		'StatusBar1
		'
		Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripStatusLabel1, Me.toolStripStatusLabel2, Me.toolStripStatusLabel3})
		Me.StatusBar1.Location = New System.Drawing.Point(0, 484)
		Me.StatusBar1.Name = "StatusBar1"
		Me.StatusBar1.Size = New System.Drawing.Size(756, 22)
		Me.StatusBar1.TabIndex = 1
		'
		'toolStripStatusLabel1
		'
		Me.toolStripStatusLabel1.AutoSize = False
		Me.toolStripStatusLabel1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.toolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.toolStripStatusLabel1.Name = "toolStripStatusLabel1"
		Me.toolStripStatusLabel1.Size = New System.Drawing.Size(103, 17)
		Me.toolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'toolStripStatusLabel2
		'
		Me.toolStripStatusLabel2.AutoSize = False
		Me.toolStripStatusLabel2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.toolStripStatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
		Me.toolStripStatusLabel2.Name = "toolStripStatusLabel2"
		Me.toolStripStatusLabel2.Size = New System.Drawing.Size(319, 17)
		Me.toolStripStatusLabel2.Spring = True
		Me.toolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'toolStripStatusLabel3
		'
		Me.toolStripStatusLabel3.AutoSize = False
		Me.toolStripStatusLabel3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
						Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
		Me.toolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.toolStripStatusLabel3.Name = "toolStripStatusLabel3"
		Me.toolStripStatusLabel3.Size = New System.Drawing.Size(319, 17)
		Me.toolStripStatusLabel3.Spring = True
		Me.toolStripStatusLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ImageList2
		'
		Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
		'
		'MDIForm1
		'
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(756, 506)
		Me.Controls.Add(Me.Toolbar1)
		Me.Controls.Add(Me.StatusBar1)
		Me.Controls.Add(Me.MainMenu1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.IsMdiContainer = True
		Me.Location = New System.Drawing.Point(28, 156)
		Me.MainMenuStrip = Me.MainMenu1
		Me.Name = "MDIForm1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Cut Choice"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.Toolbar1.ResumeLayout(False)
		Me.Toolbar1.PerformLayout()
		Me.StatusBar1.ResumeLayout(False)
		Me.StatusBar1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region
End Class
