' Prints the current drawing through the PrintDocument of the main window's shared print dialog.
' On load the form attaches pd_PrintPage to that document, saves the current drawing target
' EDrawObj, and shows the printer, paper and orientation. On close it restores the target,
' reapplies its graphics and detaches the handler. Preview and Print both rely on the three scale
' options. pd_PrintPage redirects the shared drawing globals to the page, gets a scale from
' PrintRituSettei, redraws through Dataread2.MreadView, and then draws a paper outline with
' WK_Box_print.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Friend Class PrintFrm
	Inherits System.Windows.Forms.Form
	'バッファ用オブジェクト
	Private ObjectBuf As Object

	'印刷予定用紙名(印刷ダイアログで指定された用紙名を参照する)
	Public PaperName As String
	Private Sub CancelCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelCommand.Click
		Me.Close()
	End Sub

	Private Sub PrintFrm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Text = My.Resources.str1266
		If IsNothing(MDIForm1.ComD1Print.Document) Then
			MDIForm1.ComD1Print.Document = New Drawing.Printing.PrintDocument 'インスタンス生成
		End If
		' Added on every load and removed in FormClosed. Without that pairing, each reopening
		' would attach another handler and the drawing would be rendered once per handler on every
		' page.
		AddHandler MDIForm1.ComD1Print.Document.PrintPage, AddressOf pd_PrintPage 'EventHandlerの設定
		ObjectBuf = EDrawObj 'オブジェクトバッファに格納
		PrinterNameLabel.Text = MDIForm1.ComD1Print.PrinterSettings.PrinterName 'プリンタ名を表示
		' Mono never fills PrintableArea (it stays empty, so nothing of the drawing would print):
		' there the whole page stands for it.
		With MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings
			' PrintableArea has no setter, so the private field is written by reflection.
			If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso .PrintableArea.IsEmpty Then GetType(PageSettings).GetField("printableArea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings, CType(.Bounds, RectangleF))
		End With

		'標準用紙名を取得
		PaperName = MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.PaperName

		'カスタム用紙名がセットされた場合はPaperSize.PaperNameが""になるため
		If PaperName = "" Then
			'紙サイズ表示
			PaperSizeLabel.Text = (VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Width * 25.4 / 100), 7)) & " X " & (VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PaperSize.Height * 25.4 / 100), 7))
		Else
			PaperSizeLabel.Text = PaperName
		End If

		If MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.Landscape = False Then
			'用紙方向表示
			PaperDirectionLabel.Text = My.Resources.str1320
		Else
			PaperDirectionLabel.Text = My.Resources.str1321
		End If
	End Sub

	Private Sub PrintFrm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		EDrawObj = ObjectBuf 'オブジェクトをバッファから取り戻す
		SetObjectGraphics(EDrawObj) 'グラフィックスを再設定
		RemoveHandler MDIForm1.ComD1Print.Document.PrintPage, AddressOf pd_PrintPage 'EventHandlerの設定解除
	End Sub
	''' <summary>
	''' SetPrintType receives 0, 1 or 2 to match the actual-size, object and full-paper options; if
	''' no option is checked, no type is set before showing.
	''' </summary>
	Private Sub PreviewCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PreviewCommand.Click

		If ActualOption.Checked = True Then 'もし実スケールの選択なら
			PreviewForm.SetPrintType(0)

		ElseIf ObjectOption.Checked = True Then '対象オブジェクトの選択なら
			PreviewForm.SetPrintType(1)

		ElseIf AllOption.Checked = True Then '全体なら
			PreviewForm.SetPrintType(2)

		End If

		PreviewForm.Show()

	End Sub
	Private Sub PrintCommand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PrintCommand.Click
		' StandardPrintController prints without the default progress dialog.
		MDIForm1.ComD1Print.Document.PrintController = New Printing.StandardPrintController 'コントローラにデフォルト(標準出力)を設定
		MDIForm1.ComD1Print.Document.DocumentName = My.Application.Info.AssemblyName 'タイル名を設定

		MDIForm1.ComD1Print.Document.Print() '印刷開始
		' Print() runs synchronously, so the page is finished before closing triggers FormClosed,
		' which restores EDrawObj and detaches pd_PrintPage.
		Me.Close() 'フォームを閉じる
	End Sub
	Private Sub pd_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

		' The sender is the PrintDocument; making it and the page Graphics the current targets
		' sends every shared drawing routine to the printed page.
		EDrawObj = sender 'イベントソースをCurrentにしてしまう
		EDrawObjGraphic = e.Graphics 'EventArgsを元にグラフィックスを参照

		If ActualOption.Checked = True Then '実寸の選択なら

			SsRitu = 1
		ElseIf ObjectOption.Checked = True Then   '対象オブジェクトの選択なら
			Dim Nwkritu As Single
			SeekMinimam()
			' The extent found after SeekMinimam gets a margin of 5 and is fitted to the page.
			' Kitenx is then set so the minimum lands 5 units in, for example EsMinix 20 with
			' SsRitu 2 gives -10 + 5 = -5.
			Dim Holy As Single = ((EsMaxx - EsMinix) + 5) '印刷エリアの横を計算
			Dim Hate As Single = ((EsMaxy - EsMiniy) + 5) '印刷エリアの縦を計算
			Nwkritu = PrintRituSettei(Holy, Hate)
			M_main.jele3(debug_m.Eizumenid).NowRitu = Nwkritu
			SsRitu = Nwkritu
			SelectGosa = 2 * SsRitu
			M_main.jele3(debug_m.Eizumenid).Kitenx = (-EsMinix / SsRitu) + 5		'印刷の先頭位置合わせ
			M_main.jele3(debug_m.Eizumenid).Kiteny = (-EsMiniy / SsRitu) + 5


		ElseIf AllOption.Checked = True Then '用紙一杯の選択なら
			Dim Wk_rate As Single
			Dim Holy As Single
			Dim Hate As Single
			' WK_Flag 0 means no paper mask is set. The user's width and height plus 50 are fitted
			' instead, for example 400 x 300 becomes 450 x 350.
			If M_main.jele3(debug_m.Eizumenid).WK_Flag = 0 Then '用紙の範囲も確定してない場合
				If ErUserWidth <> 0 And ErUserHeight <> 0 Then '入力値が正しい場合


					Holy = (ErUserWidth + 50) '印刷エリアの横を計算(+**ミリは印刷枠の余地)
					Hate = (ErUserHeight + 50) '印刷エリアの縦を計算
					Wk_rate = PrintRituSettei(Holy, Hate)
				Else
					' A zero width or height leaves this page without the drawing, and the scale
					' is not changed.
					MsgBox(My.Resources.str1132)
					Exit Sub
				End If
			Else '用紙マスクは設定されてる場合
				Wk_rate = PrintRituSettei(M_main.jele3(debug_m.Eizumenid).WK_HL, M_main.jele3(debug_m.Eizumenid).WK_VR)

			End If
			M_main.jele3(debug_m.Eizumenid).NowRitu = Wk_rate
			SsRitu = Wk_rate
			SelectGosa = 2 * SsRitu
			M_main.jele3(debug_m.Eizumenid).Kitenx = 10
			M_main.jele3(debug_m.Eizumenid).Kiteny = 8

		End If

		Dataread2.MreadView(Eizumenid, SsRitu) 'プリント開始
		WK_Box_print() '印刷用下書き枠

	End Sub

	''' <summary>
	''' Returns the larger of the two ratios of zone to printable size, rounded up to hundredths.
	''' Every branch yields that larger ratio. Example: a printable area of 800 x 1050 hundredths of
	''' an inch gives 198.2 x 262.7 mm. A zone of 400 x 300 then gives ratios 2.018 and 1.142, and
	''' (2.018 + 0.009) * 100 stored in a Short is 203, so the result is 2.03.
	''' </summary>
	Function PrintRituSettei(ByRef Holyzone As Single, ByRef Verticale As Single) As Single
		' An error here, such as a ratio too large for the Short, shows a message and returns the
		' current SsRitu.
		On Error GoTo L0
		Dim Printjiku_x, Printjiku_y As Single
		' PrintableArea is in hundredths of an inch, so * 25.4 / 100 gives millimetres. The text
		' is cut to 7 characters before conversion, and margins of 5 and 4 mm are then taken off.
		Printjiku_x = CDbl((VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PrintableArea.Width * 25.4 / 100), 7))) - 5 '印刷エリアの横を計算
		Printjiku_y = CDbl((VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PrintableArea.Height * 25.4 / 100), 7))) - 4 '印刷エリアの縦を計算
		Dim Ritu As Short
		If Holyzone / Printjiku_x < 1 Then '縮小画面ならば

			If Verticale / Printjiku_y < 1 Then

				If Holyzone / Printjiku_x > Verticale / Printjiku_y Then '横のほうが長ければ
					Ritu = CDbl((Holyzone / Printjiku_x + 0.009) * 100)
					PrintRituSettei = Ritu / 100
				Else
					Ritu = CDbl((Verticale / Printjiku_y + 0.009) * 100)
					PrintRituSettei = Ritu / 100
				End If
			Else
				Ritu = CDbl((Verticale / Printjiku_y + 0.009) * 100)
				PrintRituSettei = Ritu / 100
			End If
		Else
			If Holyzone / Printjiku_x > Verticale / Printjiku_y Then '横のほうが長ければ
				Ritu = CDbl((Holyzone / Printjiku_x + 0.009) * 100)
			Else
				Ritu = CDbl((Verticale / Printjiku_y + 0.009) * 100)
			End If
			PrintRituSettei = Ritu / 100
		End If
		Exit Function
