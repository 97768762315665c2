' Validates numeric entries on the condition-setting form each time one of its text boxes loses
' focus, then writes the accepted value into the current row of the grdCondSet grid. Every handler
' takes the same path. It finds the grid row for lCondNo and takes that cell's previous value as a
' fallback. It looks up the default, maximum, minimum and decimal scale for the field, normalises
' the typed text, truncates it to the scale and clamps it to the range. The result goes into both
' the text box and the grid. Non-numeric text is replaced by the fallback and leaves the grid cell
' unchanged. The handlers share the grid, the form controls and module-level parameter tables, and
' keep nothing of their own between calls.
Option Strict Off
Option Explicit On

Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Validates the Z speed typed for the minimum-diameter tool. Its limits come from whichever
	''' tool MinDiameterTool_ComboBox names when focus leaves the box, not from a fixed table, so
	''' the range that applies follows the current tool selection.
	''' </summary>
	Private Sub MinDiameterZSpeed_Text_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameterZSpeed_Text.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		' idx0 is the grid row of the active condition number. The same row is read here for the
		' fallback and written at the end, so both steps refer to one condition.
		idx0 = FindCondSetID(lCondNo)
		' The cell holds the last accepted entry, which is restored if the new input is not
		' numeric.
		oldtextboxtext = grdCondSet.Item(grdCondSet_MINRZSPEED_Column.Index, idx0).Value
		
		Dim outofrangeflag As Boolean
		Dim tooldataidx As Short
		
		' A result of -1 means the combo text matches no name in the tool list.
		tooldataidx = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
		If tooldataidx <> -1 Then
			'工具一覧にある場合
			param_data = CFGFileData.Tool.ToolData(tooldataidx).ZSpeedParam.DefaultParam
			param_max = CFGFileData.Tool.ToolData(tooldataidx).ZSpeedParam.MaxParam
			param_min = CFGFileData.Tool.ToolData(tooldataidx).ZSpeedParam.MinParam
			' DecimalPoint is used below as a multiplier, not as a digit count: 10 keeps one
			' decimal place, 100 keeps two.
			paramdec = CFGFileData.Tool.ToolData(tooldataidx).ZSpeedParam.DecimalPoint
			
		Else
			' A tool missing from the list is still accepted when tools are picked by number and
			' the combo text is a number; it then takes the limits of BaseToolParam.
			If CFGFileData.Tool.ToolNumberSelect = True And IsNumeric(MinDiameterTool_ComboBox.Text) = True Then
				'工具一覧にない工具
				param_data = CFGFileData.Tool.BaseToolParam.ZSpeedParam.DefaultParam
				param_max = CFGFileData.Tool.BaseToolParam.ZSpeedParam.MaxParam
				param_min = CFGFileData.Tool.BaseToolParam.ZSpeedParam.MinParam
				paramdec = CFGFileData.Tool.BaseToolParam.ZSpeedParam.DecimalPoint
			Else
				' For any other combo text the typed Z speed is left as typed and the grid cell is
				' not updated.
				Return
			End If
		End If
		
		' An empty cell falls back to the tool's default; with Option Strict Off the Single is
		' converted to a string implicitly.
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		' A stored value outside the selected tool's range is also replaced by the default, so
		' that an out-of-range value is not restored.
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.MinDiameterZSpeed_Text.Text
		
		' Under the Japanese UI, full-width digits and signs are narrowed to half-width so that
		' IsNumeric and CSng accept input typed in full-width mode.
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		' Rejected text is replaced by the fallback, and the grid keeps its old value.
		If IsNumeric(s) = False Then
			Me.MinDiameterZSpeed_Text.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			' Worked example with paramdec 10: 12.37 becomes 123.7, floors to 123 and divides back
			' to 12.3. Floor rounds toward negative infinity, so -1.25 becomes -12.5, then -13,
			' then -1.3.
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			' The truncated text is shown before the range check, and a clamped limit then
			' overwrites it.
			Me.MinDiameterZSpeed_Text.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				' checkParam reports the direction through outofrangeflag: a set flag writes
				' param_max into the box, a clear one writes param_min.
				If outofrangeflag = True Then
					Me.MinDiameterZSpeed_Text.Text = param_max
				Else
					Me.MinDiameterZSpeed_Text.Text = param_min
				End If
			End If
			
			' The grid takes the box text, so after this line the grid cell and the box hold the
			' same clamped string.
			grdCondSet.Item(grdCondSet_MINRZSPEED_Column.Index, idx0).Value = Me.MinDiameterZSpeed_Text.Text
		End If
	End Sub
	
	''' <summary>
	''' Validates the arc cutting speed. The box shows the speed in plotter units, while the grid
	''' cell and the limits in NowCondSetParam are in millimetre units. Values are therefore
	''' converted both ways: the stored value to plotter units for display, and the entry to
	''' millimetres for the range checks and for storage.
	''' </summary>
	Private Sub ArcCutSpeedText_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ArcCutSpeed_Text.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		' The stored cell is in millimetre units and is converted to plotter units only if it has
		' to be restored.
		oldtextboxtext = grdCondSet.Item(grdCondSet_ArcCutSpeed_Column.Index, idx0).Value
		
		param_data = NowCondSetParam.ArcCutSpeed.DefaultParam
		param_max = NowCondSetParam.ArcCutSpeed.MaxParam
		param_min = NowCondSetParam.ArcCutSpeed.MinParam
		
		' Falls back to the default when the cell is empty, and again below when the stored value
		' fails the range check.
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.ArcCutSpeed_Text.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			' The millimetre fallback is converted to plotter units so that the box keeps one unit
			' throughout.
			Me.ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(Val(oldtextboxtext))
		Else
			Dim SetValue_F As Single
			
			' paramdec is read only in this branch because restoring needs no truncation.
			' Truncation acts on the plotter-unit number as typed, before any conversion.
			paramdec = NowCondSetParam.ArcCutSpeed.DecimalPoint
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.ArcCutSpeed_Text.Text = s
			'min/max範囲チェック
			If checkParam(Val(ChangeSpeedUnit_PlotterUnitTomm(Val(s))), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(param_max)
				Else
					Me.ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(param_min)
				End If
			End If
			' s is reassigned to the millimetre form of the truncated entry, not of the clamped
			' box text, so this check tests the same value as the one above.
			s = ChangeSpeedUnit_PlotterUnitTomm(Val(s))
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(param_max)
				Else
					Me.ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(param_min)
				End If
			End If
			' The grid stores the final box text converted back to millimetres, so a clamped entry
			' is saved as the limit; Option Strict Off lets the text pass to the conversion
			' implicitly.
			grdCondSet.Item(grdCondSet_ArcCutSpeed_Column.Index, idx0).Value = ChangeSpeedUnit_PlotterUnitTomm(ArcCutSpeed_Text.Text)
		End If
	End Sub
	
	''' <summary>
	''' Validates the first box of the head 1 CircleThetaCorrect group. Its limits are SitaMax(0)
	''' and SitaMin(0) and its default is 0. The head 1 boxes 1 to 7 use indices 0 to 6, and the
	''' head 2 boxes 1 to 5 use indices 7 to 11, each writing its own Unit-DEG column.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text1.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG1_Column.Index, idx0).Value
		
		' The default is fixed at 0 rather than taken from a table, so an empty or out-of-range
		' cell restores 0.
		param_data = 0 '円形_sita1::1個目
		param_max = SitaMax(0)
		param_min = SitaMin(0)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		' The stored value is checked against this box's own limits before it can serve as the
		' fallback.
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text1.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text1.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			' A fixed scale of 10 keeps one decimal place: 3.47 becomes 34.7, floors to 34 and is
			' shown as 3.4.
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text1.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					' A set flag shows SitaMax(0) and a clear one SitaMin(0); the Single limit
					' becomes text implicitly.
					Me.CircleThetaCorrectSitaHead1Text1.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text1.Text = param_min
				End If
			End If
			' The grid cell receives the clamped text, and the unconverted string is stored as
			' shown.
			grdCondSet.Item(grdCondSet_Unit1DEG1_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text1.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps as the first head 1 handler, bound to the second box, column Unit1DEG2 and limit
	''' index 1.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text2.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG2_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::2個目
		param_max = SitaMax(1)
		param_min = SitaMin(1)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		' A stored value outside SitaMin(1) to SitaMax(1) reverts to the fixed default 0.
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text2.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text2.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text2.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text2.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text2.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG2_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text2.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the third head 1 box, using column Unit1DEG3 and limit index 2.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text3.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG3_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::3個目
		param_max = SitaMax(2)
		param_min = SitaMin(2)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text3.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		' Non-numeric text, including an empty box, restores the fallback and leaves the grid
		' untouched.
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text3.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text3.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text3.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text3.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG3_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text3.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the fourth head 1 box, using column Unit1DEG4 and limit index 3.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text4.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG4_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::4個目
		param_max = SitaMax(3)
		param_min = SitaMin(3)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text4.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text4.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			' With the fixed scale of 10, an entry of 7 passes through unchanged: 70 floors to 70
			' and divides back to 7.
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text4.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text4.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text4.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG4_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text4.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the fifth head 1 box, using column Unit1DEG5 and limit index 4.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text5.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG5_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::5個目
		param_max = SitaMax(4)
		param_min = SitaMin(4)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text5.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text5.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			' Negative angles round downward: -0.25 becomes -2.5, floors to -3 and is kept as -0.3
			' before clamping.
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text5.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text5.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text5.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG5_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text5.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the sixth head 1 box, using column Unit1DEG6 and limit index 5.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text6.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG6_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::6個目
		param_max = SitaMax(5)
		param_min = SitaMin(5)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text6.Text
		
		' Narrowing happens before IsNumeric, so full-width input is accepted under the Japanese
		' UI only.
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text6.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text6.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text6.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text6.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG6_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text6.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the seventh and last head 1 box, using column Unit1DEG7 and limit index 6.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead1Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead1Text7.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit1DEG7_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita1::7個目
		param_max = SitaMax(6)
		param_min = SitaMin(6)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead1Text7.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead1Text7.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead1Text7.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead1Text7.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead1Text7.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit1DEG7_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead1Text7.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Head 2 boxes continue the SitaMax and SitaMin numbering after the seven head 1 boxes, so
	''' this first head 2 box uses index 7 and column Unit2DEG1.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text1.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit2DEG1_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita2::1個目
		param_max = SitaMax(7)
		param_min = SitaMin(7)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead2Text1.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		' The fallback restored here is either the stored cell value or 0, never the rejected
		' text.
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead2Text1.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead2Text1.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead2Text1.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead2Text1.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit2DEG1_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead2Text1.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the second head 2 box, using column Unit2DEG2 and limit index 8.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text2.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit2DEG2_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita2::2個目
		param_max = SitaMax(8)
		param_min = SitaMin(8)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead2Text2.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead2Text2.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead2Text2.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead2Text2.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead2Text2.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit2DEG2_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead2Text2.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the third head 2 box, using column Unit2DEG3 and limit index 9.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text3.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit2DEG3_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita2::3個目
		param_max = SitaMax(9)
		param_min = SitaMin(9)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead2Text3.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead2Text3.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead2Text3.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead2Text3.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead2Text3.Text = param_min
				End If
			End If
			' Only this line changes the grid, and only after the value has been truncated and
			' clamped.
			grdCondSet.Item(grdCondSet_Unit2DEG3_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead2Text3.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the fourth head 2 box, using column Unit2DEG4 and limit index 10.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text4.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit2DEG4_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita2::4個目
		param_max = SitaMax(10)
		param_min = SitaMin(10)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead2Text4.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead2Text4.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead2Text4.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead2Text4.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead2Text4.Text = param_min
				End If
			End If
			grdCondSet.Item(grdCondSet_Unit2DEG4_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead2Text4.Text
		End If
		
		
	End Sub
	
	''' <summary>
	''' Same steps for the fifth head 2 box, using column Unit2DEG5 and limit index 11, the highest
	''' limit index these handlers read.
	''' </summary>
	Private Sub CircleThetaCorrectSitaHead2Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrectSitaHead2Text5.Leave
		
		Dim s As String
		Dim oldtextboxtext As String
		Dim idx0 As Short
		Dim param_data As Single
		Dim param_max As Single
		Dim param_min As Single
		Dim paramdec As Short
		
		idx0 = FindCondSetID(lCondNo)
		oldtextboxtext = grdCondSet.Item(grdCondSet_Unit2DEG5_Column.Index, idx0).Value
		
		param_data = 0 '円形_sita2::5個目
		param_max = SitaMax(11)
		param_min = SitaMin(11)
		
		If oldtextboxtext Is Nothing Then
			oldtextboxtext = param_data
		End If
		Dim outofrangeflag As Boolean
		If checkParam(Val(oldtextboxtext), param_max, param_min, outofrangeflag) = False Then
			oldtextboxtext = param_data
		End If
		
		
		s = Me.CircleThetaCorrectSitaHead2Text5.Text
		
		If AppLang = "JP" Then
			s = StrConv(s, vbNarrow)
		End If
		
		If IsNumeric(s) = False Then
			Me.CircleThetaCorrectSitaHead2Text5.Text = oldtextboxtext
		Else
			Dim SetValue_F As Single
			
			paramdec = 10
			
			SetValue_F = CSng(s)
			'小数点位置を固定
			SetValue_F = SetValue_F * paramdec
			SetValue_F = Math.Floor(SetValue_F)
			SetValue_F = SetValue_F / paramdec
			
			'Sで文字列を更新
			s = SetValue_F.ToString
			Me.CircleThetaCorrectSitaHead2Text5.Text = s
			'min/max範囲チェック
			If checkParam(Val(s), param_max, param_min, outofrangeflag) = False Then
				If outofrangeflag = True Then
					Me.CircleThetaCorrectSitaHead2Text5.Text = param_max
				Else
					Me.CircleThetaCorrectSitaHead2Text5.Text = param_min
				End If
			End If
			' The stored string is the box text after truncation and clamping, so the grid and the
			' box agree once focus has left.
			grdCondSet.Item(grdCondSet_Unit2DEG5_Column.Index, idx0).Value = Me.CircleThetaCorrectSitaHead2Text5.Text
		End If
		
		
	End Sub
End Class
