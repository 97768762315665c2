' Menu, toolbar and timer handlers for the MDI drawing form. Most editing handlers check the
' shared selection arrays (SeekCatchdata, SeekCatchGroup), release the shared edit object with
' ReleaseEditData, assign E_DataEdit a new object of the operation's class and store a mode number
' in H_flag on EDrawObj or UNewfig(Eizumenid). The toolbar handler routes button names to the
' matching menu handlers, so both paths run the same checks. Failed checks usually end with
' GlobalIni. The HPGL reader resets through Shokika1 and ZumenLoadEditOn both when nothing is read
' and when an error occurs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class MDIForm1
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Loads an HPGL file into the current drawing. Any run-time error jumps to hndError, where the
	''' view is reset, editing is turned back on and the error is shown.
	''' </summary>
	Sub read_hpgl_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles read_hpgl_menu.Click
		
		On Error GoTo hndError
		
		NewEdit
		
		' The flag is set before the modal dialog fhview opens. The form is disposed afterwards
		' because closing a form shown with ShowDialog does not dispose it.
		HPGLJIKKOU = True
		fhview.ShowDialog
		fhview.Dispose()
		
		ZumenLoadEdit
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		
		' shape_adrs is taken from the current drawing before EleShokika runs.
		shape_adrs = Etmemory(Eizumenid).Noa
		Call EleShokika
		' A read count of zero means the dialog produced nothing. The cursor, state and editing
		' are restored, and the scale and ruler steps below are skipped.
		If iReadcount = 0 Then
			Me.Cursor = System.Windows.Forms.Cursors.Default
			Shokika1()
			Call ZumenLoadEditOn
			Exit Sub
		End If
		' The previous edit object is released before the plain EditData replaces it, and H_flag 1
		' marks the drawing as holding freshly read data.
		Call ReleaseEditData()
		E_DataEdit = New EditData
		EDrawObj.H_flag = 1
		' The read data gets its layer (DXFreadL from hpglread) in the drawing's layer table, as a DXF read does.
		Call ReadLayerDataSet()
		' The scale is computed only when Sog is IntPtr.Zero, the grid is off and SsRitu is still
		' 1. RituSettei runs between WK_Box(True) and WK_Box(False), and its result is stored in
		' both ritu and NowRitu.
		If Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) Then
			If Not jele3(Eizumenid).Grid_ONOFF Then
				If SsRitu = 1 Then
					Call WK_Box(True)
					SsRitu = RituSettei(yokohaba, tatehaba)
					Call WK_Box(False)
					jele3(Eizumenid).ritu = SsRitu
					jele3(Eizumenid).NowRitu = SsRitu
				End If
			End If
		End If
		' For any scale other than 1, the value is re-read from NowRitu, so the drawing's stored
		' scale wins over what the global held before.
		If SsRitu <> 1 Then
			SsRitu = jele3(Eizumenid).NowRitu
		End If
		' The selection tolerance grows with the scale. For example, SsRitu = 3 gives SelectGosa =
		' 6.
		SelectGosa = 2 * SsRitu
		Call RulerDraw1()
		CatchHosei
		Me.Cursor = System.Windows.Forms.Cursors.Default
		' Only a successful load returns the current drive and directory to the application's
		' folder. The error path leaves them as they are.
		ChDrive(My.Application.Info.DirectoryPath)
		ChDir(My.Application.Info.DirectoryPath)
		Exit Sub
		
