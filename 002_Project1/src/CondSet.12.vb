' Leave handlers for the condition-set text boxes check each typed value and copy it into the
' current row of grdCondSet. Each handler finds the row with FindCondSetID(lCondNo) and takes that
' row's cell as a fallback. It then narrows full-width characters when AppLang is "JP", truncates
' the number to a fixed number of decimals, clamps it between a minimum and a maximum, and writes
' the result to both the text box and the cell. The angle boxes read their bounds from SitaMax and
' SitaMin at indices 12 to 20 and keep one decimal. The circle-cut and milling-joint boxes read
' their default, bounds and decimal scale from the matching member of NowCondSetParam.
Partial Class CondSet
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Commits this box to the grdCondSet_Unit2DEG6_Column cell of the current condition row, with
	''' the bounds stored at index 12 of SitaMax and SitaMin.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text6.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		' The row index is looked up on every Leave rather than cached, so the handler writes to
		' whichever row lCondNo names at the moment focus leaves the box.
		lIdx = FindCondSetID(lCondNo)

		' The cell's stored value becomes the fallback that is put back in the box when the typed
		' text is not a number.
		CtlValue = grdCondSet.Item(grdCondSet_Unit2DEG6_Column.Index, lIdx).Value
		dfcMax = SitaMax(12)
		dfcMin = SitaMin(12)
		' dfcDef is never assigned in this handler, so it keeps the Single default 0, and an empty
		' cell falls back to "0".
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		' Val reads only a leading number and gives 0 for text it cannot parse; a stored value
		' that checkParam rejects against SitaMin(12)..SitaMax(12) is replaced by the same "0"
		' fallback.
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead2Text6.Text
		' Full-width digits and signs typed through Japanese input are narrowed to their ASCII
		' forms so that IsNumeric and CDbl accept them; text in other languages is passed on
		' unchanged.
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		' Non-numeric text, including an empty box, puts the fallback back into the box and leaves
		' the grid cell as it was.
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead2Text6.Text = CtlValue
		Else

			Dim idecd As Short
			' A scale factor of 10 keeps one decimal place in the truncation below.
			idecd = 10
			Dim dd As Single
			' CDbl reads the text with the same culture rules as IsNumeric, so text that IsNumeric
			' accepts, such as "1,000", keeps its full value here.
			dd = CDbl(setVal)
			' Multiplying, flooring and dividing truncates rather than rounds: 12.37 becomes
			' 123.7, floors to 123 and comes back as 12.3. Math.Floor moves toward negative
			' infinity, so -1.25 becomes -12.5, then -13, then -1.3.
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			' The box shows the truncated value before the range check, so an in-range entry is
			' displayed exactly as it will be stored.
			CircleThetaCorrectSitaHead2Text6.Text = setVal

			' When checkParam rejects the truncated value, overMax selects the bound it is clamped
			' to: dfcMax when set, otherwise dfcMin.
			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead2Text6.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead2Text6.Text = CStr(dfcMin)
				End If
			End If
			' The cell receives the box's final text, so after any numeric entry the cell and the
			' box hold the same string.
			grdCondSet.Item(grdCondSet_Unit2DEG6_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead2Text6.Text

		End If
	End Sub

	''' <summary>
	''' Same flow as the handler above for column grdCondSet_Unit2DEG7_Column, with bounds from
	''' index 13 of SitaMax and SitaMin.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text7.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit2DEG7_Column.Index, lIdx).Value
		dfcMax = SitaMax(13)
		dfcMin = SitaMin(13)
		' As above, dfcDef is unassigned, so a missing cell value falls back to "0".
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead2Text7.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		' Rejected text restores only the box; the grid keeps whatever it held before.
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead2Text7.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead2Text7.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead2Text7.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead2Text7.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit2DEG7_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead2Text7.Text

		End If
	End Sub

	''' <summary>
	''' The seven Head3 handlers that follow use SitaMax and SitaMin indices 14 through 20 for Text1
	''' through Text7, one index higher per box, and write to the Unit3DEG1 to Unit3DEG7 columns in
	''' the same order.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text1.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG1_Column.Index, lIdx).Value
		dfcMax = SitaMax(14)
		dfcMin = SitaMin(14)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text1.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text1.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text1.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text1.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text1.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG1_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text1.Text

		End If
	End Sub

	''' <summary>
	''' Commits Head3Text2 to grdCondSet_Unit3DEG2_Column with the bounds at index 15.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text2.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG2_Column.Index, lIdx).Value
		dfcMax = SitaMax(15)
		dfcMin = SitaMin(15)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text2.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text2.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			' CDbl produces a Double that is narrowed into the Single dd, so an entry keeps only
			' about seven significant digits before it is truncated.
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			' Single.ToString formats with the current culture, so the text written to the box and
			' the grid uses that culture's decimal separator.
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text2.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text2.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text2.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG2_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text2.Text

		End If
	End Sub

	''' <summary>
	''' Commits Head3Text3 to grdCondSet_Unit3DEG3_Column with the bounds at index 16.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text3.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG3_Column.Index, lIdx).Value
		dfcMax = SitaMax(16)
		dfcMin = SitaMin(16)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text3.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text3.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text3.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text3.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text3.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG3_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text3.Text

		End If
	End Sub

	''' <summary>
	''' Commits Head3Text4 to grdCondSet_Unit3DEG4_Column with the bounds at index 17.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text4.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG4_Column.Index, lIdx).Value
		dfcMax = SitaMax(17)
		dfcMin = SitaMin(17)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text4.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text4.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text4.Text = setVal

			' The range check runs on the string just produced by ToString, so it sees the value
			' exactly as displayed.
			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text4.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text4.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG4_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text4.Text

		End If
	End Sub

	''' <summary>
	''' Commits Head3Text5 to grdCondSet_Unit3DEG5_Column with the bounds at index 18.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text5.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG5_Column.Index, lIdx).Value
		dfcMax = SitaMax(18)
		dfcMin = SitaMin(18)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text5.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text5.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text5.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text5.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text5.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG5_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text5.Text

		End If
	End Sub

	''' <summary>
	''' Commits Head3Text6 to grdCondSet_Unit3DEG6_Column with the bounds at index 19.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text6.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG6_Column.Index, lIdx).Value
		dfcMax = SitaMax(19)
		dfcMin = SitaMin(19)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text6.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text6.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text6.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text6.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text6.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG6_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text6.Text

		End If
	End Sub

	''' <summary>
	''' Last angle handler; commits Head3Text7 to grdCondSet_Unit3DEG7_Column with the bounds at
	''' index 20.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead3Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead3Text7.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_Unit3DEG7_Column.Index, lIdx).Value
		dfcMax = SitaMax(20)
		dfcMin = SitaMin(20)
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleThetaCorrectSitaHead3Text7.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleThetaCorrectSitaHead3Text7.Text = CtlValue
		Else

			Dim idecd As Short
			idecd = 10
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleThetaCorrectSitaHead3Text7.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleThetaCorrectSitaHead3Text7.Text = CStr(dfcMax)
				Else
					CircleThetaCorrectSitaHead3Text7.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit3DEG7_Column.Index, lIdx).Value = CircleThetaCorrectSitaHead3Text7.Text

		End If
	End Sub


	''' <summary>
	''' Unlike the angle handlers, this one takes its default, bounds and decimal scale from
	''' NowCondSetParam.CircleCutCountDiameter, so an empty or rejected cell falls back to
	''' DefaultParam rather than 0.
	''' </summary>
	Private Sub CircleCutCountDiameterText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountDiameter_Text.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_CircleCutCountDiameter_Column.Index, lIdx).Value
		dfcDef = NowCondSetParam.CircleCutCountDiameter.DefaultParam
		dfcMax = NowCondSetParam.CircleCutCountDiameter.MaxParam
		dfcMin = NowCondSetParam.CircleCutCountDiameter.MinParam
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleCutCountDiameter_Text.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleCutCountDiameter_Text.Text = CtlValue
		Else

			Dim idecd As Short
			' DecimalPoint is used as a multiplier, not a digit count: 10 keeps one decimal and 1
			' keeps whole numbers. With 100, for example, 3.456 becomes 345.6, floors to 345 and
			' returns as 3.45.
			idecd = NowCondSetParam.CircleCutCountDiameter.DecimalPoint
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleCutCountDiameter_Text.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleCutCountDiameter_Text.Text = CStr(dfcMax)
				Else
					CircleCutCountDiameter_Text.Text = CStr(dfcMin)
				End If
			End If
			' The cell is written only on the numeric path; a rejected entry leaves the grid
			' untouched.
			grdCondSet.Item(grdCondSet_CircleCutCountDiameter_Column.Index, lIdx).Value = CircleCutCountDiameter_Text.Text

		End If
	End Sub


	''' <summary>
	''' Same flow for the plus-cut-times box, with its parameters read from
	''' NowCondSetParam.CircleCutCountPlusCutTimes.
	''' </summary>
	Private Sub CircleCutCountPlusCutTimes_Text_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleCutCountPlusCutTimes_Text.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_CircleCutCountPlusCutTimes_Column.Index, lIdx).Value
		dfcDef = NowCondSetParam.CircleCutCountPlusCutTimes.DefaultParam
		dfcMax = NowCondSetParam.CircleCutCountPlusCutTimes.MaxParam
		dfcMin = NowCondSetParam.CircleCutCountPlusCutTimes.MinParam
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = CircleCutCountPlusCutTimes_Text.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			CircleCutCountPlusCutTimes_Text.Text = CtlValue
		Else

			Dim idecd As Short
			' For a DecimalPoint of 1, an entry of 2.9 floors to 2, so fractional counts are
			' dropped rather than rounded up.
			idecd = NowCondSetParam.CircleCutCountPlusCutTimes.DecimalPoint
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			CircleCutCountPlusCutTimes_Text.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					CircleCutCountPlusCutTimes_Text.Text = CStr(dfcMax)
				Else
					CircleCutCountPlusCutTimes_Text.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_CircleCutCountPlusCutTimes_Column.Index, lIdx).Value = CircleCutCountPlusCutTimes_Text.Text

		End If
	End Sub

	''' <summary>
	''' The milling-joint handlers differ from those above in one respect: on non-numeric text they
	''' also write the fallback into the grid cell.
	''' </summary>
	Private Sub MillingJointNum_Text_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointNum_Text.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_mJointNum_Column.Index, lIdx).Value
		dfcDef = NowCondSetParam.MillingJointNum.DefaultParam
		dfcMax = NowCondSetParam.MillingJointNum.MaxParam
		dfcMin = NowCondSetParam.MillingJointNum.MinParam
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		' A stored value that checkParam rejects is replaced by MillingJointNum.DefaultParam, and
		' the branch below then writes that default into the grid.
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = MillingJointNum_Text.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			MillingJointNum_Text.Text = CtlValue
			' Writing the fallback here means a missing or rejected cell value is overwritten with
			' DefaultParam in the grid as soon as the user leaves the box with non-numeric text.
			grdCondSet.Item(grdCondSet_mJointNum_Column.Index, lIdx).Value = MillingJointNum_Text.Text
		Else

			Dim idecd As Short
			idecd = NowCondSetParam.MillingJointNum.DecimalPoint
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			MillingJointNum_Text.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					MillingJointNum_Text.Text = CStr(dfcMax)
				Else
					MillingJointNum_Text.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_mJointNum_Column.Index, lIdx).Value = MillingJointNum_Text.Text

		End If
	End Sub

	''' <summary>
	''' Same flow as MillingJointNum_Text_Leave, using NowCondSetParam.MillingJointLong and column
	''' grdCondSet_mJointL_Column.
	''' </summary>
	Private Sub MillingJointLText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointLong_Text.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_mJointL_Column.Index, lIdx).Value
		dfcDef = NowCondSetParam.MillingJointLong.DefaultParam
		dfcMax = NowCondSetParam.MillingJointLong.MaxParam
		dfcMin = NowCondSetParam.MillingJointLong.MinParam
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = MillingJointLong_Text.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			MillingJointLong_Text.Text = CtlValue
			' As in the joint-count handler, non-numeric text also pushes the fallback into the
			' grid cell.
			grdCondSet.Item(grdCondSet_mJointL_Column.Index, lIdx).Value = MillingJointLong_Text.Text
		Else

			Dim idecd As Short
			' The truncation scale comes from MillingJointLong.DecimalPoint, so the number of
			' decimals kept follows that parameter.
			idecd = NowCondSetParam.MillingJointLong.DecimalPoint
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			MillingJointLong_Text.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					MillingJointLong_Text.Text = CStr(dfcMax)
				Else
					MillingJointLong_Text.Text = CStr(dfcMin)
				End If
			End If
			grdCondSet.Item(grdCondSet_mJointL_Column.Index, lIdx).Value = MillingJointLong_Text.Text

		End If
	End Sub

	''' <summary>
	''' Same flow again for the joint height, using NowCondSetParam.MillingJointHeight and column
	''' grdCondSet_mJointH_Column.
	''' </summary>
	Private Sub MillingJointHText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MillingJointHeight_Text.Leave
		Dim lIdx As Short
		Dim CtlValue, setVal As String
		Dim dfcMax, dfcMin As Single
		Dim dfcDef As Single
		Dim overMax As Boolean

		lIdx = FindCondSetID(lCondNo)

		CtlValue = grdCondSet.Item(grdCondSet_mJointH_Column.Index, lIdx).Value
		dfcDef = NowCondSetParam.MillingJointHeight.DefaultParam
		dfcMax = NowCondSetParam.MillingJointHeight.MaxParam
		dfcMin = NowCondSetParam.MillingJointHeight.MinParam
		If CtlValue Is Nothing Then CtlValue = CStr(dfcDef)
		If checkParam(Val(CtlValue), dfcMax, dfcMin, overMax) = False Then CtlValue = CStr(dfcDef)
		setVal = MillingJointHeight_Text.Text
		If AppLang = "JP" Then
			setVal = StrConv(setVal, VbStrConv.Narrow)
		End If
		If IsNumeric(setVal) = False Then
			MillingJointHeight_Text.Text = CtlValue
			' Non-numeric text writes the fallback into both the box and the grid cell.
			grdCondSet.Item(grdCondSet_mJointH_Column.Index, lIdx).Value = MillingJointHeight_Text.Text
		Else

			Dim idecd As Short
			idecd = NowCondSetParam.MillingJointHeight.DecimalPoint
			Dim dd As Single
			dd = CDbl(setVal)
			dd = dd * idecd
			dd = Math.Floor(dd)
			dd = dd / idecd
			setVal = dd.ToString
			MillingJointHeight_Text.Text = setVal

			If checkParam(CDbl(setVal), dfcMax, dfcMin, overMax) = False Then
				If overMax Then
					MillingJointHeight_Text.Text = CStr(dfcMax)
				Else
					MillingJointHeight_Text.Text = CStr(dfcMin)
				End If
			End If
			' On the numeric path the clamped text in the box is what the grid stores, so a value
			' above MaxParam is saved as MaxParam.
			grdCondSet.Item(grdCondSet_mJointH_Column.Index, lIdx).Value = MillingJointHeight_Text.Text

		End If
	End Sub

End Class
