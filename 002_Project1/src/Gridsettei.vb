''' <summary>
''' Edits the grid settings of the jele3 entry selected by Eizumenid: two spans in Text1 and Text2
''' and two flags in Check1 and Check2. Load copies the stored values into the controls, the check
''' handlers keep the two flags consistent, and OK checks the input and writes it back before
''' closing. Spans are written only when both are positive, and with either box checked a
''' non-positive span keeps the form open. Cancel closes without writing anything. The text boxes
''' select all their text on entry and replace unparsable text with 0 when focus leaves.
''' </summary>
Friend Class Gridsettei
	
	'有効チェック
	Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
		' Clearing the enable box also clears the display box, so display is never left on without
		' enable.
		If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
	End Sub
	
	'表示チェック
	Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
		' Checking display forces enable on, so with the handler above a checked Check2 always
		' comes with a checked Check1.
		If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then Check1.CheckState = System.Windows.Forms.CheckState.Checked
	End Sub
	
	'OK
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim x As Single
		Dim y As Single
		
		' A CSng failure on non-numeric text jumps to L0, which shows the message and leaves the
		' form open with nothing stored.
		On Error GoTo L0
		
		' Empty text counts as 0, which then fails the positive-span test below.
		If Text1.Text = "" Then
			x = 0
		Else
			x = CSng(Text1.Text)
		End If
		
		If Text2.Text = "" Then
			y = 0
		Else
			y = CSng(Text2.Text)
		End If
		
		
		
		' Both spans must be positive to be stored; for example 10 and 0 goes to the Else branch
		' and the old spans are kept.
		If x > 0 And y > 0 Then
			jele3(Eizumenid).Grid_ONOFF = CBool(Check2.CheckState)
			jele3(Eizumenid).Grid_Ctl = CBool(Check1.CheckState)
			jele3(Eizumenid).G_SpanX = x
			jele3(Eizumenid).G_SpanY = y
		Else
			
			' Or on the two states is nonzero if either box is checked or indeterminate, and only
			' then does a bad span block closing.
			If (Check1.CheckState Or Check2.CheckState) <> 0 Then
			
				MsgBox(My.Resources.Resources.str1079)
				
				' Focus goes to the first offending box: Text1 if x is not positive, otherwise
				' Text2.
				If x <= 0 Then
					Text1.Focus()
				Else
					Text2.Focus()
				End If
				
				Exit Sub
			End If
			' With both boxes clear, the flags are saved as off while the stored spans stay
			' unchanged.
			jele3(Eizumenid).Grid_ONOFF = CBool(Check2.CheckState)
			jele3(Eizumenid).Grid_Ctl = CBool(Check1.CheckState)
		End If
		Me.Close()
		
		Exit Sub