' No view setup is done on error. The state is reset as in the empty-read case, after the message.
hndError:
		Me.Cursor = System.Windows.Forms.Cursors.Default
		MsgBox(Err.Description, MsgBoxStyle.Exclamation)
		Shokika1()
		Call ZumenLoadEditOn
	End Sub
	
	''' <summary>
	''' The handler stops if CheckBaseDatabaseOpen is True or the MDT2 load fails. Otherwise it sets
	''' both read flags and reuses the create-file handler to build the drawing.
	''' </summary>
	Sub read_mimakifile_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles read_mimakifile_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		
		If MDT2LoadMain(Ccommand) = False Then Exit Sub
		
		ReadFlag = True
		MdtreadMode = True
		
		create_file_menu_Click(create_file_menu, New System.EventArgs())
		
	End Sub
	
	''' <summary>
	''' This runs the same MDT2 load as the handler above but does not create a file. It clears
	''' MdtreadMode and leaves EDrawObj in mode 2 with a cross cursor, waiting for input on the
	''' drawing.
	''' </summary>
	Sub readplas_mimakifile_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles readplas_mimakifile_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		
		If MDT2LoadMain(Ccommand) = False Then Exit Sub
		
		NewEdit()
		Call ReleaseEditData()
		E_DataEdit = New EditData
		
		EDrawObj.Cursor = System.Windows.Forms.Cursors.Cross
		EDrawObj.H_flag = 2
		toolStripStatusLabel2.Text = My.Resources.Resources.str1019
		
		MdtreadMode = False
		
	End Sub
	
	Sub redo_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles redo_edit_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		If edit_menu.Enabled = False Then Exit Sub
		
		' edit_menu_Click runs first so that the redo item's Enabled state is refreshed before it
		' is tested on the next line.
		edit_menu_Click(edit_menu, New System.EventArgs())
		
		If redo_edit_menu.Enabled = False Then Exit Sub
		
		If EDrawObj.H_flag = 0 Then
			' Redo is applied only when no edit mode is active (H_flag 0).
			M_main.Redo(Redoflag)
		End If
		
	End Sub
	
	Sub redraw_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles redraw_view_menu.Click
		
		' The current drawing is redrawn at the current scale. The grid is drawn afterwards so it
		' is not lost under the redrawn data.
		Dataread2.Mread2(Eizumenid, SsRitu)
		If jele3(Eizumenid).Grid_ONOFF Then
			Grid_Load()
		End If
	End Sub
	
	Sub right_move_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles right_move_view_menu.Click
		' Nothing happens when no drawing is open (Eizumenid 0). Moving right passes -1 to
		' Move_RL.
		If Eizumenid = 0 Then Exit Sub
		Move_RL(-1)
	End Sub
	
	Sub rotate_move_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rotate_move_edit_menu.Click
		Dim strModemsg_ As String = ""
		
		If MemoryDataEdit.checkLinkCopyGroup Then
			MsgBox(My.Resources.Resources.str1285, MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		' strModemsg_ stays empty for any EditMode other than "" or "K".
		If EditMode = "" Then
			strModemsg_ = My.Resources.Resources.str1020
		ElseIf EditMode = "K" Then 
			strModemsg_ = My.Resources.Resources.str1021
		End If
		If Edit_Set(strModemsg_) = False Then Exit Sub
		
		' Mode 5 is stored on UNewfig(Eizumenid) rather than on EDrawObj, after Edit_Set has
		' accepted the selection.
		UNewfig(Eizumenid).H_flag = 5
		Call ReleaseEditData()
		E_DataEdit = New EditKaiten
		
		
	End Sub
	
	Sub mirror_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mirror_edit_menu.Click
		Dim i_ As Short
		
		If MemoryDataEdit.checkLinkCopyGroup Then
			MsgBox(My.Resources.Resources.str1285, MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		
		' Each selected item is checked from index 1 up. Any item of type 7 stops the mirror
		' before a dialog opens.
		For i_ = 1 To UBound(SeekCatchdata) Step 1
			If MemoryDataEdit.checkUiTypeInMimData(7, SeekCatchdata(i_)) Then
				MsgBox(My.Resources.Resources.str1336)
				Exit Sub
			End If
		Next 
		' Groups are checked up to SeekCountGroup, not to the array bound.
		For i_ = 1 To SeekCountGroup Step 1
			If MemoryDataEdit.checkUiTypeInGroupData(7, SeekCatchGroup(i_)) Then
				MsgBox(My.Resources.Resources.str1336)
				Exit Sub
			End If
		Next 
		ReleaseEditData()
		E_DataEdit = New EditMirror
		MirrorSetDlg.ShowDialog()
		MirrorSetDlg.Dispose()
		' When CanselFlag is True after the dialog, the mirror is skipped and the flag is cleared
		' for the next dialog.
		If CanselFlag = True Then
			CanselFlag = False
		Else
			DirectCast(E_DataEdit, EditMirror).Edit_Exe()
		End If
		' The mirror completes within this click. The edit object goes back to a plain EditData
		' whether it ran or not.
		ReleaseEditData()
		E_DataEdit = New EditData
		ShokikaFlag = False
	End Sub
	
	Sub selectall_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles selectall_edit_menu.Click
		
		' Select-all works only with no active edit mode. Otherwise a message is shown.
		If EDrawObj.H_flag = 0 Then
			
			E_DataEdit.AllSet()
		Else
			
			MsgBox(My.Resources.Resources.str1022)
		End If
		
	End Sub
	
	Sub setprinter_file_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles setprinter_file_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		
		On Error GoTo hndError
		
		' A PrintDocument is created on first use so the dialog has one to configure. Any error
		' jumps to the empty label and ends quietly.
		If IsNothing(ComD1Print.Document) Then
			
			ComD1Print.Document = New System.Drawing.Printing.PrintDocument()
		End If
		
		ComD1Print.ShowDialog()
		
hndError: 
	End Sub
	
	Sub singleoutset_out_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles singleoutset_out_menu.Click
		Dim ret_ As Short
		Dim tuiType_ As TuiTypeData
		Dim BadData As TuiTypeData
		Dim strModemsg As String
		
		' Exactly one item must be selected: no groups and only index 1 in SeekCatchdata.
		If UBound(SeekCatchGroup) <> 0 Then Exit Sub
		If UBound(SeekCatchdata) <> 1 Then Exit Sub
		
		ReleaseEditData()
		E_DataEdit = New SetSinP
		
		' The structure marks Ellipse, Spline and Text. When CheckSeekCatchDataUiType returns
		' True, a message built from the same structure is shown and the state is reset.
		With tuiType_
			.Line = False
			.Arc = False
			.Circle = False
			.Ellipse = True
			.Spline = True
			.Text = True
		End With
		If CheckSeekCatchDataUiType(tuiType_, BadData, False) Then
			Call makeErrMsgNGData(strModemsg, tuiType_)
			MsgBox(strModemsg)
			Call GlobalIni()
			Exit Sub
		End If
		
		ret_ = E_DataEdit.SetPointerIni()
		' SetPointerIni returns 0 on success. A value of 1 selects message str1023, and any other
		' nonzero value selects str1024.
		If ret_ <> 0 Then
			If ret_ = 1 Then
				MsgBox(My.Resources.Resources.str1023)
			Else
				MsgBox(My.Resources.Resources.str1024)
			End If
			Call GlobalIni()
			Exit Sub
		End If
		toolStripStatusLabel2.Text = My.Resources.Resources.str1025
		' Mode 15 is set only after every check has passed.
		EDrawObj.H_flag = 15
	End Sub
	
	Sub start_out_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles start_out_menu.Click
		Dim ret_ As Short
		Dim tuiType_ As TuiTypeData
		Dim BadData As TuiTypeData
		Dim strModemsg As String
		
		' The checks match singleoutset_out_menu_Click. This handler then also calls DrawStart(0,
		' False) and uses mode 18.
		If UBound(SeekCatchGroup) <> 0 Then Exit Sub
		If UBound(SeekCatchdata) <> 1 Then Exit Sub
		
		ReleaseEditData()
		E_DataEdit = New SetSinP
		
		With tuiType_
			.Line = False
			.Arc = False
			.Circle = False
			.Ellipse = True
			.Spline = True
			.Text = True
		End With
		
		If CheckSeekCatchDataUiType(tuiType_, BadData, False) Then
			Call makeErrMsgNGData(strModemsg, tuiType_)
			MsgBox(strModemsg)
			Call GlobalIni()
			Exit Sub
		End If
		
		ret_ = E_DataEdit.SetPointerIni()
		If ret_ <> 0 Then
			If ret_ = 1 Then
				MsgBox(My.Resources.Resources.str1023)
			Else
				MsgBox(My.Resources.Resources.str1024)
			End If
			Call GlobalIni()
			Exit Sub
		End If
		E_DataEdit.DrawStart(0, False)
		toolStripStatusLabel2.Text = My.Resources.Resources.str1026
		EDrawObj.H_flag = 18
	End Sub
	
	Private Sub toolStripStatusLabel3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles toolStripStatusLabel3.Click
		
		On Error GoTo hndError
		
		
		' Parameters open only for modes that are nonzero and below 11. The label looks pressed
		' while ParamSet runs and is raised again afterwards.
		If EDrawObj.H_flag <> 0 Then
			If EDrawObj.H_flag < 11 Then
				toolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
				toolStripStatusLabel3.Invalidate()
				E_DataEdit.ParamSet()
				toolStripStatusLabel3.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
				toolStripStatusLabel3.Invalidate()
			End If
		End If
		
hndError: 
		
		
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		
		' Each tick flips the text area's visibility, so it blinks at the timer interval.
		If EDrawObj.TextLineArea.Visible Then
			EDrawObj.TextLineArea.Visible = False
		Else
			EDrawObj.TextLineArea.Visible = True
		End If
		
	End Sub
	
	Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
		
		' Time alternates on each tick, switching the cursor between wait and arrow.
		If Not Time Then
			EDrawObj.Cursor = System.Windows.Forms.Cursors.WaitCursor
			Time = True
		Else
			EDrawObj.Cursor = System.Windows.Forms.Cursors.Arrow
			Time = False
		End If
		
	End Sub
	
	Private Sub toolbar1_ItemClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Toolbar1.ItemClicked
		
		' Button names are matched as strings. An unknown name falls through without action.
		Select Case eventArgs.ClickedItem.Name
			Case "Snew"
				create_file_menu_Click(create_file_menu, New System.EventArgs())
			Case "Sdopen"
				' Toolbar1 is disabled only around the two file-read handlers and enabled again
				' after they return.
				Toolbar1.Enabled = False
				read_file_menu_Click(read_file_menu, New System.EventArgs())
				Toolbar1.Enabled = True
			Case "Shopen"
				Toolbar1.Enabled = False
				read_hpgl_menu_Click(read_hpgl_menu, New System.EventArgs())
				Toolbar1.Enabled = True
			Case "Smopen"
				read_mimakifile_menu_Click(read_mimakifile_menu, New System.EventArgs())
			Case "Ssave"
				overwrite_file_menu_Click(overwrite_file_menu, New System.EventArgs())
			Case "Undo"
				undo_edit_menu_Click(undo_edit_menu, New System.EventArgs())
			Case "Redo"
				redo_edit_menu_Click(redo_edit_menu, New System.EventArgs())
			Case "Cut"
				cut_edit_menu_Click(cut_edit_menu, New System.EventArgs())
			Case "Copy"
				wincopy_edit_menu_Click(wincopy_edit_menu, New System.EventArgs())
			Case "Past"
				past_edit_menu_Click(past_edit_menu, New System.EventArgs())
			Case "Cmove"
				move_edit_menu_Click(move_edit_menu, New System.EventArgs())
			Case "Ccopy"
				copy_edit_menu_Click(copy_edit_menu, New System.EventArgs())
			Case "Ckaiten"
				rotate_move_edit_menu_Click(rotate_move_edit_menu, New System.EventArgs())
			Case "Cmirror"
				mirror_edit_menu_Click(mirror_edit_menu, New System.EventArgs())
			Case "Cen"
				enlarge_edit_menu_Click(enlarge_edit_menu, New System.EventArgs())
			Case "Chaichi"
				hairetu_copy_edit_menu_Click(hairetu_copy_edit_menu, New System.EventArgs())
			Case "Cgroup"
				group_edit_menu_Click(group_edit_menu, New System.EventArgs())
			Case "Cgroupdel"
				groupDel_edit_menu_Click(groupDel_edit_menu, New System.EventArgs())
			Case "Ckoment"
				komment_edit_menu_Click(komment_edit_menu, New System.EventArgs())
			Case "Szoomp"
				zoomup_view_menu_Click(zoomup_view_menu, New System.EventArgs())
			Case "Szoomm"
				zoomdown_view_menu_Click(zoomdown_view_menu, New System.EventArgs())
			Case "Szoome"
				all_view_menu_Click(all_view_menu, New System.EventArgs())
			Case "Szoomw"
				allW_view_menu_Click(allW_view_menu, New System.EventArgs())
			Case "Smove"
				point_move_view_menu_Click(point_move_view_menu, New System.EventArgs())
			Case "Cplot"
				outpurotta_out_menu_Click(outpurotta_out_menu, New System.EventArgs())
			Case "Swark"
				wark_view_menu_Click(wark_view_menu, New System.EventArgs())
			Case "Tombo"
				tombo_recognition_menu_Click(tombo_recognition_menu, New System.EventArgs())
			Case "ToggleSet"
				toggle_setting_menu_Click(toggle_setting_menu, New System.EventArgs())
		End Select
		
		' Focus goes back to the drawing window after any button, but only when a drawing is open.
		If Eizumenid <> 0 Then
			EDrawObj.Activate
		End If
	End Sub
	
	Private Sub Toolbar2_ButtonClick(ByVal Button As System.Windows.Forms.ToolStripButton)
		
		
		
	End Sub
	
	Sub undo_edit_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles undo_edit_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		If edit_menu.Enabled = False Then Exit Sub
		
		' The steps are the same as redo: refresh the edit menu, re-check the undo item, then undo
		' only with no active mode.
		edit_menu_Click(edit_menu, New System.EventArgs())
		
		If undo_edit_menu.Enabled = False Then Exit Sub
		If EDrawObj.H_flag = 0 Then
			M_main.Undo(Undoflag)
		End If
	End Sub
	
	Sub up_move_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles up_move_view_menu.Click
		If Eizumenid = 0 Then Exit Sub
		' Moving up passes 1 to Move_UD, and nothing happens without an open drawing.
		Move_UD(1)
	End Sub
	
	Sub vectorset_out_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vectorset_out_menu.Click
		Dim tuiType_ As TuiTypeData
		Dim BadData As TuiTypeData
		Dim strModemsg As String
		
		' The selection and type checks match singleoutset_out_menu_Click, but DrawPointer must
		' return True instead of SetPointerIni returning 0. Mode 16 is set at the end.
		If UBound(SeekCatchGroup) <> 0 Then Exit Sub
		If UBound(SeekCatchdata) <> 1 Then Exit Sub
		
		ReleaseEditData()
		E_DataEdit = New SetSinP
		
		With tuiType_
			.Line = False
			.Arc = False
			.Circle = False
			.Ellipse = True
			.Spline = True
			.Text = True
		End With
		If CheckSeekCatchDataUiType(tuiType_, BadData, False) Then
			Call makeErrMsgNGData(strModemsg, tuiType_)
			MsgBox(strModemsg)
			Call GlobalIni()
			Exit Sub
		End If
		
		If E_DataEdit.DrawPointer <> True Then
			MsgBox(My.Resources.Resources.str1016)
			Call GlobalIni()
			Exit Sub
		End If
		toolStripStatusLabel2.Text = My.Resources.Resources.str1027
		EDrawObj.H_flag = 16
	End Sub
	
	Sub wark_view_menu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles wark_view_menu.Click
		
		If CheckBaseDatabaseOpen Then Exit Sub
		
		GlobalIni()
		' WK_Flag 0 means no work area is set, so the setting dialog opens. Otherwise the existing
		' work area is removed.
		If jele3(Eizumenid).WK_Flag = 0 Then
			
			WarkSettei.ShowDialog()
			' If the dialog is accepted, mode 4 with a cross cursor waits for input on the
			' drawing. If it is cancelled, the flag is cleared and Work_Type returns to 0.
			If CanselFlag = False Then
				toolStripStatusLabel2.Text = My.Resources.Resources.str1028
				UNewfig(Eizumenid).H_flag = 4
				UNewfig(Eizumenid).Cursor = System.Windows.Forms.Cursors.Cross
				
			Else
				CanselFlag = False
				Work_Type = 0
			End If
			
		Else
			' The undo record is made before WK_Kaijo, so the work area can be restored.
			' UndoLayerFlag is cleared first.
			UndoLayerFlag = False
			
			UndoSet(2)
			
			WK_Kaijo()
			
			Dim kmt_ As String
			Work_Type = 0
			' The same resource text is set on both the toolbar tooltip and the menu item, so they
			' stay matched.
			kmt_ = My.Resources.Resources.str0151
			Toolbar1.Items.Item("Swark").ToolTipText = kmt_
			wark_view_menu.Text = kmt_
		End If
			
	End Sub
End Class
