' Edits the four offset globals (ErHenshinZengo, ErHenshinSayu and their Low pair) in a dialog,
' and can plot a small test figure using either pair. On load, the globals fill the text boxes. OK
' runs CheckParam on both pairs and only then copies the rounded box values back to the globals.
' Each test button validates its own pair into the r fields, copies the fixed master segments into
' rPlotArray, shifts them with TestHoseiZahyo and sends them through PlotPattern. CheckParam must
' run before TestHoseiZahyo, because the shift reads the r fields that CheckParam fills, not the
' text boxes.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class HenshinSet
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' One point of a test segment, in the pattern's own units, before PlotCommand scales it by
	''' ErMultiple.
	''' </summary>
	Private Structure ZAHYO
		Dim X As Single
		Dim Y As Single
	End Structure
	
	''' <summary>
	''' Set when a box gains focus while a mouse button is down, so the MouseDown handler for that
	''' click does the SelectAll; there is one flag per box.
	''' </summary>
	Private bClickAllSelectFlag_ZengoText As Boolean
	Private bClickAllSelectFlag_SayuText As Boolean
	Private bClickAllSelectFlag_ZengoLowText As Boolean
	Private bClickAllSelectFlag_SayuLowText As Boolean
	''' <summary>
	''' Eight segments in rows 0 to 7: column 0 is the start point and column 1 the end point. Row 8
	''' and column 2 are never filled. Set on load by SetMasterZahyo and never shifted.
	''' </summary>
	Private rMasterArray(8, 2) As ZAHYO
	''' <summary>
	''' Working copy refilled from rMasterArray before each test, so offsets from earlier tests
	''' never accumulate.
	''' </summary>
	Private rPlotArray(8, 2) As ZAHYO
	
	''' <summary>
	''' Rounded values stored by CheckParam; TestHoseiZahyo reads these rather than the text boxes.
	''' </summary>
	Private rHenshinZengo As Single
	Private rHenshinSayu As Single
	
	Private rHenshinZengoLow As Single
	Private rHenshinSayuLow As Single
	
	Private lTestCounter As Integer
	
	Private fNo As Integer
	Private Sub CancelBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelBtn.Click
		Me.Close()
		
	End Sub
	
	Private Sub HenshinSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Me.Text = My.Resources.str0490
		Label1.Text = My.Resources.str0491
		Label2.Text = My.Resources.str0492
		Label10.Text = My.Resources.str0491
		Label11.Text = My.Resources.str0492
		Label3.Text = My.Resources.str0493
		Label4.Text = My.Resources.str0494
		Label5.Text = My.Resources.str0495
		Label6.Text = My.Resources.str0496
		Label9.Text = My.Resources.str0497
		
		Frame1.Text = My.Resources.str0621
		Frame2.Text = My.Resources.str0622
		
		CancelBtn.Text = My.Resources.str0307
		
		'テストカット
		TestBtn.Text = My.Resources.str0328
		TestLowBtn.Text = My.Resources.str0328
		
		'フォームセントリング
		Me.SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
		
		ZengoText.Text = CStr(ErHenshinZengo)
		SayuText.Text = CStr(ErHenshinSayu)
		' CStr of zero gives "0", so a zero value is shown as "0.00" instead; nonzero values
		' appear exactly as CStr formats them.
		If ErHenshinZengo = 0 Then ZengoText.Text = "0.00"
		If ErHenshinSayu = 0 Then SayuText.Text = "0.00"

		ZengoLowText.Text = CStr(ErHenshinZengoLow)
		SayuLowText.Text = CStr(ErHenshinSayuLow)
		If ErHenshinZengoLow = 0 Then ZengoLowText.Text = "0.00"
		If ErHenshinSayuLow = 0 Then SayuLowText.Text = "0.00"
		

		SetMasterZahyo()
		
		bClickAllSelectFlag_ZengoText = False
		bClickAllSelectFlag_SayuText = False
		bClickAllSelectFlag_ZengoLowText = False
		bClickAllSelectFlag_SayuLowText = False
		
	End Sub
	
	Private Sub OKBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkBtn.Click
		
		' Mode 3 checks both pairs and rewrites each box with its rounded value, so the CSng calls
		' below read already rounded text. On any failure the dialog stays open with the bad box
		' focused.
		If CheckParam(3) = False Then Exit Sub
		
		ErHenshinZengo = CSng(ZengoText.Text)
		ErHenshinSayu = CSng(SayuText.Text)
		
		ErHenshinZengoLow = CSng(ZengoLowText.Text)
		ErHenshinSayuLow = CSng(SayuLowText.Text)
		
		Me.Close()
		
	End Sub
	
	Private Sub SayuLowText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SayuLowText.Enter
		' Keyboard entry (no button held) selects at once. After a click, selection is left to
		' MouseDown via the flag.
		If System.Windows.Forms.Control.MouseButtons = 0 Then
			SayuLowText.SelectAll()
		Else
			bClickAllSelectFlag_SayuLowText = True
		End If
		
	End Sub
	
	Private Sub SayuLowText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SayuLowText.MouseDown
		' Only the first MouseDown after entering by click selects all; clearing the flag lets
		' later clicks place the caret normally.
		If bClickAllSelectFlag_SayuLowText = True Then
			SayuLowText.SelectAll()
			bClickAllSelectFlag_SayuLowText = False
		End If
		
	End Sub
	
	Private Sub SayuText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SayuText.Enter
		If System.Windows.Forms.Control.MouseButtons = 0 Then
			SayuText.SelectAll()
		Else
			bClickAllSelectFlag_SayuText = True
		End If
		
	End Sub
	
	Private Sub SayuText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SayuText.MouseDown
		If bClickAllSelectFlag_SayuText = True Then
			SayuText.SelectAll()
			bClickAllSelectFlag_SayuText = False
		End If
		
	End Sub
	
	Private Sub TestBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TestBtn.Click
		Dim i As Integer
		
		'チェック
		If CheckParam(1) = False Then Exit Sub
		
		
		' A pattern is plotted only when the current drawing entry has nonzero MaterialNo and
		' AtsusaNo; otherwise a message is shown and nothing is sent.
		If (Etmemory(Eizumenid).MaterialNo = 0) Or (Etmemory(Eizumenid).AtsusaNo = 0) Then
			MsgBox(My.Resources.str1094)
			Exit Sub
		End If
	
		
		' Rows 0 to 7 only, matching the rows SetMasterZahyo fills and PlotCommand sends.
		For i = 0 To 7
			'セット
			rPlotArray(i, 0).X = rMasterArray(i, 0).X
			rPlotArray(i, 0).Y = rMasterArray(i, 0).Y
			rPlotArray(i, 1).X = rMasterArray(i, 1).X
			rPlotArray(i, 1).Y = rMasterArray(i, 1).Y
		Next 
		
		' Argument 1 selects the upper pair for the shift and, in PlotPattern, the entries whose
		' EiTool value equals 1.
		TestHoseiZahyo((1))
		PlotPattern((1))
		
	End Sub
	
	''' <summary>
	''' Same steps as TestBtn_Click, but with the Low pair, mode 2 validation and tool value 2.
	''' </summary>
	Private Sub TestLowBtn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TestLowBtn.Click
		Dim i As Integer
		
		'チェック
		If CheckParam(2) = False Then Exit Sub
		
		
		If (Etmemory(Eizumenid).MaterialNo = 0) Or (Etmemory(Eizumenid).AtsusaNo = 0) Then
			MsgBox(My.Resources.str1094)
			Exit Sub
		End If
	
		
		For i = 0 To 7
			'セット
			rPlotArray(i, 0).X = rMasterArray(i, 0).X
			rPlotArray(i, 0).Y = rMasterArray(i, 0).Y
			rPlotArray(i, 1).X = rMasterArray(i, 1).X
			rPlotArray(i, 1).Y = rMasterArray(i, 1).Y
		Next 
		
		TestHoseiZahyo((2))
		PlotPattern((2))
		
	End Sub
	
	Private Sub ZengoLowText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZengoLowText.Enter
		If System.Windows.Forms.Control.MouseButtons = 0 Then
			ZengoLowText.SelectAll()
		Else
			bClickAllSelectFlag_ZengoLowText = True
		End If
		
	End Sub
	
	Private Sub ZengoLowText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZengoLowText.MouseDown
		If bClickAllSelectFlag_ZengoLowText = True Then
			ZengoLowText.SelectAll()
			bClickAllSelectFlag_ZengoLowText = False
		End If
		
	End Sub
	
	Private Sub ZengoText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ZengoText.Enter
		If System.Windows.Forms.Control.MouseButtons = 0 Then
			ZengoText.SelectAll()
		Else
			bClickAllSelectFlag_ZengoText = True
		End If
		
	End Sub
	
	Private Sub ZengoText_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ZengoText.MouseDown
		If bClickAllSelectFlag_ZengoText = True Then
			ZengoText.SelectAll()
			bClickAllSelectFlag_ZengoText = False
		End If
		
	End Sub
	
	''' <summary>
	''' Mode 1 checks the ZengoText and SayuText pair, mode 2 the Low pair, and mode 3 both, in that
	''' box order. The first failing box gets a message and focus, and False is returned. Each
	''' passing value is rounded to hundredths, written back to its box and stored in its r field,
	''' so values from boxes checked before a failure are already stored.
	''' </summary>
	Private Function CheckParam(ByVal chk As Short) As Boolean
		
		Dim tmp As Single
		Dim iErr As Boolean
		
		On Error GoTo Trap_ERR
		
		CheckParam = False
		
		If chk = 1 Or chk = 3 Then
			
			'入力された値を取得
			tmp = CSng(ZengoText.Text)
			
			' iErr is set only by Trap_ERR and is not cleared again within the same call.
			If iErr = True Then
				MsgBox(My.Resources.str1095)
				ZengoText.Focus()
				Exit Function
			End If
			
			'小数点2位で丸める
			tmp = CShort(tmp * 100) / 100
			
			' CShort rounds to the nearest integer, halves to even: 0.126 becomes 12.6, then 13,
			' then 0.13. The limit is inclusive, so 0.5 and -0.5 pass while 0.51 fails.
			If System.Math.Abs(tmp) > 0.5 Then
				MsgBox(My.Resources.str1096)
				ZengoText.Focus()
				Exit Function
			End If
			
			' Writing the rounded value back means the OK handler reads the same two-decimal value
			' that was checked.
			ZengoText.Text = CStr(tmp)
			rHenshinZengo = tmp '小数点2位で保存
			
			'入力された値を取得
			tmp = CSng(SayuText.Text)
			
			If iErr = True Then
				MsgBox(My.Resources.str1097)
				SayuText.Focus()
				Exit Function
			End If
			
			'小数点2位で丸める
			tmp = CShort(tmp * 100) / 100
			
			If System.Math.Abs(tmp) > 0.5 Then
				MsgBox(My.Resources.str1096)
				SayuText.Focus()
				Exit Function
			End If
			
			SayuText.Text = CStr(tmp)
			rHenshinSayu = tmp '小数点2位で保存
		End If
		
		' Modes 2 and 3 both reach the Low pair; mode 1 skips it.
		If chk >= 2 Then
			
			'入力された値を取得
			tmp = CSng(ZengoLowText.Text)
			
			If iErr = True Then
				MsgBox(My.Resources.str1095)
				ZengoLowText.Focus()
				Exit Function
			End If
			
			'小数点2位で丸める
			tmp = CShort(tmp * 100) / 100
			
			If System.Math.Abs(tmp) > 0.5 Then
				MsgBox(My.Resources.str1096)
				ZengoLowText.Focus()
				Exit Function
			End If
			
			ZengoLowText.Text = CStr(tmp)
			rHenshinZengoLow = tmp '小数点2位で保存
			
			'入力された値を取得
			tmp = CSng(SayuLowText.Text)
			
			If iErr = True Then
				MsgBox(My.Resources.str1097)
				SayuLowText.Focus()
				Exit Function
			End If
			
			'小数点2位で丸める
			tmp = CShort(tmp * 100) / 100
			
			If System.Math.Abs(tmp) > 0.5 Then
				MsgBox(My.Resources.str1096)
				SayuLowText.Focus()
				Exit Function
			End If
			
			SayuLowText.Text = CStr(tmp)
			rHenshinSayuLow = tmp '小数点2位で保存
		End If
		
		CheckParam = True
		
		Exit Function
		
