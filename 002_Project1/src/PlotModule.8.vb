' Prepares each drawing element for plotting and applies cutter-offset corrections to it, and also
' loads DXF and other settings and builds Z-axis command strings. The methods share module state:
' EtDrawDataElement is the current element, EtTempElement the previous one, EtTemp2Element the
' next one, and EbSplineValue with the Spline object collects spline points. StartEndHosei is the
' correction entry point. It runs EndCheckHosei and, when allowed, StartCheckHosei, gates them
' with TotalHoseiLengthCheck, then calls StartHosei before EndHosei. Both of those edit the
' current element's coordinates in place. dbOpen and dbSave switch the current directory to the
' series folder for their calls and switch it back afterwards.
Option Strict Off
Option Explicit On
Imports System.Math

Partial Module PlotModule

#Region "Loadで使うもの"

#End Region

	''' <summary>
	''' Works as a two-state collector keyed on EbSplineValue. On the first type 5 or 8 segment it
	''' seeds the point list and sets the flag to 1. Each later 5/8 segment appends its end point. A
	''' spline element then adds its own end point one past the count and calls Set_Spline. For
	''' example, segments (0,0)-(1,0) and (1,0)-(2,1) give In(0)=In(1)=(0,0), In(2)=(1,0),
	''' In(3)=(2,1) with count 3. Nothing here resets the flag to 0.
	''' </summary>
	Public Sub SplineValueSet()
		'スプライン作成準備
		If (EbSplineValue = 0 And (EtDrawDataElement.uiType = 5 Or EtDrawDataElement.uiType = 8)) Then
			' The start point is stored in both slot 0 and slot 1, so the real points run from
			' index 1 to the count.
			Spline.SplinePointCounts = 2
			Spline.SplineIn(0).X = EtDrawDataElement.X1
			Spline.SplineIn(0).Y = EtDrawDataElement.Y1
			Spline.SplineIn(1).X = EtDrawDataElement.X1
			Spline.SplineIn(1).Y = EtDrawDataElement.Y1
			Spline.SplineIn(2).X = EtDrawDataElement.X2
			Spline.SplineIn(2).Y = EtDrawDataElement.Y2
			EbSplineValue = 1
		ElseIf (EtDrawDataElement.uiType = debug_m.ElementSpline And EbSplineValue = 1) Then
			Spline.SplineIn(Spline.SplinePointCounts + 1).X = EtDrawDataElement.X2
			Spline.SplineIn(Spline.SplinePointCounts + 1).Y = EtDrawDataElement.Y2
			Spline.Set_Spline(Spline.SplinePointCounts)
		ElseIf (EtDrawDataElement.uiType = 5 Or EtDrawDataElement.uiType = 8) And EbSplineValue = 1 Then
			Spline.SplinePointCounts = Spline.SplinePointCounts + 1
			Spline.SplineIn(Spline.SplinePointCounts).X = EtDrawDataElement.X2
			Spline.SplineIn(Spline.SplinePointCounts).Y = EtDrawDataElement.Y2
		ElseIf (EtDrawDataElement.uiType = debug_m.ElementSpline) And EbSplineValue = 0 Then
			' A spline element that arrives with no collected points is remembered, so the
			' start-correction checks can take its X1/Y1 as the spline's start.
			EtSplineStartElement = EtDrawDataElement
		End If
	End Sub

	''' <summary>
	''' Returns True when the current element is no longer than the cutter offset, doubled when
	''' EiCutterMultiple is 1. Types other than line, arc and spline return False.
	''' </summary>
	Public Function CheckOffset() As Boolean
		CheckOffset = False

		Dim lWork       As Single
		Dim A           As Single
		Dim B           As Single
		Dim C           As Single
		Dim i           As Integer
		Dim LNowOffset  As Single
		Dim HWork       As Single

		If EiCutterMultiple = 1 Then
			LNowOffset = ErCutterOffset * 2
		Else
			LNowOffset = ErCutterOffset
		End If

		Select Case EtDrawDataElement.uiType

			Case debug_m.ElementLine
				'1:直線
				A = EtDrawDataElement.X2 - EtDrawDataElement.X1
				B = EtDrawDataElement.Y2 - EtDrawDataElement.Y1
				C = Sqrt((A ^ 2) + (B ^ 2))
				' With a zero offset, only a zero-length line counts as short.
				If C <= LNowOffset Then
					CheckOffset = True
				End If

			Case debug_m.ElementArc
				'2:円弧
				A = EtDrawDataElement.X1 - EtDrawDataElement.X2
				B = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
				C = (6.2831852 * (Sqrt((A ^ 2) + (B ^ 2))) * (EtDrawDataElement.angle / 360))
				If Abs(C) <= LNowOffset Then
					CheckOffset = True
				End If

			Case debug_m.ElementSpline
				'6:スプライン
				If EbSplineValue = 1 Then
					C = 0
					' Adds the chord lengths between points 1 and SplinePointCounts, skipping the
					' duplicated slot 0. It uses whatever points SplineValueSet has collected so
					' far.
					For i = Spline.SplinePointCounts - 1 To 1 Step -1
						A = Spline.SplineIn(i + 1).X - Spline.SplineIn(i).X
						B = Spline.SplineIn(i + 1).Y - Spline.SplineIn(i).Y
						C = C + (Sqrt((A ^ 2) + (B ^ 2)))
					Next
					' A zero offset skips the ratio, so no division by zero can occur and the
					' spline is never reported as short.
					If LNowOffset <> 0 Then
						HWork = (C / LNowOffset)
						' The ratio is truncated to one decimal, so a length just under 1.1× the
						' offset still counts as short. For example, C=2.05 with offset 2 gives
						' 1.025, which becomes 1.0 and returns True.
						lWork = Int(HWork * 10) / 10
						If lWork <= 1 Then
							CheckOffset = True        '補正しない場合
						End If
					End If
				End If
		End Select
	End Function

	''' <summary>
	''' Fills the layer table from the DXF section of CAMLINK.INI. Val turns a missing or
	''' non-numeric entry into 0. The keys do not cover every field of every layer; for instance,
	''' layer 5 only gets Color and Cut, and layer 3 gets no Cut.
	''' </summary>
	Public Sub ReadDXFConfig()

		DefDXF.LayerData(0).ReadColor = Val(ReadCFG("DXF", "CADZukei", "CAMLINK.INI"))
		DefDXF.LayerData(1).ReadColor = Val(ReadCFG("DXF", "CADSunpo", "CAMLINK.INI"))
		DefDXF.LayerData(2).ReadColor = Val(ReadCFG("DXF", "CADPen", "CAMLINK.INI"))
		DefDXF.LayerData(3).ReadColor = Val(ReadCFG("DXF", "CADHojo", "CAMLINK.INI"))
		DefDXF.LayerData(6).ReadColor = Val(ReadCFG("DXF", "CADRoller", "CAMLINK.INI"))
		DefDXF.LayerData(7).ReadColor = Val(ReadCFG("DXF", "CADTombo", "CAMLINK.INI"))

		DefDXF.LayerData(0).View = Val(ReadCFG("DXF", "DispZukei", "CAMLINK.INI"))
		DefDXF.LayerData(1).View = Val(ReadCFG("DXF", "DispSunpo", "CAMLINK.INI"))
		DefDXF.LayerData(2).View = Val(ReadCFG("DXF", "DispPen", "CAMLINK.INI"))
		DefDXF.LayerData(3).View = Val(ReadCFG("DXF", "DispHojo", "CAMLINK.INI"))
		DefDXF.LayerData(4).View = Val(ReadCFG("DXF", "DispText", "CAMLINK.INI"))
		DefDXF.LayerData(6).View = Val(ReadCFG("DXF", "DispRoller", "CAMLINK.INI"))
		DefDXF.LayerData(7).View = Val(ReadCFG("DXF", "DispTombo", "CAMLINK.INI"))

		DefDXF.LayerData(0).Color = Val(ReadCFG("DXF", "ColorZukei", "CAMLINK.INI"))
		DefDXF.LayerData(1).Color = Val(ReadCFG("DXF", "ColorSunpo", "CAMLINK.INI"))
		DefDXF.LayerData(2).Color = Val(ReadCFG("DXF", "ColorPen", "CAMLINK.INI"))
		DefDXF.LayerData(3).Color = Val(ReadCFG("DXF", "ColorHojo", "CAMLINK.INI"))
		DefDXF.LayerData(4).Color = Val(ReadCFG("DXF", "ColorText", "CAMLINK.INI"))
		DefDXF.LayerData(5).Color = Val(ReadCFG("DXF", "ColorKoment", "CAMLINK.INI"))
		DefDXF.LayerData(6).Color = Val(ReadCFG("DXF", "ColorRoller", "CAMLINK.INI"))
		DefDXF.LayerData(7).Color = Val(ReadCFG("dxf", "ColorTombo", "CAMLINK.INI"))

		DefDXF.LayerData(0).Cut = Val(ReadCFG("DXF", "PlotZukei", "CAMLINK.INI"))
		DefDXF.LayerData(1).Cut = Val(ReadCFG("DXF", "PlotSunpo", "CAMLINK.INI"))
		DefDXF.LayerData(2).Cut = Val(ReadCFG("DXF", "PlotPen", "CAMLINK.INI"))
		DefDXF.LayerData(4).Cut = Val(ReadCFG("DXF", "PlotText", "CAMLINK.INI"))
		DefDXF.LayerData(5).Cut = Val(ReadCFG("DXF", "PlotKoment", "CAMLINK.INI"))
		DefDXF.LayerData(6).Cut = Val(ReadCFG("DXF", "PlotRoller", "CAMLINK.INI"))
		DefDXF.LayerData(7).Cut = Val(ReadCFG("DXF", "PlotTombo", "CAMLINK.INI"))

		' Only these two settings come from the already-loaded INIFileData. The last two are fixed
		' values.
		DefDXF.Inchi_Read = INIFileData.DXF.ReadInch
		DefDXF.AutoGroup = INIFileData.DXF.AutoGroup
		DefDXF.High_GDP = 0
		DefDXF.AutoGroup2 = 255

	End Sub

	Private Sub ReadOtherConfig()

		EfAccessDB = True

		DBbackup = INIFileData.Other.DBBackupFlag
		DBBackUpPath = INIFileData.Other.DBBackupFolder
		' A backup folder entry shorter than two characters is treated as no folder.
		If Len(DBBackUpPath) < 2 Then
			DBBackUpPath = ""
		End If


		EsHPGLPath = ""

		'4軸用補正量
		ErHenshinZengo = 0
		ErHenshinSayu = 0
		ErHenshinZengoLow = 0
		ErHenshinSayuLow = 0

	End Sub


