' Runs test cuts of a circle, rectangle or line for each cutting-condition row held in
' TempCondition, either one plot per click or repeated automatically. Load lists the rows and
' restores shape and sizes from EobjSetProp. The first step click validates input, asks for an
' offset, opens and scales the port, sends the start commands and builds TestCutCommand once;
' later clicks resend that same command under the current row's conditions. Command1's caption
' doubles as the run state: step text starts a run, next-element text advances ElCounter, and move
' text saves the per-row counts and closes the form. Err.Number = 1 is the failure signal shared
' between handlers, and FormClosed saves sizes and shape back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class CutCheck
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' 1 selects the circle command and 2 the rectangle or line command; it stays 0 until an option
	''' raises CheckedChanged, and CutTestPrep refuses any other value.
	''' </summary>
	Dim PlotShapeValue As Short
	''' <summary>
	''' Set once the port is opened, scaled and sent the start commands; it stops CutTestPrep from
	''' repeating that setup, tells Command2 to close the port, and turns on progress highlighting
	''' in the list handlers.
	''' </summary>
	Dim PlotOutFlag As Boolean
	''' <summary>
	''' Plots sent for the row at ElCounter; reset to 0 when the row changes and compared with that
	''' row's Number to decide when continuous mode moves on.
	''' </summary>
	Dim PlotNumberCounter As Integer
	''' <summary>
	''' Index of the last condition row loaded in Load; -1 when the first row already has Press = 0.
	''' </summary>
	Dim Maxindex As Integer
	''' <summary>
	''' Origin read from EobjSetProp after the offset dialog, in the same units as the size fields;
	''' the command builders may shift it by 1 while they run.
	''' </summary>
	Private TestOffsetX As Single
	Private TestOffsetY As Single
	Dim tempString As String
	''' <summary>
	''' True only while Command4 drives Command1_Click in a loop; it switches Command1_Click from
	''' one row per click to repeating each row Number times.
	''' </summary>
	Dim ContinueRunFlag As Boolean
	''' <summary>
	''' True right after a run is prepared, so the first next-element click plots row 0 instead of
	''' skipping to row 1; each successful condition setup clears it.
	''' </summary>
	Dim FirstFlag As Boolean
	''' <summary>
	''' Plot command text built once by MakeCommand and resent unchanged for every row and repeat.
	''' </summary>
	Dim TestCutCommand As String
	''' <summary>
	''' Set when a text box gets focus while a mouse button is down, so the following MouseDown
	''' selects the whole text once more.
	''' </summary>
	Private bClickAllSelectFlag_Text1 As Boolean
	Private bClickAllSelectFlag_Text2 As Boolean
	Private bClickAllSelectFlag_Text3 As Boolean
	
	''' <summary>
	''' Step handler and also the loop body of Command4; failure is reported by leaving Err.Number
	''' at 1. Example in continuous mode with two rows whose Number is 2 and 3: row 0 is plotted
	''' twice, the counter reaches 2 and ElCounter moves to 1, then row 1 is plotted three times,
	''' five plots in all.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		
		Dim i As Short
		Dim tStr As String
		Dim tempmsg(20) As String
		
		tStr = My.Resources.str0373 'Etext0373 = "移動中"
		
		Err.Clear()
		'全てのデータを印字した時
		
		If Command1.Text = tStr And ContinueRunFlag = False Then
			' Clicking the move caption after a finished run stores each row's plotted count from
			' List2 back into TempCondition, then closes the port and the form; List2 must hold a
			' numeric entry for every row up to Maxindex.
			For i = 0 To Maxindex
				TempCondition(i).Number = CShort(List2.Items(i))
			Next 
			PortClose()
			Me.Close()
			Exit Sub
			
		End If
		
		tStr = My.Resources.str0371 'Etext0371 = "ｽﾃｯﾌﾟ実行"
		
		If Command1.Text = tStr Then
			' A step caption means no run is prepared yet; CutTestPrep validates, shows the offset
			' dialog, may open the port, and resets ElCounter to 0.
			If CutTestPrep = 1 Then
				Err.Number = 1
				Exit Sub
			End If
			If ContinueRunFlag = False Then
				Command3.Enabled = True
			End If
			' Keeps the next-element branch below from advancing past row 0 on this first plot.
			FirstFlag = True
		End If
		
		tStr = My.Resources.str0374 'Etext0374 = "次の要素"
		
		' In step mode every click moves to the next row and plots it once; in continuous mode the
		' row changes only after it has been plotted its Number times and a later row exists.
		If ContinueRunFlag = False And Command1.Text = tStr Then
			
			If FirstFlag = False Then ElCounter = ElCounter + 1
			PlotNumberCounter = 0
			
		ElseIf PlotNumberCounter >= TempCondition(ElCounter).Number And ElCounter < Maxindex Then 
			ElCounter = ElCounter + 1
			PlotNumberCounter = 0
		End If
		
		' Past the last row the caption turns to move and continuous run is disabled, so the next
		' click takes the closing branch above.
		If ElCounter > Maxindex Then
			Command1.Text = My.Resources.str0373
			Command4.Enabled = False
		End If
		
		' A failed plot closes the port and the form and reports failure through Err.Number.
		If CutTestPlot() = False Then
			PortClose()
			Me.Close()
			Err.Number = 1
			Exit Sub
		End If
		
		List1.Enabled = True
		List3.Enabled = True
		List4.Enabled = True
		List5.Enabled = True
		List6.Enabled = True
		List7.Enabled = True
		
		' List2 starts empty in Load, so blank items are added until the row index exists before
		' its count is stored.
		Do While List2.Items.Count <= ElCounter
			List2.Items.Add("")
		Loop 
		List2.Items(ElCounter) = PlotNumberCounter
		' Selecting a row raises each list's SelectedIndexChanged handler, which redraws the
		' highlight for rows 0 through ElCounter; List2's handler clears its own selection
		' instead.
		List1.SetSelected((ElCounter), True)
		List2.SetSelected((ElCounter), True)
		List2.SetSelected((ElCounter), False)
		List3.SetSelected((ElCounter), True)
		List4.SetSelected((ElCounter), True)
		List5.SetSelected((ElCounter), True)
		List6.SetSelected((ElCounter), True)
		List7.SetSelected((ElCounter), True)
		
		' On the last row, step mode switches the caption to move at once, while continuous mode
		' waits until that row has been plotted its Number times; Command4 is disabled once that
		' count is reached.
		If ContinueRunFlag = False And ElCounter >= Maxindex Then
			Command1.Text = My.Resources.str0373
			If PlotNumberCounter >= TempCondition(ElCounter).Number Then Command4.Enabled = False
		ElseIf ElCounter >= Maxindex And PlotNumberCounter >= TempCondition(ElCounter).Number Then 
			Command1.Text = My.Resources.str0373
			Command4.Enabled = False
		End If
		
		' Lets the form repaint between plots, which matters when Command4 calls this repeatedly.
		Application.DoEvents()
		
	End Sub
	
	''' <summary>
	''' Cancel closes the port only if it was opened, and leaves Err.Number at 1, the failure value
	''' the other handlers use.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		'印字終了の場合(「矩形」、「終了」を押した場合)
		If PlotOutFlag = True Then PortClose()
		Err.Number = 1
		Me.Close()
	End Sub
	
	''' <summary>
	''' Plots the current row once more with the same command, adding to its count without moving
	''' ElCounter; clearing FirstFlag makes the next step click advance.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		
		FirstFlag = False
		CutTestPlot()
		List2.Items(ElCounter) = PlotNumberCounter
		' Repeating the last row until its Number is reached ends the run the same way
		' Command1_Click does.
		If ElCounter >= Maxindex And PlotNumberCounter >= TempCondition(ElCounter).Number Then
			Command1.Text = My.Resources.str0373
			Command4.Enabled = False
		End If
	End Sub
	
	''' <summary>
	''' Continuous run disables all buttons and keeps calling Command1_Click until the last row has
	''' been plotted its Number times.
	''' </summary>
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		ContinueRunFlag = True
		FirstFlag = False
		Err.Clear()
		Command1.Enabled = False
		Command2.Enabled = False
		Command3.Enabled = False
		Command4.Enabled = False
		
		' The exit test reads PlotNumberCounter and ElCounter, which change only inside
		' Command1_Click during the loop.
		Do While Not (PlotNumberCounter >= TempCondition(Maxindex).Number And ElCounter >= Maxindex)
			Command1_Click(Command1, New System.EventArgs())
			
			' Err.Number of 1 means preparation or plotting failed inside Command1_Click; buttons
			' are restored and Err cleared so the next attempt starts fresh.
			If Err.Number = 1 Then
				Command1.Enabled = True
				Command2.Enabled = True
				Command3.Enabled = False
				Command4.Enabled = True
				ContinueRunFlag = False
				
				Err.Clear()
				Exit Sub
			End If
		Loop
		
		' Normal end: the caption becomes move, so the next Command1 click saves counts and
		' closes.
		Command4.Enabled = False
		Command3.Enabled = True
		Command2.Enabled = True
		Command1.Enabled = True
		Command1.Text = My.Resources.str0373
		ContinueRunFlag = False
	End Sub
	
	
	'*******************************************************************************
	'	プロシージャ名	:	Form_Load
	'
	'	機能			:	初期動作
	'
	'*******************************************************************************
	Private Sub CutCheck_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Load resets the input controls, fills captions from resources, restores the last shape
		' and sizes, and copies every condition row into the read-only lists.
		Dim i As Short
		Dim Temp As Boolean
		
		bClickAllSelectFlag_Text1 = False
		bClickAllSelectFlag_Text2 = False
		bClickAllSelectFlag_Text3 = False
		
		Option1.Enabled = True
		Option2.Enabled = True
		Text1.Enabled = True
		Text2.Enabled = True
		Text3.Enabled = True
		' Both options are unchecked first so that checking one below raises CheckedChanged and
		' sets PlotShapeValue.
		Option1.Checked = False
		Option2.Checked = False
		
		Me.Text = My.Resources.str0360 '"[テストカット]"
		Frame1.Text = My.Resources.str0361 '"[図形]"
		Option1.Text = My.Resources.str0362 '"[円]"
		Option2.Text = My.Resources.str0363 '"[矩形]"
		Frame2.Text = My.Resources.str0364 '"[矩形出力条件]"
		Label1.Text = My.Resources.str0365 '"[幅]"
		Label2.Text = My.Resources.str0366 '"[長さ]"
		Frame3.Text = My.Resources.str0367 '"[円出力条件]"
		Label5.Text = My.Resources.str0368 '"[直径]"
		Label7.Text = My.Resources.str0323 '"[圧力]"
		Label9.Text = My.Resources.str0324 '"[速度]"
		Label10.Text = My.Resources.str0322 '"[ﾂｰﾙ番号]"
		Label11.Text = My.Resources.str0332 '"[刃出し]"
		Label12.Text = My.Resources.str0330 '"[刃の種類]"
		Label13.Text = My.Resources.str0329 '"[回数]"
		Label8.Text = My.Resources.str0369 '"[現在]"
		Command4.Text = My.Resources.str0370 '"[連続実行]"
		Command1.Text = My.Resources.str0371 '"[ｽﾃｯﾌﾟ実行]"
		Command3.Text = My.Resources.str0372 '"[もう１回]"
		Command2.Text = My.Resources.str0307 '"[ｷｬﾝｾﾙ]"
		
		Text1.Text = CStr(EobjSetProp.TestHaba)
		Text2.Text = CStr(EobjSetProp.TestTakasa)
		Text3.Text = CStr(EobjSetProp.TestR)
		
		PlotShapeValue = 0
		
		' 1 checks the circle option, 2 the rectangle option, and any other stored value falls
		' back to circle.
		If EobjSetProp.TestZukei = 1 Then 'Etext0135 = "円"
			Option1.Checked = True
		ElseIf EobjSetProp.TestZukei = 2 Then 'Etext0136 = "矩形"
			Option2.Checked = True
		Else
			Option1.Checked = True
		End If
		
		'コマンド実行フラグOFF
		ContinueRunFlag = False
		
		' フォームのウィンドウ設定
		'UPGRADE_WARNING: Screen プロパティ Screen.PrimaryScreen には、新しい動作があります。'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"' をクリックしてください。
		SetBounds(CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Width) / 2), CInt((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Height) / 2), 0, 0, System.Windows.Forms.BoundsSpecified.Location)
		
		' A trailing backslash is trimmed from this copy of the folder path.
		tempString = EsMyDocFolder
		If VB.Right(tempString, 1) = "\" Then
			tempString = VB.Left(tempString, Len(tempString) - 1)
		End If
		EfTest = False
		EfFile = False
		Temp = True
		
		List1.Items.Clear()
		List2.Items.Clear()
		List3.Items.Clear()
		List4.Items.Clear()
		List5.Items.Clear()
		List6.Items.Clear()
		List7.Items.Clear()
		i = 0
		' Rows are read until the first one whose Press is 0, so TempCondition must contain such a
		' row within its bounds; each row becomes one entry in every list at the same index.
		Do Until TempCondition(i).Press = 0
			List1.Items.Add(TempCondition(i).Press)
			List3.Items.Add(TempCondition(i).Speed)
			List4.Items.Add(TempCondition(i).PenNo)
			' The cutter number is shown as the name CondSet.GetCutterName returns for it.
			List6.Items.Add(CondSet.GetCutterName(TempCondition(i).CutNo))
			List7.Items.Add(TempCondition(i).Number)
			If Temp Then
				'***** 20200422 カット有り無し対応 *****
				List5.Items.Add(TempCondition(i).CutDown)
			Else
				List5.Items.Add("0")
			End If
			
			i = i + 1
		Loop 
		' Example: rows 0 to 2 filled and row 3 with Press 0 leaves i at 3 and Maxindex at 2.
		Maxindex = i - 1
		
		ElCounter = 0
		PlotNumberCounter = 0
		PlotOutFlag = False
		
		' Lists stay disabled until the first plot so the user cannot change their selection;
		' Command1_Click enables them all except List2.
		List1.Enabled = False
		List2.Enabled = False
		List3.Enabled = False
		List4.Enabled = False
		List5.Enabled = False
		List6.Enabled = False
		List7.Enabled = False
		Command1.Enabled = True
		Command2.Enabled = True
		' Once more has nothing to repeat before the first plot.
		Command3.Enabled = False
		Command4.Enabled = True
		
		'印字条件の初期化
		For i = 0 To 100
			' Copies indexes 0 to 100 regardless of Maxindex, so both arrays need at least 101
			' entries.
			NowCondition(i) = TempCondition(i)
		Next
	End Sub
	
	''' <summary>
	''' Saves the size fields and shape to EobjSetProp on every close path; text that does not parse
	''' as Single is stored as 0, and TestZukei keeps its old value when neither option is checked.
	''' </summary>
	Private Sub CutCheck_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim dataTemp As Single
		
		If Single.TryParse(Text1.Text, dataTemp) = True Then
			EobjSetProp.TestHaba = dataTemp
		Else
			EobjSetProp.TestHaba = 0.0!
		End If
		If Single.TryParse(Text2.Text, dataTemp) = True Then
			EobjSetProp.TestTakasa = dataTemp
		Else
			EobjSetProp.TestTakasa = 0.0!
		End If
		If Single.TryParse(Text3.Text, dataTemp) = True Then
			EobjSetProp.TestR = dataTemp
		Else
			EobjSetProp.TestR = 0.0!
		End If
		
		If Option1.Checked = True Then
			EobjSetProp.TestZukei = 1 '"円"
		ElseIf Option2.Checked = True Then 
			EobjSetProp.TestZukei = 2 '"矩形"
		End If
	End Sub
	
	'*******************************************************************************
	'	プロシージャ名	:	list1_SelectedIndexChanged
	'
	'	機能			:	セットされた圧力を選択中表示する
	'
	'*******************************************************************************
	Private Sub list1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		
		Dim lpCount As Short
		
		' The handler is detached while SetSelected runs, since each call would raise this event
		' again. Rows 0 to ElCounter are selected once output has begun and none before, so user
		' clicks cannot change what is highlighted.
		RemoveHandler List1.SelectedIndexChanged, AddressOf Me.list1_SelectedIndexChanged
		For lpCount = 0 To List1.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List1.SetSelected(lpCount, True)
			Else
				List1.SetSelected(lpCount, False)
			End If
		Next
		
		AddHandler List1.SelectedIndexChanged, AddressOf Me.list1_SelectedIndexChanged
		
	End Sub
	
	'*******************************************************************************
	'	プロシージャ名	:	list2_SelectedIndexChanged
	'
	'	機能			:	チェックボックス状態を変更しても選択としない
	'
	'*******************************************************************************
	Private Sub list2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List2.SelectedIndexChanged
		
		Dim lpCount As Short
		
		' Every row is deselected, so List2 never shows a selection even after Command1_Click
		' selects a row in it.
		RemoveHandler List2.SelectedIndexChanged, AddressOf Me.list2_SelectedIndexChanged
		
		For lpCount = 0 To List2.Items.Count - 1
			List2.SetSelected(lpCount, False)
		Next 
		
		AddHandler List2.SelectedIndexChanged, AddressOf Me.list2_SelectedIndexChanged
		
	End Sub
	
	Private Sub list3_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List3.SelectedIndexChanged
		
		
		Dim lpCount As Short
		
		RemoveHandler List3.SelectedIndexChanged, AddressOf Me.list3_SelectedIndexChanged
		
		For lpCount = 0 To List3.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List3.SetSelected(lpCount, True)
			Else
				List3.SetSelected(lpCount, False)
			End If
		Next 
		
		AddHandler List3.SelectedIndexChanged, AddressOf Me.list3_SelectedIndexChanged
		
	End Sub
	
	Private Sub list4_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List4.SelectedIndexChanged
		
		
		Dim lpCount As Short
		
		RemoveHandler List4.SelectedIndexChanged, AddressOf Me.list4_SelectedIndexChanged
		
		For lpCount = 0 To List4.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List4.SetSelected(lpCount, True)
			Else
				List4.SetSelected(lpCount, False)
			End If
		Next 
		
		AddHandler List4.SelectedIndexChanged, AddressOf Me.list4_SelectedIndexChanged
		
	End Sub
	
	Private Sub list5_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List5.SelectedIndexChanged
		
		
		Dim lpCount As Short
		
		RemoveHandler List5.SelectedIndexChanged, AddressOf Me.list5_SelectedIndexChanged
		
		For lpCount = 0 To List5.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List5.SetSelected(lpCount, True)
			Else
				List5.SetSelected(lpCount, False)
			End If
		Next 
		
		AddHandler List5.SelectedIndexChanged, AddressOf Me.list5_SelectedIndexChanged
		
	End Sub
	
	Private Sub list6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List6.SelectedIndexChanged
		
		
		Dim lpCount As Short
		
		RemoveHandler List6.SelectedIndexChanged, AddressOf Me.list6_SelectedIndexChanged
		
		For lpCount = 0 To List6.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List6.SetSelected(lpCount, True)
			Else
				List6.SetSelected(lpCount, False)
			End If
		Next 
		
		AddHandler List6.SelectedIndexChanged, AddressOf Me.list6_SelectedIndexChanged
		
	End Sub
	
	Private Sub list7_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List7.SelectedIndexChanged
		
		
		Dim lpCount As Short
		
		RemoveHandler List7.SelectedIndexChanged, AddressOf Me.list7_SelectedIndexChanged
		
		For lpCount = 0 To List7.Items.Count - 1
			If PlotOutFlag = True And ElCounter >= lpCount Then
				List7.SetSelected(lpCount, True)
			Else
				List7.SetSelected(lpCount, False)
			End If
		Next 
		
		AddHandler List7.SelectedIndexChanged, AddressOf Me.list7_SelectedIndexChanged
		
	End Sub
	
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option1.CheckedChanged
		' eventSender is read late-bound, which Option Strict Off allows; only the option being
		' checked sets the value, so unchecking the other does not reset it.
		If eventSender.Checked Then PlotShapeValue = 1
	End Sub
	
	Private Sub Option2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option2.CheckedChanged
		If eventSender.Checked Then PlotShapeValue = 2
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		Text1.SelectAll()
		' A mouse press that gives focus would otherwise leave only a caret, so the flag asks the
		' next MouseDown to select everything again.
		If System.Windows.Forms.Control.MouseButtons <> 0 Then
			bClickAllSelectFlag_Text1 = True
		End If
	End Sub
	
	Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
		' Acts only on the first MouseDown after focus arrived by mouse; later clicks place the
		' caret normally.
		If bClickAllSelectFlag_Text1 = True Then
			Text1.SelectAll()
			bClickAllSelectFlag_Text1 = False
		End If
	End Sub
	
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		Text2.SelectAll()
		If System.Windows.Forms.Control.MouseButtons <> 0 Then
			bClickAllSelectFlag_Text2 = True
		End If
	End Sub
	
	Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseDown
		If bClickAllSelectFlag_Text2 = True Then
			Text2.SelectAll()
			bClickAllSelectFlag_Text2 = False
		End If
	End Sub
	
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		Text3.SelectAll()
		If System.Windows.Forms.Control.MouseButtons <> 0 Then
			bClickAllSelectFlag_Text3 = True
		End If
	End Sub
	
	Private Sub Text3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text3.MouseDown
		If bClickAllSelectFlag_Text3 = True Then
			Text3.SelectAll()
			bClickAllSelectFlag_Text3 = False
		End If

	End Sub
	
	Private Function CutTestPrep() As Short
		
		' Returns 0 when the run is ready and 1 otherwise; every early exit leaves this 1 in
		' place.
		CutTestPrep = 1
		
		If PlotShapeValue <> 1 And PlotShapeValue <> 2 Then 'データ入力チェック
			Exit Function
		End If
		
		If ValueCheck() = 1 Then
			Exit Function
		End If
		
		' グローバル変数の初期化
		
		EfNoCutMinR = False   'R0フラグ
		EfNoCutPen = False    'カットONV値
		EfAllPen = False      'AllPenフラグ
		
		ElNowToolNo = 0
		
		' Shape and size inputs are locked after validation because TestCutCommand is built from
		' them only once.
		If PlotShapeValue = 1 Then
			Option2.Enabled = False
			Option1.Enabled = False
		ElseIf PlotShapeValue = 2 Then 
			Option1.Enabled = False
			Option2.Enabled = False
		End If
		Text1.Enabled = False
		Text2.Enabled = False
		Text3.Enabled = False
		
		' ポートオープン
		If PlotOutFlag = False Then
			' 地球データの定数格納(座標処理用)
			GetGDU()
			' Port setup runs only on the first run; a failed PortConfig closes the form, and a
			' Scaling result of 0 also closes the port first.
			GetTypeStr()
			
			' ポートを開く
			If PortConfig() = False Then
				Me.Close()
				Exit Function
			End If
			
			' スケール
			If Scaling() = 0 Then
				PortClose()
				Me.Close()
				Exit Function
			End If
			
			' プレス量を出力
			sendStartPressCmd()
			
			' カット範囲を出力
			sendCutAreaCmd()
			
			' The caption changes to next element so the following Command1 clicks skip this
			' preparation.
			PlotOutFlag = True
			Command1.Text = My.Resources.str0374 '"次の要素"
		End If
		
		' The command is rebuilt from the current shape and offsets, and row 0 becomes current.
		MakeCommand()
		ElCounter = 0
		
		CutTestPrep = 0
		
	End Function
	
	'*******************************************************************************
	'	プロシージャ名	:	ValueCheck
	'
	'	機能			:	入力されたパラメータをチェックする
	'
	'*******************************************************************************
	Private Function ValueCheck() As Integer
		' Returns 0 when inputs are valid and 1 after showing a message otherwise; any runtime
		' error jumps to RCheck and is reported as a non-numeric value.
		On Error GoTo RCheck
		
		ValueCheck = 1
		Dim s1 As Single
		Dim s2 As Single
		Dim s3 As Single
		' Circle uses only Text3 and needs a positive number; rectangle needs Text1 and Text2
		' numeric and non-negative, with at least one non-zero, since a zero side is later drawn
		' as a line.
		If PlotShapeValue = 1 Then
			'------*** 03.07子円出力 ***---------
			If Text3.Text = "" Then
				MsgBox(My.Resources.str1059) 'Etext1059 = "半径を入力してください。"
				Exit Function
			End If
			If Single.TryParse(Text3.Text, s3) = False Then
				MsgBox(My.Resources.str1066) 'Ertext88 = "入力された値は数値ではありません。"
				Exit Function
			End If
			If s3 <= 0 Then
				MsgBox(My.Resources.str1060) 'Etext1060 = "半径の値が不正です。"
				Exit Function
			End If
		End If
		If PlotShapeValue = 2 Then
			If Text1.Text = "" Then
				MsgBox(My.Resources.str1061)  'Etext1061 = "幅を入力してください"
				Exit Function
			End If
			If Text2.Text = "" Then
				MsgBox(My.Resources.str1062)  'Etext1062 = "長さを入力してください"
				Exit Function
			End If
			If Single.TryParse(Text1.Text, s1) = False Then
				MsgBox(My.Resources.str1066)  'Ertext88 = "入力された値は数値ではありません。"
				Exit Function
			End If
			If Single.TryParse(Text2.Text, s2) = False Then
				MsgBox(My.Resources.str1066)  'Ertext88 = "入力された値は数値ではありません。"
				Exit Function
			End If
			'データのチェック
			If s1 = 0 And s2 = 0 Then
				MsgBox(My.Resources.str1063) 'Etext1063 = "幅と長さが不正です。"
				Exit Function
			End If
			' Example: 10 and 0 passes and becomes a line in MakeCommand, while 0 and 0, or -1 and
			' 5, are rejected.
			If s1 < 0 Or s2 < 0 Then
				MsgBox(My.Resources.str1064) 'Etext1064 = "負の値は入力できません。"
				Exit Function
			End If
		End If
		Dim pw As Single
		Dim ph As Single
		' Limits come from the plotter's user area in the INI data; the size locals of the unused
		' shape stay 0.
		pw = INIFileData.Plotter.UserWidth
		ph = INIFileData.Plotter.UserHeight
		If PlotShapeValue = 2 Then
			If s1 > pw Or s2 > ph Then
				MsgBox(My.Resources.str1065)  'Etext1065 = "値が大きすぎます。"
				Exit Function
			End If
		End If
		
		If PlotShapeValue = 1 Then
			If s3 > pw Or s3 > ph Then
				MsgBox(My.Resources.str1065)  '"値が大きすぎます。"
				Exit Function
			End If
		End If
		
		' The offset dialog is shown only while the caption still reads step; buttons are disabled
		' around it and re-enabled unless a continuous run is active.
		If Command1.Text = My.Resources.str0371 Then
			Err.Clear()
			Command1.Enabled = False
			Command2.Enabled = False
			Command4.Enabled = False
			
			CutCheckOffset.ShowDialog()
			CutCheckOffset.Dispose()
			
			If ContinueRunFlag = False Then
				Command1.Enabled = True
				Command2.Enabled = True
				Command4.Enabled = True
			End If
			
			' Err.Number left at 1 once the dialog closes fails validation without another
			' message.
			If Err.Number = 1 Then
				Exit Function
			End If
			
			' The offsets the dialog stored in EobjSetProp become the shape's origin for the
			' command builders.
			TestOffsetX = CSng(EobjSetProp.CheckOffsetX)
			TestOffsetY = CSng(EobjSetProp.CheckOffsetY)
			
			'おおきさチェック
			Dim buf As String
			buf = My.Resources.str1065
			' Offset plus size must land between 0 and the user area on each axis. Example with
			' width 300 and offset X 50: a rectangle width of 260 gives 310 and is rejected.
			If PlotShapeValue = 2 Then
				If TestOffsetX + s1 > pw Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetY + s2 > ph Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetX + s1 < 0 Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetY + s2 < 0 Then
					MsgBox(buf)
					Exit Function
				End If
			End If
			
			' The circle checks the full Text3 value on both axes.
			If PlotShapeValue = 1 Then
				If TestOffsetX + s3 > pw Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetY + s3 > ph Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetX + s3 < 0 Then
					MsgBox(buf)
					Exit Function
				End If
				If TestOffsetY + s3 < 0 Then
					MsgBox(buf)
					Exit Function
				End If
			End If
		End If
		
		ValueCheck = 0
		Exit Function