Trap_ERR: 
		
		' A type mismatch (error 13, text that CSng cannot read) or an overflow (error 6) is
		' resumed, and tmp keeps its earlier value. After a CSng error the iErr check right after
		' reports it. After a CShort overflow for an entry above 327.67, tmp stays above the limit
		' and the range check reports it. Any other error returns False with no message.
		If Err.Number = 13 Or Err.Number = 6 Then
			iErr = True
			Resume Next
		End If
		
		Exit Function
		
	End Function
	
	''' <summary>
	''' Segments 0 to 3 form two verticals at X 10 and X 30, running from Y 30 to Y 10, plus two
	''' horizontals at Y 25 that run from each vertical to X 20. Segments 4 to 7 are four arms of a
	''' cross, each ending at (60, 20).
	''' </summary>
	Private Sub SetMasterZahyo()
		
		rMasterArray(0, 0).X = 10
		rMasterArray(0, 0).Y = 30
		rMasterArray(0, 1).X = 10
		rMasterArray(0, 1).Y = 10
		rMasterArray(1, 0).X = 30
		rMasterArray(1, 0).Y = 30
		rMasterArray(1, 1).X = 30
		rMasterArray(1, 1).Y = 10
		
		rMasterArray(2, 0).X = 10
		rMasterArray(2, 0).Y = 25
		rMasterArray(2, 1).X = 20
		rMasterArray(2, 1).Y = 25
		rMasterArray(3, 0).X = 30
		rMasterArray(3, 0).Y = 25
		rMasterArray(3, 1).X = 20
		rMasterArray(3, 1).Y = 25
		
		rMasterArray(4, 0).X = 60
		rMasterArray(4, 0).Y = 10
		rMasterArray(4, 1).X = 60
		rMasterArray(4, 1).Y = 20
		rMasterArray(5, 0).X = 70
		rMasterArray(5, 0).Y = 20
		rMasterArray(5, 1).X = 60
		rMasterArray(5, 1).Y = 20
		
		rMasterArray(6, 0).X = 60
		rMasterArray(6, 0).Y = 30
		rMasterArray(6, 1).X = 60
		rMasterArray(6, 1).Y = 20
		rMasterArray(7, 0).X = 50
		rMasterArray(7, 0).Y = 20
		rMasterArray(7, 1).X = 60
		rMasterArray(7, 1).Y = 20
		
	End Sub
	
	''' <summary>
	''' Moves each whole segment, both endpoints equally: hz along the segment's own direction and
	''' hs across it, with a fixed sign per segment. Example with hz 0.1 and hs 0.2: segment 0,
	''' (10,30)-(10,10), becomes (9.8,30.1)-(9.8,10.1); segment 2, (10,25)-(20,25), becomes
	''' (9.9,24.8)-(19.9,24.8).
	''' </summary>
	Private Sub TestHoseiZahyo(ByVal no As Short)
		
		Dim hz, hs As Single
		' Any value other than 1 selects the Low pair.
		If no = 1 Then
			hz = rHenshinZengo
			hs = rHenshinSayu
		Else
			hz = rHenshinZengoLow
			hs = rHenshinSayuLow
		End If
		
		rPlotArray(0, 0).Y = rPlotArray(0, 0).Y + hz
		rPlotArray(0, 1).Y = rPlotArray(0, 1).Y + hz
		rPlotArray(1, 0).Y = rPlotArray(1, 0).Y + hz
		rPlotArray(1, 1).Y = rPlotArray(1, 1).Y + hz
		
		rPlotArray(2, 0).X = rPlotArray(2, 0).X - hz
		rPlotArray(2, 1).X = rPlotArray(2, 1).X - hz
		rPlotArray(3, 0).X = rPlotArray(3, 0).X + hz
		rPlotArray(3, 1).X = rPlotArray(3, 1).X + hz
		
		rPlotArray(4, 0).Y = rPlotArray(4, 0).Y - hz
		rPlotArray(4, 1).Y = rPlotArray(4, 1).Y - hz
		rPlotArray(5, 0).X = rPlotArray(5, 0).X + hz
		rPlotArray(5, 1).X = rPlotArray(5, 1).X + hz
		
		rPlotArray(6, 0).Y = rPlotArray(6, 0).Y + hz
		rPlotArray(6, 1).Y = rPlotArray(6, 1).Y + hz
		rPlotArray(7, 0).X = rPlotArray(7, 0).X - hz
		rPlotArray(7, 1).X = rPlotArray(7, 1).X - hz
		
		
		rPlotArray(0, 0).X = rPlotArray(0, 0).X - hs
		rPlotArray(0, 1).X = rPlotArray(0, 1).X - hs
		rPlotArray(1, 0).X = rPlotArray(1, 0).X - hs
		rPlotArray(1, 1).X = rPlotArray(1, 1).X - hs
		
		rPlotArray(2, 0).Y = rPlotArray(2, 0).Y - hs
		rPlotArray(2, 1).Y = rPlotArray(2, 1).Y - hs
		rPlotArray(3, 0).Y = rPlotArray(3, 0).Y + hs
		rPlotArray(3, 1).Y = rPlotArray(3, 1).Y + hs
		
		rPlotArray(4, 0).X = rPlotArray(4, 0).X + hs
		rPlotArray(4, 1).X = rPlotArray(4, 1).X + hs
		rPlotArray(5, 0).Y = rPlotArray(5, 0).Y + hs
		rPlotArray(5, 1).Y = rPlotArray(5, 1).Y + hs
		
		rPlotArray(6, 0).X = rPlotArray(6, 0).X - hs
		rPlotArray(6, 1).X = rPlotArray(6, 1).X - hs
		rPlotArray(7, 0).Y = rPlotArray(7, 0).Y - hs
		rPlotArray(7, 1).Y = rPlotArray(7, 1).Y - hs
		
	End Sub
	
	''' <summary>
	''' Walks NowCondition from index 0 until an entry has Press 0 or 100 entries have been read.
	''' Each entry whose EiTool(PenNo - 1) equals no has the test figure sent Number times, with
	''' CutCondSet called before each PlotCommand.
	''' </summary>
	Private Sub PlotPattern(ByVal no As Short)
		
		Dim cutno As Integer
		Dim i As Integer
		Dim toolno As Short
		Dim w As Boolean
		
		' A return of 1 means PortConfig or Scaling failed, and the routine leaves before dbOpen.
		If CutTestPrep() = 1 Then
			Exit Sub
		End If
		
		dbOpen()
		
		w = False
		ElNowToolNo = 0
		ElCounter = 0
		
		Do Until NowCondition(ElCounter).Press = 0
			
			toolno = NowCondition(ElCounter).PenNo
			
			' PenNo is treated as 1-based, so EiTool is indexed from 0.
			If EiTool(toolno - 1) = no Then
				
				'回数検索
				cutno = NowCondition(ElCounter).Number
				
				For i = 1 To cutno 'カット回数分
					
					Call CutCondSet() 'カット条件をセットする
					
					Call PlotCommand()
					
				Next 
				
				w = True
				
			End If
			
			ElCounter = ElCounter + 1
			
			' Caps the scan at index 99 when no entry with Press 0 is found.
			If ElCounter > 99 Then
				Exit Do
			End If
			
		Loop 
		
		' The end command goes out only if at least one entry matched; otherwise the user gets a
		' message. The port and database are closed in both cases.
		If w = True Then
			PlotCtrl(M_main.CFGFileData.Command.ENDCommand)
		Else
			MsgBox(My.Resources.str1230)
		End If
		
		PortClose()
		dbClose()
	End Sub
	
	''' <summary>
	''' Returns 0 when ready and 1 on failure. Here the port is closed only when Scaling fails after
	''' PortConfig has succeeded.
	''' </summary>
	Private Function CutTestPrep() As Short
		
		CutTestPrep = 1
		
		EfNoCutMinR = False
		EfNoCutPen = False
		EfAllPen = False
		ElNowToolNo = 0
		
		Call GetGDU() 'グリットデータ取得
		
		Call GetTypeStr()
		
		'ポート設定
		If PortConfig() = False Then
			Exit Function
		End If
		
		'パターンサイズチェック
		'テーブルサイズがオーバーの場合は終了
		If Scaling() = 0 Then
			PortClose()
			Exit Function
		End If
		
		'押さえ力指令送信
		sendStartPressCmd()
		
		CutTestPrep = 0
		
	End Function
	
	''' <summary>
	''' Builds one command per segment from the LINE template split on "%". buf(0) is copied as is.
	''' For each later token, its first three characters pick a coordinate of segment j, which is
	''' scaled by ErMultiple, rounded to one decimal and followed by the rest of the token.
	''' </summary>
	Private Sub PlotCommand()
		
		Dim i, j As Short
		Dim buf(20) As String
		
		Dim j_kugiri As Short
		
		For j = 0 To 7 'パターン行数
			
			Call GetToken(M_main.CFGFileData.Command.LINE, "%", buf, j_kugiri)
			EsComBuf = buf(0)
			
			For i = 1 To j_kugiri - 1
				
				Select Case VB.Left(buf(i), 3)
					Case "X01"
						' Example: X 10.13 with ErMultiple 2 gives CInt(202.6) = 203, then 20.3;
						' Str adds a leading space for a positive number, so " 20.3" is appended.
						EsComBuf = EsComBuf & Str(CInt(rPlotArray(j, 0).X * ErMultiple * 10) / 10)
					Case "X02"
						EsComBuf = EsComBuf & Str(CInt(rPlotArray(j, 1).X * ErMultiple * 10) / 10)
					Case "Y01"
						EsComBuf = EsComBuf & Str(CInt(rPlotArray(j, 0).Y * ErMultiple * 10) / 10)
					Case "Y02"
						EsComBuf = EsComBuf & Str(CInt(rPlotArray(j, 1).Y * ErMultiple * 10) / 10)
				End Select 
				
				' The first three characters are dropped even when they match no case, so such a
				' token adds only its remainder.
				EsComBuf = EsComBuf & VB.Right(buf(i), Len(buf(i)) - 3)
				
			Next 
			
			' Each segment's command is sent separately, giving eight PlotCtrl calls per
			' repetition.
			PlotCtrl(EsComBuf)
			
		Next 
		
	End Sub
End Class