'Zコマンドの引数設定(全ペン)
	Public Sub CutterLengthSet(ByRef Length As Single, ByRef PenNo As Short)
		Dim i          As Integer
		Dim Tstr(20)    As String
		Dim ValCount     As Short
		Dim BaseV    As Short

		If bZDown = False Then
			EsComBuf = ""
		Else

			If CFGFileData.Config.Zcommand = True Then
				GetToken(CFGFileData.Command.SCULPPOSITION, "%", Tstr, ValCount)
				EsComBuf = Tstr(0)
				For i = 1 To ValCount - 1
					Select Case Left$(Tstr(i), 3)
						Case "LNG"
							' LNG is written in hundredths. Str puts a leading space before a
							' positive number, so Length 1.5 inserts " 150".
							EsComBuf = EsComBuf & Str(Length * 100)
						Case "UPL" '仮
							' BaseV is a Short, so a thickness value above 32757 overflows here.
							BaseV = FindThicknessM(EtDataMemAdr.AtsusaNo) + 10
							EsComBuf = EsComBuf & Str(BaseV * 100)
					End Select
					EsComBuf = EsComBuf & Right(Tstr(i), Len(Tstr(i)) - 3)
				Next
				' PZdownValue is only updated in the SCULPPOSITION branch.
				PZdownValue = Length
			Else
				GetToken(CFGFileData.Command.ZDOWN, "%", Tstr, ValCount)
				EsComBuf = Tstr(0)
				For i = 1 To ValCount - 1
					Select Case Left$(Tstr(i), 3)
						Case "LNG"
							' Here the length is negated and scaled by the tool's DecimalPoint
							' factor instead of 100.
							EsComBuf = EsComBuf & Str(-Length * CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint)
					End Select
					EsComBuf = EsComBuf & Right(Tstr(i), Len(Tstr(i)) - 3)
				Next
			End If
		End If
	End Sub