RCheck:
		MsgBox(My.Resources.str1066) 'Ertext88 = "入力された値は数値ではありません。"
		ValueCheck = 1
	End Function
	
	Private Function CutTestPlot() As Boolean
		
		' Returns True only when CutCondSet and PlotCtrl both succeed; only then is the row's
		' count raised by one, and FirstFlag is cleared once the conditions are set.
		CutTestPlot = False
		
		If CutCondSet() = False Then Exit Function
		
		FirstFlag = False
		'プロット実行
		If PlotCtrl(TestCutCommand) = False Then Exit Function
		
		PlotNumberCounter = PlotNumberCounter + 1
		
		CutTestPlot = True
	End Function
	
	'*******************************************************************************
	'	プロシージャ名	:	MakeCommand
	'
	'	機能			:	コマンド生成
	'
	'*******************************************************************************
	Private Sub MakeCommand()
		
		' 1 builds a circle; 2 builds a line when width or length is 0 and a rectangle otherwise;
		' any other value leaves an empty command.
		Select Case PlotShapeValue
			Case 1
				MakeCircle()
			Case 2
				If CSng(Text1.Text) = 0 Or CSng(Text2.Text) = 0 Then
					MakeLine()
				Else
					MakeRectangle()
				End If
			Case Else
				TestCutCommand = ""
		End Select
		Exit Sub
		
	End Sub
	
	'*******************************************************************************
	'	プロシージャ名	:	MakeCircle
	'
	'	機能			:	円描画コマンド生成
	'
	'*******************************************************************************
	Private Sub MakeCircle()
		Dim Token() As String
		
		ReDim Token(20)
		
		' For a UsePlotter value starting with cfs the offsets are raised by 1 while building and
		' lowered again at the end, so repeated builds leave them unchanged.
		If VB.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then '0508****
			TestOffsetX = CSng(TestOffsetX + 1.0)
			TestOffsetY = CSng(TestOffsetY + 1.0)
		End If
		
		Dim iCircleX1 As Single
		Dim iCircleY1 As Single
		Dim iCircleX2 As Single
		Dim iCircleY2 As Single
		Dim i As Short
		Dim n As Short
		
		'プロット始点(中心)X/Y座標を計算
		iCircleX1 = TestOffsetX * ErMultiple
		' Coordinates are scaled by ErMultiple and truncated to one decimal by multiplying by 10,
		' applying Int and dividing by 10. Example with Text3 10, offsets 5 and 5, ErMultiple 2:
		' Y1 = Int(200)/10 = 20, X1 = 10 unrounded, X2 = 10 + Int(100)/10 = 20, Y2 = 20.
		iCircleY1 = Int(((CSng(Text3.Text) / 2 + TestOffsetY) * ErMultiple * 10)) / 10
		iCircleX2 = iCircleX1 + Int((CSng(Text3.Text)) / 2 * ErMultiple * 10) / 10
		iCircleY2 = iCircleY1
		
		' GetToken splits the configured template at % into Token and its count n; Token(0) is
		' copied as is, and each later token starts with a three-character placeholder whose value
		' replaces it before the rest of the token is appended. Example: a token X01, adds X1 and
		' then the comma; unknown placeholders contribute only their tail.
		GetToken(CFGFileData.Command.CIRCLE, "%", Token, n)
		TestCutCommand = Token(0)
		
		For i = 1 To n - 1
			Select Case VB.Left(Token(i), 3)
				Case "X01"
					TestCutCommand = TestCutCommand & iCircleX1
				Case "Y01"
					TestCutCommand = TestCutCommand & iCircleY1
				Case "X02"
					TestCutCommand = TestCutCommand & iCircleX2
				Case "Y02"
					TestCutCommand = TestCutCommand & iCircleY2
				Case "ANG"
					TestCutCommand = TestCutCommand & "360"
			End Select
			
			TestCutCommand = TestCutCommand & VB.Right(Token(i), Len(Token(i)) - 3)
		Next 
		
		' When CircleOverCut equals 390 the circle command built above is discarded and replaced
		' with one from the NOPENUPCIRCLE template, placed at X2,Y2 with angle 30 and followed by
		' the PENUP text.
		If NowCutCondition_grdCondSet.CircleOverCut = 390 Then
			GetToken(CFGFileData.Command.NOPENUPCIRCLE, "%", Token, n)
			TestCutCommand = Token(0)
			For i = 1 To n - 1
				Select Case VB.Left(Token(i), 3)
					Case "X01"
						TestCutCommand = TestCutCommand & iCircleX2
					Case "Y01"
						TestCutCommand = TestCutCommand & iCircleY2
					Case "ANG"
						TestCutCommand = TestCutCommand & "30"
				End Select
				
				TestCutCommand = TestCutCommand & VB.Right(Token(i), Len(Token(i)) - 3)
			Next 
			'開始点データ
			TestCutCommand = TestCutCommand & CStr(CFGFileData.Command.PENUP)
		End If
		
		If VB.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then '1018****
			TestOffsetX = CSng(TestOffsetX - 1.0)
			TestOffsetY = CSng(TestOffsetY - 1.0)
		End If
	End Sub
	
	'*******************************************************************************
	'	プロシージャ名	:	MakeLine
	'
	'	機能			:	直線描画コマンド生成
	'
	'*******************************************************************************
	Private Sub MakeLine()
		Dim Token() As String
		Dim n As Short
		Dim i As Short
		
		ReDim Token(20)
		
		If VB.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then '0508****
			TestOffsetX = CSng(TestOffsetX + 1.0)
			TestOffsetY = CSng(TestOffsetY + 1.0)
		End If
		
		
		' Draws from the offset point to the offset plus Text1 and Text2, one of which is 0 here;
		' values are rounded with CInt rather than truncated, and Str puts a leading space before
		' non-negative numbers.
		GetToken(CFGFileData.Command.LINE, "%", Token, n)
		TestCutCommand = Token(0)
		
		For i = 1 To n - 1
			Select Case VB.Left(Token(i), 3)
				Case "X01"
					TestCutCommand = TestCutCommand & Str(CInt(TestOffsetX * ErMultiple * 10) / 10)
				Case "X02"
					TestCutCommand = TestCutCommand & Str(CInt((TestOffsetX + CSng(Text1.Text)) * ErMultiple * 10) / 10)
				Case "Y01"
					TestCutCommand = TestCutCommand & Str(CInt(TestOffsetY * ErMultiple * 10) / 10)
				Case "Y02"
					TestCutCommand = TestCutCommand & Str(CInt((TestOffsetY + CSng(Text2.Text)) * ErMultiple * 10) / 10)
			End Select
			
			TestCutCommand = TestCutCommand & VB.Right(Token(i), Len(Token(i)) - 3)
		Next 
		
		If VB.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then '1018****
			TestOffsetX = CSng(TestOffsetX - 1.0)
			TestOffsetY = CSng(TestOffsetY - 1.0)
		End If
	End Sub
	
	'*******************************************************************************
	'	プロシージャ名	:	MakeRectangle
	'
	'	機能			:	矩形描画コマンド生成
	'
	'*******************************************************************************
	Private Sub MakeRectangle()
		
		Dim TXP1(4) As Single
		Dim TXP2(4) As Single
		Dim i As Short
		Dim n As Short
		Dim Token() As String
		
		ReDim Token(20)
		
		' Corners run from (x+w, y) to (x+w, y+h), (x, y+h) and back to the start (x, y).
		TXP1(0) = TestOffsetX + CSng(Text1.Text)
		TXP2(0) = TestOffsetY
		
		TXP1(1) = TestOffsetX + CSng(Text1.Text)
		TXP2(1) = TestOffsetY + CSng(Text2.Text)
		
		TXP1(2) = TestOffsetX
		TXP2(2) = TestOffsetY + CSng(Text2.Text)
		
		TXP1(3) = TestOffsetX
		TXP2(3) = TestOffsetY
		
		
		' The cfs shift moves the corners and the offsets by 1 before scaling.
		If VB.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then '0508****
			For i = 0 To 3
				TXP1(i) = CSng(TXP1(i) + 1.0)
				TXP2(i) = CSng(TXP2(i) + 1.0)
			Next 
			TestOffsetX = CSng(TestOffsetX + 1.0)
			TestOffsetY = CSng(TestOffsetY + 1.0)
		End If
		
		
		' The start point comes from the LINESTART template through the SX1 and SY1 placeholders,
		' then each corner is appended as an x,y, pair.
		GetToken(CFGFileData.Command.LINESTART, "%", Token, n)
		TestCutCommand = Token(0)
		
		For i = 1 To n - 1
			Select Case VB.Left(Token(i), 3)
				Case "SX1"
					TestCutCommand = TestCutCommand & CStr(Int(TestOffsetX * ErMultiple * 10) / 10)
				Case "SY1"
					TestCutCommand = TestCutCommand & CStr(Int(TestOffsetY * ErMultiple * 10) / 10)
			End Select
			
			TestCutCommand = TestCutCommand & VB.Right(Token(i), Len(Token(i)) - 3)
		Next 
		
		
		For i = 0 To 3
			TestCutCommand = TestCutCommand & CStr(Int(TXP1(i) * ErMultiple * 10) / 10) & ","
			TestCutCommand = TestCutCommand & CStr(Int(TXP2(i) * ErMultiple * 10) / 10) & ","
		Next 
		' The final comma is replaced by a semicolon. Example with offsets 0,0, width 10, length
		' 5, ErMultiple 1 and no shift: the tail reads 10,0,10,5,0,5,0,0;
		TestCutCommand = VB.Left(TestCutCommand, Len(TestCutCommand) - 1) & ";"
		
		Exit Sub
		
	End Sub
End Class
