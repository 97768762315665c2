' Validates the single-cut Z depth typed on the condition form, then checks whether the cut plan
' fits within its limits. The Leave handler narrows the text, truncates it to the configured
' decimal step and clamps it between 0.1 and MakeCondWorkParam. It then stores it in
' MakeCond1timeZposParam, which CheckRepeatSetting divides into the remaining travel to count
' passes. Every rejection shows a message and returns False.
Partial Public Class MakeCondition
    Inherits System.Windows.Forms.Form

	Private Sub MakeCond1timeZ_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeCond1timeZpos_Text.Leave
		Dim CurPosStr As String
		Dim defText As String = MakeCond1timeZposParam
		Dim workMax As Single = 0.1
		Dim defMax As Single = MakeCondWorkParam
		Dim defMin As Single = 0.1

		' An unset or out-of-range stored value falls back to 0.1 as the text restored on
		' non-numeric input.
		If defText Is Nothing Then
			defText = workMax
		End If
		Dim ovFlg As Boolean
		If Not CondSet.checkParam(Val(defText), defMax, defMin, ovFlg) Then
			defText = workMax
		End If

		CurPosStr = MakeCond1timeZpos_Text.Text
		' Full-width digits typed under Japanese input are narrowed so IsNumeric and CDbl accept
		' them.
		If AppLang = "JP" Then _
		CurPosStr = StrConv(CurPosStr, VbStrConv.Narrow, 0)

		If Not IsNumeric(CurPosStr) Then
			MakeCond1timeZpos_Text.Text = defText
			Exit Sub
		End If

		'DecimalPoint考慮
		Dim dec_ As Short = CFGFileData.Config.WorkThicknessParam.DecimalPoint
		Dim tmp As Single
		tmp = CDbl(CurPosStr)
		' DecimalPoint acts as a multiplier; with 100, 1.237 becomes 123.7, floors to 123, then
		' 1.23.
		tmp = tmp * dec_
		tmp = Math.Floor(tmp)
		tmp = tmp / dec_
		CurPosStr = tmp.ToString
		MakeCond1timeZpos_Text.Text = CurPosStr

		If Not CondSet.checkParam(CDbl(CurPosStr), defMax, defMin, ovFlg) Then
			' ovFlg from checkParam picks which bound replaces the text.
			If ovFlg Then
				MakeCond1timeZpos_Text.Text = defMax
			Else
				MakeCond1timeZpos_Text.Text = defMin
			End If
		End If

		MakeCond1timeZposParam = CSng(MakeCond1timeZpos_Text.Text)

		Exit Sub

	End Sub


	Private Function CheckRepeatSetting() As Boolean
		Dim str As String = ""
		Dim mazmov As Single
		mazmov = MakeCondZposParam * -1

		If MakeCondMarkoffParam <> 0 Then
			' Remaining travel is the work value minus the mark-off and the negated Z position.
			mazmov = MakeCondWorkParam - (MakeCondMarkoffParam + MakeCondZposParam * -1)
		Else
			mazmov = MakeCondWorkParam - MakeCondZposParam * -1
		End If
		If MakeCondTimes_button.Checked Then		'複数回切込み
			If (Math.Abs(mazmov / MakeCondRepeatCutParam) < 0.1) Then
				If INIFileData.Plotter.ZPosSetMethod = 1 Then
					str = My.Resources.str1437
				Else
					str = My.Resources.str1436
				End If
				MsgBox(str)
				Return False
			Else
				MakeCondtimeCalcFlagParam = False
			End If
		Else	'1回切込み
			Dim tmp As Single
			If MakeCondMarkoffParam <> 0 Then
				'※小数点が１以上の時も基本は余分に１回追加で処理を行うというのは変更無し
				'  100で割る対象が整数になるよう 100を掛けてから割る
				tmp = CSng(Math.Ceiling(CInt((mazmov / MakeCond1timeZposParam) * 100) / 100) + 1)
				If tmp > 100 Then
					str = My.Resources.str1440
					MsgBox(str)
					Return False
				End If
			Else
				tmp = CSng(Math.Ceiling(CInt((mazmov / MakeCond1timeZposParam) * 100) / 100))
				If tmp > 100 Then
					str = My.Resources.str1440
					MsgBox(str)
					Return False
				End If
			End If
			MakeCondtimeCalcFlagParam = True
		End If

		' Travel must also lie between zero and the work value.
		If MakeCondMarkoffParam > MakeCondWorkParam _
		Or mazmov > MakeCondWorkParam _
		Or mazmov < 0 Then
			If INIFileData.Plotter.ZPosSetMethod = 1 Then
				str = My.Resources.str1439
			Else
				str = My.Resources.str1438
			End If
			MsgBox(str)
			Return False
		End If
		Return True
	End Function
End Class