'Zコマンドの引数設定(一個のペン)
	Public Sub ZLengthSet(ByRef Length As Single)
		Dim i           As Integer
		Dim Tstr(20)    As String
		Dim ValCount     As Short

		GetToken(CFGFileData.Command.SCULPPOSITION, "%", Tstr, ValCount)
		EsComBuf = Tstr(0)
		For i = 1 To ValCount - 1
			Select Case Left$(Tstr(i), 3)
				Case "LNG"
					EsComBuf = EsComBuf & Str(Length * 100)
				Case "UPL" '仮
					EsComBuf = EsComBuf & Str(6500)
			End Select
			EsComBuf = EsComBuf & Right(Tstr(i), Len(Tstr(i)) - 3)
		Next
	End Sub

	'Cutterのブレーク情報をセット
	Public Sub CutterBreakCheck()
		Dim i          As Integer
		Dim Tstr(20)    As String
		Dim ValCount     As Short
		Dim BaseV     As Short
		Dim SaveBasePointID     As Boolean
		Dim tempstr     As String

		SaveBasePointID = True
	End Sub

	''' <summary>
	''' Only lines, arcs and splines are corrected. The end check always runs. The start check runs
	''' only when a cutter is found for the current condition and EiCutterMultiple is 1.
	''' </summary>
	Public Sub StartEndHosei()
		Dim TCheck      As Short
		Dim TRollCut    As Boolean
		Dim TStartCut   As Boolean

		'オフセットいれない場合
		Select Case EtDrawDataElement.uiType
			Case debug_m.ElementLine
			Case debug_m.ElementArc
			Case debug_m.ElementSpline
			Case Else
				Exit Sub
		End Select
		TRollCut = EndCheckHosei

		Dim TFlag As Short

		TFlag = -1
		'ペン番号が0番の場合（移動のみのデータ）オフセット量＝０とする。
		TCheck = FindCutter(NowCondition(ElCounter).CutNo)
		If TCheck = -1 Then
			TFlag = 0
			'パラメータのカッター倍数でも一応、チェック(互換対応)
		Else
			TFlag = EiCutterMultiple
		End If

		Select Case TFlag
			Case 1
				'補正の数値ある場合・・カッター倍数チェック
				TStartCut = StartCheckHosei
			Case Else
				TStartCut = False
		End Select

		' If neither end needs trimming, the element is left untouched.
		If TStartCut = False And TRollCut = False Then Exit Sub

		Dim TOffsetFlag As Boolean
		' Trimming both ends needs a length of at least twice the offset; trimming one end needs
		' at least the offset. When the element is too short, EfNowPen is set and no coordinates
		' change.
		If (TStartCut = True) And (TRollCut = True) Then
			TOffsetFlag = TotalHoseiLengthCheck(1)
		Else
			TOffsetFlag = TotalHoseiLengthCheck(0)
		End If
		If TOffsetFlag = False Then
			EfNowPen = True
			Exit Sub
		End If

		' The start is corrected first, so EndHosei works on the already-shortened element. For
		' arcs, the end correction then reduces the angle that StartHosei already reduced.
		If TStartCut = True Then
			Call StartHosei()
		End If

		If TRollCut = True Then
			If (TStartCut = True) Then
				EobjSetProp.StHosei = True
			Else
				EobjSetProp.StHosei = False
			End If
			Call EndHosei()
		End If
	End Sub

	''' <summary>
	''' Collects three coordinate sets: the current element, the previous element and the next
	''' element. It returns False as soon as any of them cannot be found. When the neighbour is a
	''' spline, the code walks the element links to the element of spline type, applies OffsetHosei
	''' to it and uses its end (previous) or start (next). The final decision pairs bit 0 of Uiflag,
	''' forced to 0 outside a group, with the sign from Gaiseki. The result is True for bit 1 with
	''' +1, or bit 0 with −1.
	''' </summary>
	Private Function StartCheckHosei() As Boolean
		Dim ptTarget	As ElementZahyo
		Dim ptBefore   As ElementZahyo
		Dim ptNext     As ElementZahyo

		Dim elSame     As debug_m.DataElement
		elSame.Initialize()
		StartCheckHosei = False	'開始なし

		'対象データの座標求める
		If EtDrawDataElement.uiType = debug_m.ElementSpline Then
			' For a spline, the span runs from the stored first spline element's start to the
			' current end. Without collected points there is no span, so no correction is made.
			If EbSplineValue = 1 Then
				'スプライン最終の座標格納
				ptTarget.sx = EtSplineStartElement.X1
				ptTarget.sy = EtSplineStartElement.Y1
				ptTarget.Ex = EtDrawDataElement.X2
				ptTarget.Ey = EtDrawDataElement.Y2
			Else
				'直前の要素がスプラインではない
				Exit Function
			End If
		Else
			'スプライン以外（続・区切りなし）
			If GetElementZahyo(EtDrawDataElement, ptTarget) = 1 Then
				Exit Function
			End If
		End If

		'前の要素の座標求める
		If EtTempElement.uiType = debug_m.ElementSpline Then
			' A previous spline with no following link ends the check, and so does a walk that
			' reaches a null link.
			If IntPtrExtensions.Equals(EtTempElement.Lpafter, IntPtr.Zero) Then Exit Function
			Call debug_m.GetMimData(EtTempElement.Lpafter, elSame)

			Do Until elSame.uiType = debug_m.ElementSpline

				If IntPtrExtensions.Equals(elSame.Lpafter, IntPtr.Zero) Then Exit Function

				Call debug_m.GetMimData(elSame.Lpafter, elSame)

			Loop
			Call OffsetHosei(elSame)

			ptBefore.sx = EtTempElement.X1
			ptBefore.sy = EtTempElement.Y1
			ptBefore.Ex = elSame.X2
			ptBefore.Ey = elSame.Y2
		Else
			If GetElementZahyo(EtTempElement, ptBefore) = 1 Then
				Exit Function
			End If
		End If

		'次の要素の座標求める
		If EtTemp2Element.uiType = debug_m.ElementSpline Then
			Call debug_m.GetMimData(EtTemp2Element.LpBefore, elSame)
			Do Until elSame.uiType = debug_m.ElementSpline

				Call debug_m.GetMimData(elSame.LpBefore, elSame)

			Loop
			Call OffsetHosei(elSame)

			ptNext.sx = elSame.X1
			ptNext.sy = elSame.Y1
			ptNext.Ex = EtTemp2Element.X2
			ptNext.Ey = EtTemp2Element.Y2
		Else
			'スプライン以外（続・区切りなし）
			If GetElementZahyo(EtTemp2Element, ptNext) = 1 Then
				Exit Function
			End If
		End If
		If SetStartHoseiCheckZahyo(ptTarget, ptNext, ptBefore) = 1 Then Exit Function


		'外積が 1 なら 開始補正を行う 2015/11/5
		Dim uiFlag As Short
		Dim gai As Short

		uiFlag = EtDrawDataElement.Uiflag And 1
		If EtDrawDataGroup.uiGroupID = 0 Then uiFlag = 0

		gai = Gaiseki()

		If uiFlag = 1 And gai = 1 Then
			StartCheckHosei = True
			Exit Function
		ElseIf uiFlag = 0 And gai = -1 Then
			StartCheckHosei = True
			Exit Function
		End If
	End Function

	''' <summary>
	''' Mirrors StartCheckHosei step for step. The only difference is that the gathered coordinates
	''' go to SetEndHoseiCheckZahyo. The same Uiflag/Gaiseki pairing then decides the end
	''' correction.
	''' </summary>
	Private Function EndCheckHosei() As Boolean
		Dim ptTarget	As ElementZahyo
		Dim ptBefore   As ElementZahyo
		Dim ptNext     As ElementZahyo

		Dim elSame     As debug_m.DataElement
		elSame.Initialize()
		EndCheckHosei = False	'終点なし

		'対象データの座標求める
		If EtDrawDataElement.uiType = debug_m.ElementSpline Then
			If EbSplineValue = 1 Then
				'スプライン最終の座標格納
				ptTarget.sx = EtSplineStartElement.X1
				ptTarget.sy = EtSplineStartElement.Y1
				ptTarget.Ex = EtDrawDataElement.X2
				ptTarget.Ey = EtDrawDataElement.Y2
			Else
				'直前の要素がスプラインではない
				Exit Function
			End If
		Else
			'スプライン以外（続・区切りなし）
			If GetElementZahyo(EtDrawDataElement, ptTarget) = 1 Then
				Exit Function
			End If
		End If

		'前の要素の座標求める
		If EtTempElement.uiType = debug_m.ElementSpline Then
			If IntPtrExtensions.Equals(EtTempElement.Lpafter, IntPtr.Zero) Then Exit Function
			GetMimData(EtTempElement.Lpafter, elSame)

			Do Until elSame.uiType = debug_m.ElementSpline

				If IntPtrExtensions.Equals(elSame.Lpafter, IntPtr.Zero) Then Exit Function

				GetMimData(elSame.Lpafter, elSame)

			Loop
			Call OffsetHosei(elSame)

			ptBefore.sx = EtTempElement.X1
			ptBefore.sy = EtTempElement.Y1
			ptBefore.Ex = elSame.X2
			ptBefore.Ey = elSame.Y2
		Else
			If GetElementZahyo(EtTempElement, ptBefore) = 1 Then
				Exit Function
			End If
		End If

		'次の要素の座標求める
		If EtTemp2Element.uiType = debug_m.ElementSpline Then
			GetMimData(EtTemp2Element.LpBefore, elSame)
			Do Until elSame.uiType = debug_m.ElementSpline

				GetMimData(elSame.LpBefore, elSame)

			Loop
			Call OffsetHosei(elSame)

			ptNext.sx = elSame.X1
			ptNext.sy = elSame.Y1
			ptNext.Ex = EtTemp2Element.X2
			ptNext.Ey = EtTemp2Element.Y2
		Else
			'スプライン以外（続・区切りなし）
			If GetElementZahyo(EtTemp2Element, ptNext) = 1 Then
				Exit Function
			End If
		End If
		If SetEndHoseiCheckZahyo(ptTarget, ptNext, ptBefore) = 1 Then Exit Function


		'外積が 1 なら 終了補正を行う 2015/11/5
		Dim uiFlag As Short
		Dim gai As Short

		uiFlag = EtDrawDataElement.Uiflag And 1
		If EtDrawDataGroup.uiGroupID = 0 Then uiFlag = 0

		gai = Gaiseki()

		If uiFlag = 1 And gai = 1 Then
			EndCheckHosei = True
			Exit Function
		ElseIf uiFlag = 0 And gai = -1 Then
			EndCheckHosei = True
			Exit Function
		End If
	End Function

	''' <summary>
	''' Returns True when the element is long enough to absorb the correction. ChkID 1 means both
	''' ends are trimmed, which doubles the required length. Splines need an extra 1 or 0.5 on top.
	''' For example, a 1.5-long line with offset 1 and ChkID 1 needs 2, so it returns False.
	''' </summary>
	Private Function TotalHoseiLengthCheck(ChkID As Short) As Boolean
		Dim LTempOffset As Single
		Dim LTotalLength As Single
		Dim A As Single
		Dim B As Single

		A = EtDrawDataElement.X2 - EtDrawDataElement.X1
		B = EtDrawDataElement.Y2 - EtDrawDataElement.Y1

		Select Case EtDrawDataElement.uiType
			Case debug_m.ElementLine
				'1:直線
				LTotalLength = Sqrt((A ^ 2) + (B ^ 2))

			Case debug_m.ElementArc
				'2:円弧
				LTotalLength = (Sqrt((A ^ 2) + (B ^ 2)) * 2 * 3.1415926 * (EtDrawDataElement.angle / 360))
				LTotalLength = Abs(LTotalLength)
			Case debug_m.ElementSpline
				'6:スプライン
				LTotalLength = Spline.SplineLength()

		End Select
		If ChkID = 1 Then
			LTempOffset = ErCutterOffset * 2  'カッター倍数考慮
			If EtDrawDataElement.uiType = debug_m.ElementSpline Then
				LTempOffset = LTempOffset + 1
			End If
		Else
			LTempOffset = ErCutterOffset
			If EtDrawDataElement.uiType = debug_m.ElementSpline Then
				LTempOffset = LTempOffset + 0.5
			End If
		End If

		If LTotalLength < LTempOffset Then
			Return False
		Else
			Return True
		End If

	End Function


	''' <summary>
	''' Shortens the element at its start by ErCutterOffset. A zero offset leaves it unchanged.
	''' TotalHoseiLengthCheck has already ensured the length is at least the offset, so the
	''' divisions below do not see zero.
	''' </summary>
	Private Sub StartHosei()

		If ErCutterOffset = 0 Then
			Exit Sub
		End If
		Dim RadMod As Single
		Dim Length As Single
		Dim X As Single
		Dim Y As Single
		Dim Oa As Single
		Dim Ob As Single
		Dim Xoa As Single
		Dim Yoa As Single
		Dim Rad As Single

		RadMod = 0.017453292F

		X = EtDrawDataElement.X2 - EtDrawDataElement.X1
		Y = EtDrawDataElement.Y2 - EtDrawDataElement.Y1
		Select Case EtDrawDataElement.uiType
			Case debug_m.ElementLine
				'1:直線
				Length = Sqrt((X ^ 2) + (Y ^ 2))
				' Moves the start along the unit direction toward the end. For (0,0)-(10,0) with
				' offset 1, X1 becomes 1.
				Oa = ErCutterOffset * X / Length
				Ob = ErCutterOffset * Y / Length
				EtDrawDataElement.X1 = EtDrawDataElement.X1 + Oa
				EtDrawDataElement.Y1 = EtDrawDataElement.Y1 + Ob

			Case debug_m.ElementArc
				'2:円弧
				Length = (6.2831859F * Sqrt((X ^ 2) + (Y ^ 2)) * EtDrawDataElement.angle / 360)
				' The angle to remove is offset/arcLength × angle, which equals offset·360/(2πr)
				' and keeps the sign of angle. With r=10 and offset 1 it is about 5.73°.
				Xoa = Abs(ErCutterOffset / Length)
				Rad = Xoa * EtDrawDataElement.angle
				Oa = EtDrawDataElement.X1 - EtDrawDataElement.X2
				Ob = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
				' Rotates the start vector about the centre (X2,Y2) by that many degrees; RadMod
				' converts degrees to radians. The angle is then reduced, so the arc keeps its
				' centre and radius and starts later.
				Xoa = Cos(Rad * RadMod) * Oa - (Sin(Rad * RadMod) * Ob)
				Yoa = Sin(Rad * RadMod) * Oa + (Cos(Rad * RadMod) * Ob)
				Oa = Xoa + EtDrawDataElement.X2
				Ob = Yoa + EtDrawDataElement.Y2
				EtDrawDataElement.X1 = Oa
				EtDrawDataElement.Y1 = Ob
				EtDrawDataElement.angle = EtDrawDataElement.angle - Rad

			Case debug_m.ElementSpline
				'6:スプライン
				Spline.SplineStartHosei()

		End Select


	End Sub

	''' <summary>
	''' Shortens the element at its end by ErCutterOffset. X/Y point from the end back toward the
	''' start, so adding the scaled vector pulls the end inward. For (0,0)-(10,0) with offset 1, X2
	''' becomes 9.
	''' </summary>
	Private Sub EndHosei()
		If ErCutterOffset = 0 Then
			Exit Sub
		End If
		Dim Length As Single
		Dim Xoa As Single
		Dim Yoa As Single
		Dim X As Single
		Dim Y As Single
		Dim Rad As Single

		X = EtDrawDataElement.X1 - EtDrawDataElement.X2
		Y = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
		Select Case EtDrawDataElement.uiType
			Case debug_m.ElementLine
				'1:直線
				Length = Sqrt((X ^ 2) + (Y ^ 2))
				Xoa = ErCutterOffset * X / Length
				Yoa = ErCutterOffset * Y / Length

				' With auto-division, the trimmed piece is also stored in EtDrawDataElementDivi,
				' from the old end (10,0) to the new end (9,0). EtDrawDataDiviCheckFlag marks that
				' piece as pending.
				If AutoDivisionFlag Then
					EtDrawDataElementDivi.X1 = EtDrawDataElement.X2
					EtDrawDataElementDivi.Y1 = EtDrawDataElement.Y2
					EtDrawDataElementDivi.X2 = EtDrawDataElement.X2 + Xoa
					EtDrawDataElementDivi.Y2 = EtDrawDataElement.Y2 + Yoa

					EtDrawDataElement.X2 = EtDrawDataElement.X2 + Xoa
					EtDrawDataElement.Y2 = EtDrawDataElement.Y2 + Yoa

					EtDrawDataDiviCheckFlag = True
				Else
					EtDrawDataElement.X2 = EtDrawDataElement.X2 + Xoa
					EtDrawDataElement.Y2 = EtDrawDataElement.Y2 + Yoa
				End If

			Case debug_m.ElementArc
				'2:円弧
				Length = (6.2831859F * Sqrt((X ^ 2) + (Y ^ 2)) * EtDrawDataElement.angle / 360)
				' For arcs, only the angle shrinks, by the same offset·360/(2πr) amount as at the
				' start, so the arc ends earlier.
				Rad = Abs(ErCutterOffset / Length) * EtDrawDataElement.angle
				EtDrawDataElement.angle = EtDrawDataElement.angle - Rad

			Case debug_m.ElementSpline
				'6:スプライン
				Spline.SplineEndHosei()
		End Select
	End Sub

	''' <summary>
	''' Copies three geometry tolerances from INIFileData into the current drawing's Etmemory slot.
	''' Every other condition field is reset to its type's default through Nothing.
	''' </summary>
	Public Sub InitCondMCB()
		With Etmemory(Eizumenid)
			.SamePointWidth = INIFileData.Other.SamePointWidth
			.MakeLineDis = INIFileData.Other.MakeLineDis
			.MakeLineDeg = INIFileData.Other.MakeLineDeg
			.MaterialNo = Nothing
			.AtsusaNo = Nothing
			.CondNo = Nothing
			.MinRPress = Nothing
			.MinRSpeed = Nothing
			.MinRToolNo = Nothing
			.MinRCutterId = Nothing
			'===================
			.PORCUT = Nothing
			.fAllPen = Nothing
			.AllPenPress = Nothing
			.AllPenSpeed = Nothing
			'最小R用

			.StartPress = Nothing
			.EndPosID = Nothing
			.Deg1 = Nothing
			.Deg2 = Nothing
			.Deg3 = Nothing
			.Deg4 = Nothing
			.Deg5 = Nothing
			.Deg6 = Nothing
			.subDeg1 = Nothing
			.subDeg2 = Nothing
			.subDeg3 = Nothing
			.subDeg4 = Nothing
			.subDeg5 = Nothing
			.subDeg6 = Nothing
			.MinR = Nothing
			.MinArc = Nothing
			.EndOffsetX = Nothing
			.EndOffsetY = Nothing
			'===================
			.Work = Nothing
			.BreakCheck = Nothing
			.BreakLength = Nothing
		End With
	End Sub

	Public Sub dbClose()
	End Sub

	''' <summary>
	''' Changes drive and directory to the series folder under EsMyDocFolder, so the load calls run
	''' there. The order matters: the joken data is loaded before it is sorted. If any load throws,
	''' the current directory stays at the series folder.
	''' </summary>
	Public Sub dbOpen()
		Dim DataPath As String

		ChDrive(Left(EsMyDocFolder, 1))
		DataPath = EsMyDocFolder & "\" & CFGFileData.Config.SeriesName
		ChDir(DataPath)

		'Config.mdb から条件選択リストのデータを作る
		Call CondSetLoad()

		'Joken.mdb から Etjoken をつくる
		Call JokenLoad()

		'Etjoken.idでソートする
		Call JokenSort()

		Call grdCutConditionNameLoad()

		Call CutLoad()

		ChDir(EsMyDocFolder)
	End Sub

	''' <summary>
	''' Runs the save calls in the series folder, in the same way as dbOpen, and then returns to
	''' EsMyDocFolder.
	''' </summary>
	Public Sub dbSave()
		Dim DataPath As String


		ChDrive(Left(EsMyDocFolder, 1))
		DataPath = EsMyDocFolder & "\" & CFGFileData.Config.SeriesName
		ChDir(DataPath)

		'テーブル更新
		Call grdCutConditionNameSave()

		Call JokenSave()

		'条件マスタデータを作る
		Call CondSetSave()

		ChDir(EsMyDocFolder)
	End Sub

	Public Sub FavSettingsOpen()

		Call FavSettingsLoad()

		' An empty first favourite entry is taken to mean no saved favourites, and the defaults
		' are filled in.
		If Setup.FavSettings(0, 0).Value = Nothing Then
			Call SetFavDafault()
		End If

	End Sub

End Module