L0:
		MsgBox(My.Resources.str1145)
		PrintRituSettei = SsRitu
	End Function

	Private Sub WK_Box_print()
		Dim FullSize As Boolean
		On Error GoTo L0


		Dim Bukai_High, Bukai_Wide As Single
		Dim PrintHL As Single = CDbl((VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PrintableArea.Width * 25.4 / 100), 7)))
		Dim PrintVR As Single = CDbl((VB.Left(CStr(MDIForm1.ComD1Print.PrinterSettings.DefaultPageSettings.PrintableArea.Height * 25.4 / 100), 7)))
		Dim PrintColorCode As Integer

		Dim Wkfm As Form1 = UNewfig(Eizumenid)
		If M_main.jele3(debug_m.Eizumenid).WK_Flag <> 0 Then '用紙のマスク表示がされている場合
			' Mask or user sizes are divided by the scale to get page millimetres, for example 400
			' / 2.03 ≈ 197 mm; a blue outline marks a mask and a lime one marks the user size.
			Bukai_High = M_main.jele3(debug_m.Eizumenid).WK_HL / SsRitu
			Bukai_Wide = M_main.jele3(debug_m.Eizumenid).WK_VR / SsRitu
			PrintColorCode = ColorTranslator.ToOle(Color.Blue)

		Else
			Bukai_High = ErUserWidth / SsRitu
			Bukai_Wide = ErUserHeight / SsRitu
			PrintColorCode = ColorTranslator.ToOle(Color.Lime)

		End If
		If FullSize = True Then '用紙の最大化指定の場合、全体のスケールに合わせて色を変更するメカなのだ
			PrintColorCode = ColorTranslator.ToOle(CType(Draw_m.EDrawObj.BackColor, Color))
		End If

		Dim X, Y As Single
		Dim W, H As Single
		Dim PrintX, PrintY As Single
		'適正位置計算
		X = M_main.jele3(Eizumenid).Kitenx
		' Y is the frame's bottom edge measured down from the top of the page: the rectangle is
		' drawn from Y - height. For example, a PrintVR of 266.7 and a Kiteny of 8 give a Y of
		' 258.7.
		Y = PrintVR - M_main.jele3(Eizumenid).Kiteny
		If M_main.jele3(Eizumenid).WK_Flag = 1 Then  '用紙マスクが長円なら
			EDrawObjGraphic.DrawEllipse(New Pen(ColorTranslator.FromOle(PrintColorCode)), CSng(VB6Compatibility.ToPixelsX(X, VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsY((Y - Bukai_High), VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsX(Bukai_High, VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsY(Bukai_High, VB6Compatibility.ScaleMode.Millimeters)))

		Else

			Dim BMP_HL, BMP_VR As Single
			' The drawing window's client size in millimetres bounds the frame. Frames that reach
			' far past it are capped at twice that size so that the rectangle stays near the page.
			BMP_HL = VB6Compatibility.FromPixelsX(Wkfm.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters)
			BMP_VR = VB6Compatibility.FromPixelsY(Wkfm.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)


			If X < 0 And (X + Bukai_High) > (BMP_HL * 5) Then
				W = BMP_HL * 2
				PrintX = -5
			ElseIf X > 0 And (X + Bukai_High) > (BMP_HL * 5) Then
				PrintX = M_main.jele3(Eizumenid).Kitenx
				W = BMP_HL * 2
			ElseIf X < 0 And (X + Bukai_High) < (BMP_HL * 5) Then
				PrintX = -5
				' When the frame ends left of -5, the width is held at 1 instead of going
				' negative.
				If (Bukai_High + (X + 5)) < 0 Then
					W = 1
				Else
					W = Bukai_High + (X + 5)
				End If

			Else
				PrintX = M_main.jele3(Eizumenid).Kitenx '適正位置計算
				W = Bukai_High
			End If

			If Y < 0 And (Y + Bukai_Wide) > (BMP_VR) Then
				H = BMP_VR * 2
				PrintY = BMP_VR + 5
			ElseIf Y > 0 And (Y - Bukai_Wide) < 0 Then
				PrintY = Y
				If Y > PrintVR Then
					PrintY = PrintVR + 10

				End If

				H = PrintY + PrintVR + 10
			ElseIf Y > 1000 And (Y - Bukai_Wide) < (BMP_VR) Then
				PrintY = PrintVR + 10
				H = Bukai_Wide - (Y - PrintY)
			Else
				PrintY = PrintVR - M_main.jele3(Eizumenid).Kiteny '適正位置計算
				H = Bukai_Wide
			End If

			EDrawObjGraphic.DrawRectangle(New Pen(ColorTranslator.FromOle(PrintColorCode)), CSng(VB6Compatibility.ToPixelsX(PrintX, VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsY((PrintY - H), VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsX(W, VB6Compatibility.ScaleMode.Millimeters)), CSng(VB6Compatibility.ToPixelsY(H, VB6Compatibility.ScaleMode.Millimeters)))
		End If
		Wkfm = Nothing

		Exit Sub

' Any error drops the outline silently, unlike PrintRituSettei, which shows a message.
L0:
	End Sub

End Class