L0: 
		MsgBox(My.Resources.Resources.str1079) 'エラーに数値以外の文字があります。
		
	End Sub
	
	'ｷｬﾝｾﾙ
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		Me.Close()
	End Sub
	
	Private Sub Gridsettei_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Text1、Text2、のクリック全選択フラグをクリア
		bClickAllSelectFlag_Text1 = False
		' Both flags start cleared so a leftover value cannot cause a select-all on the first
		' click.
		bClickAllSelectFlag_Text2 = False
		
		Me.Text = My.Resources.Resources.str0460 'グリッド表示
		
		Check1.Text = My.Resources.Resources.str0461 '有効チェック
		Check2.Text = My.Resources.Resources.str0462 '表示チェック
		Command2.Text = My.Resources.Resources.str0307 'ｷｬﾝｾﾙ
		
		Text1.Text = CStr(jele3(Eizumenid).G_SpanX)
		Text2.Text = CStr(jele3(Eizumenid).G_SpanY)
		' CInt(True) is -1, so Abs turns it into 1, which is Checked; False gives 0, which is
		' Unchecked.
		Check1.CheckState = System.Math.Abs(CInt(jele3(Eizumenid).Grid_Ctl))
		Check2.CheckState = System.Math.Abs(CInt(jele3(Eizumenid).Grid_ONOFF))
		
		'位置決定
		Call FormMove(Me)
		
		Me.ActiveControl = Text1
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		Dim bTextCehckFlag As Boolean
		Dim sValue As Short
		
		If Text1.Text = "" Then Exit Sub
		
		' 判定フラグを初期化
		bTextCehckFlag = True
		
		' 文字が整数値に変換できなければエラー
		bTextCehckFlag = Short.TryParse(Text1.Text, sValue)
		
		' 負の数が入力された場合
		If bTextCehckFlag And sValue < 0 Then
			' 判定フラグを格納
			bTextCehckFlag = False
		End If
		
		If bTextCehckFlag = False Then
		End If
	End Sub
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		' テキスト全選択
		Text1.SelectAll()
		
		' マウスのボタンが押されているか判断する
		If System.Windows.Forms.Control.MouseButtons <> System.Windows.Forms.MouseButtons.None Then
			' Set only when focus arrives by mouse, so the MouseDown handler repeats the
			' select-all; keyboard entry leaves it false.
			bClickAllSelectFlag_Text1 = True
		End If
	End Sub
	Dim bClickAllSelectFlag_Text1 As Boolean
	Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
		' カーソル位置に文字があると、マウスアップで選択状態が解除されるため、マウスダウンでテキスト全選択
		
		' TextBoxへのクリックか判断する
		If bClickAllSelectFlag_Text1 = True Then
			' テキスト全選択
			Text1.SelectAll()
			
			' フラグを元に戻す
			bClickAllSelectFlag_Text1 = False
		End If
	End Sub
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		' Empty or non-numeric text becomes "0" on leaving, so OK then sees a zero span rather
		' than a conversion error.
		Dim sValue As Single
		
		' 文字列が実数値に変換できなければエラー
		If Single.TryParse(Text1.Text, sValue) = False Then
			' 数字で表示するタイプの入力欄の内容が数字で無い場合は、
			' フォーカスが外れたら入力欄を自動的に0にする
			Text1.Text = "0"
		End If
	End Sub
	
	Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
		Dim bTextCehckFlag As Boolean
		Dim sValue As Short
		
		If Text2.Text = "" Then Exit Sub
		
		' 判定フラグを初期化
		bTextCehckFlag = True
		
		' 文字が整数値に変換できなければエラー
		bTextCehckFlag = Short.TryParse(Text2.Text, sValue)
		
		' 負の数が入力された場合
		If bTextCehckFlag And sValue < 0 Then
			' 判定フラグを格納
			bTextCehckFlag = False
		End If
		
		If bTextCehckFlag = False Then
		End If
	End Sub
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		' テキスト全選択
		Text2.SelectAll()
		
		' マウスのボタンが押されているか判断する
		If System.Windows.Forms.Control.MouseButtons <> System.Windows.Forms.MouseButtons.None Then
			' Same mouse-entry flag as for Text1, consumed by Text2_MouseDown.
			bClickAllSelectFlag_Text2 = True
		End If
	End Sub
	Dim bClickAllSelectFlag_Text2 As Boolean
	Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseDown
		' カーソル位置に文字があると、マウスアップで選択状態が解除されるため、マウスダウンでテキスト全選択
		
		' TextBoxへのクリックか判断する
		If bClickAllSelectFlag_Text2 = True Then
			' テキスト全選択
			Text2.SelectAll()
			
			' フラグを元に戻す
			bClickAllSelectFlag_Text2 = False
		End If
	End Sub
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		' As with Text1, unparsable text, including empty text, becomes "0" when focus leaves.
		Dim sValue As Single
		
		' 文字列が実数値に変換できなければエラー
		If Single.TryParse(Text2.Text, sValue) = False Then
			' 数字で表示するタイプの入力欄の内容が数字で無い場合は、
			' フォーカスが外れたら入力欄を自動的に0にする
			Text2.Text = "0"
		End If
	End Sub
End Class
