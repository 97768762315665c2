' Draws the elements of a drawing (lines, arcs, circles, ellipses, splines and text) onto the
' shared graphics object EDrawObjGraphic. Model coordinates are divided by the scale SRitu,
' shifted by the drawing origin taken from jele3, flipped in y against the client height in
' millimetres, and then converted to pixels. The public entry points set that scale and origin,
' and most of them load element records into Databuff1. MInsert copies a record into the class
' fields (itype, sx, sy, X, Y, Iangle), and D_select then picks one drawing routine by itype. All
' state is held in class fields, so MInsert must run before D_select; the drawing routines also
' overwrite sx, sy, X and Y in place. Splines span several calls: a type 6 record opens a point
' buffer, type 5 and type 8 records fill it, and the next type 6 record draws it and clears it.
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Friend Class Draw1
	''' <summary>
	''' OLE colour of the current element's layer. D_select sets it, and GetPenObject and BText read
	''' it.
	''' </summary>
	Dim DrawColor As Integer

	''' <summary>
	''' Y and X hold the element's second point. For types 4 and 7 they hold sizes instead: ellipse
	''' semi-axes or text height and width.
	''' </summary>
	Dim Y As Single
	Dim sy As Single
	Dim sx As Single
	Dim X As Single
	''' <summary>
	''' Angle in degrees for arcs, ellipses and text. Bcircle reads it as the radius in model units.
	''' </summary>
	Dim Iangle As Single
	Dim iFitSplineFlg As Short
	Dim itype As Short
	Dim iflag As Short
	Dim iTextIndex As Short
	Dim lcount As Integer
	Dim Selecount As Integer
	Dim Szumenid As Short
	''' <summary>
	''' Origin of the drawing in screen millimetres. It is added after a model value is divided by
	''' SRitu.
	''' </summary>
	Dim Shoseix As Single
	''' <summary>
	''' Scale divisor from model units to screen millimetres, set by each entry point.
	''' </summary>
	Dim SRitu As Single
	Dim Shoseiy As Single
	''' <summary>
	''' Origin used only for a line's end point in Bline. Every entry point sets it equal to
	''' Shoseix/Shoseiy.
	''' </summary>
	Dim Shoseix1 As Single
	Dim Shoseiy1 As Single
	Dim TextRad As Single
	Const PIx2 As Double = 2 * System.Math.PI
	Dim iLayerID As Short

	Dim DrawScaleHeight As Single
	Dim DrawScaleWidth As Single
	''' <summary>
	''' Index 0 keeps the header record that opened a spline, and index 1 keeps the record that
	''' closes it.
	''' </summary>
	Dim DumyPoint(1) As DataElement
	''' <summary>
	''' Points collected for the open spline, filled by BStockSpline. SpPointCount is the next free
	''' slot.
	''' </summary>
	Dim SplinePoint() As PointSpline
	Dim preview As Boolean
	Dim SpPointCount As Integer
	''' <summary>
	''' Work arrays for the fitted spline. ST holds the cumulative chord length at each point,
	''' SpA/SpB hold the elimination coefficients, M holds the solved second derivatives for one
	''' axis, and m1/m2 hold them for x and y.
	''' </summary>
	Dim ST() As Single
	Dim SPy() As Single
	Dim SPx() As Single
	Dim SpA() As Single
	Dim SpB() As Single
	Dim M() As Single
	Dim m1() As Single
	Dim m2() As Single

	Private Sub BSpDumy()
		Dim ii As Short


        ' While a spline is open, this record closes it. The header is stored, collection is
        ' switched off, and the buffered points are drawn if a buffer was allocated.
        If SpDraw = True Then
            DumyPoint(1).uiType = itype
            DumyPoint(1).X1 = sx
            DumyPoint(1).Y1 = sy
            DumyPoint(1).X2 = X
            DumyPoint(1).Y2 = Y
            DumyPoint(1).angle = Iangle
            DumyPoint(1).Uiflag = iflag
            DumyPoint(1).TextIndex = iTextIndex
            SpDraw = False
            If UBound(SplinePoint) <> 0 Then
                ' In fit mode (TextIndex 1), angle + 1 control points are passed. Otherwise the
                ' number of points actually collected is passed.
                If DumyPoint(0).TextIndex = 1 Then
                    ii = CShort(DumyPoint(0).angle + 1)
                    BSpline(ii, DumyPoint(0).TextIndex)
                Else
                    ii = CShort(SpPointCount)
                    BSpline(ii, DumyPoint(0).TextIndex)
                End If
            End If
            ' The buffer is shrunk to one slot and the counter reset, so the next spline starts
            ' empty.
            ReDim SplinePoint(0)
            SpPointCount = 0
        Else
            DumyPoint(0).uiType = itype
            DumyPoint(0).X1 = sx
            DumyPoint(0).Y1 = sy
            DumyPoint(0).X2 = X
            DumyPoint(0).Y2 = Y
            DumyPoint(0).angle = Iangle
            DumyPoint(0).Uiflag = iflag
            DumyPoint(0).TextIndex = iFitSplineFlg
            DumyPoint(0).TextIndex = iTextIndex

            ' iTextIndex and iFitSplineFlg both come from Databuff1.TextIndex in MInsert, so
            ' TextIndex here is the fit flag. angle is the point count, and zero opens nothing.
            If DumyPoint(0).angle <> 0 Then
                If DumyPoint(0).TextIndex = 1 Then
                    ' Fit mode gets angle + 1 as the upper bound, leaving room for the duplicated
                    ' last point. Other modes store two points per record, so angle 4 gives upper
                    ' bound 9, which is 10 slots.
                    ReDim SplinePoint(CInt(DumyPoint(0).angle + 1))
                Else
                    ReDim SplinePoint(CInt((DumyPoint(0).angle * 2 + 1)))
                End If

                SpDraw = True
            End If
        End If

    End Sub

    Private Sub BText()
		Dim iNo As Integer
		Dim rY, rX As Single
		Dim SaveMatrix As System.Drawing.Drawing2D.Matrix
		Dim pTextFont As Font
		Dim ptmpTextColor As Color


		' The current transform is saved because translate, rotate and scale are applied below and
		' must be undone for the next element.
		SaveMatrix = EDrawObjGraphic.Transform
		On Error Resume Next  '2008.02.01
		' Moves the anchor along the text's up direction by the height Y. With Iangle 90 and Y 10,
		' sx drops by 10 and sy is unchanged. The constant is π/180.
		sx = sx - Y * System.Math.Sin(Iangle * 0.017453292519943295)
		sy = sy + Y * System.Math.Cos(Iangle * 0.017453292519943295)


        rX = sx / SRitu + Shoseix
        rY = DrawScaleHeight - (sy / SRitu + Shoseiy)
        ' Index of this text's string in M_main.DxfText.
        iNo = DXF_m.Databuff1.TextIndex


        ' On the main form, a dotted pen (highlighted) gives light grey text and a white pen gives
        ' white text. Every other case uses the layer colour.
        If TypeOf EDrawObj Is Form1 Then
            If EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Dot Then
                ptmpTextColor = ColorTranslator.FromOle(&HC0C0C0)
            ElseIf CType(EDrawObj.drawPen.Color, Color) = Color.White Then
                ptmpTextColor = Color.White
            Else
                ptmpTextColor = ColorTranslator.FromOle(CInt(DrawColor))
            End If
        Else
            ptmpTextColor = ColorTranslator.FromOle(CInt(DrawColor))
        End If

        ' Height in millimetres times 3.937 gives hundredths of an inch. Text under 4 of those is
        ' skipped, for example Y 10 with SRitu 10 gives 3.937. The exit comes before the transform
        ' is changed, so nothing needs restoring.
        If (Math.Abs(Y) / SRitu * 3.937) < 4 Then Exit Sub

        Dim TextFormat As New System.Drawing.StringFormat()
        MtextFormatSet(TextFormat)

        ' Height and width go to LogFontSet in hundredths of an inch, and the angle in tenths of a
        ' degree.
        Dim H As Short = CShort(Y / SRitu * 3.937)
        Dim W As Short = CShort(X / SRitu * 3.937)
        Dim FontKaiten As Short = CShort(Iangle * 10)
        Dim Kaiten As Short = CShort(Iangle * 10)

        LogFontSet(H, W, FontKaiten, Kaiten)
        pTextFont = LogFontToFont(lpLogFont)

        ' The origin is moved to the anchor so the string can be drawn at (0,0). The rotation is
        ' negative because screen y grows downward.
        EDrawObjGraphic.TranslateTransform(ToPixelsX(rX, ScaleMode.Millimeters), ToPixelsY(rY, ScaleMode.Millimeters))
        EDrawObjGraphic.RotateTransform(-Iangle)

        ' The glyphs are stretched horizontally by lfWidth·2/lfHeight. A width of 5 and a height
        ' of 10 gives factor 1.
        EDrawObjGraphic.ScaleTransform(((lpLogFont.lfWidth * 2) / lpLogFont.lfHeight), 1)

		Dim pTextBrush As New System.Drawing.SolidBrush(ptmpTextColor)
		EDrawObjGraphic.DrawString(M_main.DxfText(iNo).McamText, pTextFont, pTextBrush, 0, 0, TextFormat)
		pTextBrush.Dispose()
		TextFormat.Dispose()

        pTextFont.Dispose()
        EDrawObjGraphic.Transform = SaveMatrix
    End Sub


	'　Ｍデータ読込パターン１

	Public Sub Mread1(ByRef zumenid As Short, ByRef Lritu As Single)


        Static sGroup As System.IntPtr

        ' Reads the single element at E_FirstAdress through GetMimData and draws it. E_FirstAdress
        ' then moves to that element's Lpafter, so repeated calls walk the chain one record per
        ' call.
        SRitu = Lritu
        sGroup = E_FirstAdress
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny

        ' The client height in millimetres is kept because every routine flips y as
        ' DrawScaleHeight minus the model y.
        DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
        DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
        GetMimData(sGroup, Databuff1)
        MInsert()
        D_select()
        E_FirstAdress = Databuff1.Lpafter
    End Sub

    '　Ｍデータ読込パターン３
    Public Sub Mread_EN(ByRef zumenid As Short, ByRef Lritu As Single)
        ' Scales one element by Lritu about the point (WK_HL, WK_VR)·SsRitu, then draws it and
        ' advances E_FirstAdress. SRitu comes from SsRitu here, not from Lritu.
        Static sMim As System.IntPtr
        Dim XWk1, XWk2 As Double
        Dim YWk1, YWk2 As Double

        '編集用
        SRitu = SsRitu
        sMim = E_FirstAdress
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny

        DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
        DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
        GetEle2(Databuff1, sMim)
        MInsert()

        ' Points are made relative to the pivot before scaling. With pivot x 100, sx 150 and Lritu
        ' 2, the new sx is 100 + 2·50 = 200.
        XWk1 = sx - jele3(0).WK_HL * SsRitu
        YWk1 = sy - jele3(0).WK_VR * SsRitu
        XWk2 = X - jele3(0).WK_HL * SsRitu
        YWk2 = Y - jele3(0).WK_VR * SsRitu


        sx = CSng(Lritu * XWk1 + jele3(0).WK_HL * SsRitu)
        sy = CSng(Lritu * YWk1 + jele3(0).WK_VR * SsRitu)
        ' For ellipses and text, X and Y are sizes, so they are scaled without the pivot.
        If (itype = 4) Or (itype = 7) Then
            X = X * Lritu
            Y = Y * Lritu
        Else
            X = CSng(Lritu * XWk2 + jele3(0).WK_HL * SsRitu)
            Y = CSng(Lritu * YWk2 + jele3(0).WK_VR * SsRitu)
        End If

        ' A circle's radius is stored in Iangle, so it scales too.
        If itype = 3 Then Iangle = Iangle * Lritu

        D_select()
        E_FirstAdress = Databuff1.Lpafter

    End Sub

    '　Ｍデータ読込パターン２
    Public Sub Kaiten(ByRef zumenid As Short, ByRef Lritu As Single, ByRef Lkaitenrad As Double)
		'(変) 座標回転
		Static sMim As System.IntPtr

		' Rotates one element by Lkaitenrad radians about the point (WK_HL, WK_VR)·SsRitu, then
		' draws it and advances E_FirstAdress.
		Dim CosK, SinK As Double
		Dim RadKeep1, RadKeep2 As Double
		Dim WLkeep1, WLkeep2, LStartX, LStartY, LEndX, LEndY As Single

		SRitu = Lritu
		sMim = E_FirstAdress
		Shoseix = jele3(zumenid).Kitenx
		Shoseiy = jele3(zumenid).Kiteny
		Shoseix1 = jele3(zumenid).Kitenx
		Shoseiy1 = jele3(zumenid).Kiteny

		DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
		DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))

		GetEle2(Databuff1, sMim)
		MInsert()
		'座標変換　回転する点を基にする。
		If (itype = 4) Or (itype = 7) Then
			LStartX = sx - jele3(0).WK_HL * SsRitu
			LStartY = sy - jele3(0).WK_VR * SsRitu
		Else
			LStartX = sx - jele3(0).WK_HL * SsRitu
			LStartY = sy - jele3(0).WK_VR * SsRitu
			LEndX = X - jele3(0).WK_HL * SsRitu
			LEndY = Y - jele3(0).WK_VR * SsRitu
		End If
		' Each point is turned into a distance and an angle (CreateRad) about the pivot. The turn
		' is added and the point rebuilt. With pivot (0,0), point (10,0) and a turn of π/2, the
		' result is (0,10).
		WLkeep1 = CSng(System.Math.Sqrt(System.Math.Pow(LStartX, 2) + System.Math.Pow(LStartY, 2)))
		WLkeep2 = CSng(System.Math.Sqrt(System.Math.Pow(LEndX, 2) + System.Math.Pow(LEndY, 2)))

		RadKeep1 = CreateRad(LStartX, LStartY)
		RadKeep2 = CreateRad(LEndX, LEndY)

		CosK = System.Math.Cos(RadKeep1 + Lkaitenrad)
        sx = CSng(CosK * WLkeep1 + jele3(0).WK_HL * SsRitu)
        ' CosK is reused here to hold the sine for the y coordinate.
        CosK = System.Math.Sin(RadKeep1 + Lkaitenrad)
        sy = CSng(CosK * WLkeep1 + jele3(0).WK_VR * SsRitu)

        ' For ellipses and text only the start point moves. Their orientation is turned by adding
        ' the rotation in degrees to Iangle.
        If (itype <> 4) And (itype <> 7) Then
            SinK = System.Math.Cos(RadKeep2 + Lkaitenrad)
            X = CSng(SinK * WLkeep2 + jele3(0).WK_HL * SsRitu)
            SinK = System.Math.Sin(RadKeep2 + Lkaitenrad)
            Y = CSng(SinK * WLkeep2 + jele3(0).WK_VR * SsRitu)
		Else
			Iangle = CSng(Iangle + Lkaitenrad * 180.0# / System.Math.PI)
		End If


        D_select()
        E_FirstAdress = Databuff1.Lpafter

	End Sub


	'　Ｍデータ読込パターン３
	Public Sub Mirror(ByRef zumenid As Short, ByRef Lritu As Single, ByRef bHVflag As Boolean)
		' 座標反転
		Static sMim As System.IntPtr


		' Reflects one element in x, then draws it and advances E_FirstAdress.
		SRitu = Lritu
		sMim = E_FirstAdress
		Shoseix = jele3(zumenid).Kitenx
		Shoseiy = jele3(zumenid).Kiteny
		Shoseix1 = jele3(zumenid).Kitenx
		Shoseiy1 = jele3(zumenid).Kiteny

		DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
		DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))

        GetEle2(Databuff1, sMim)
        MInsert()

        ' -sx + Shoseix mirrors across x = Shoseix/2, so with Shoseix 100, 30 becomes 70. Sizes of
        ' ellipses and text are left alone.
        sx = sx * (-1) + Shoseix
        If (itype <> 4) And (itype <> 7) Then X = X * (-1) + Shoseix
        ' An arc's signed sweep is negated, because mirroring reverses its direction.
        If itype = 2 Then Iangle = -Iangle
        D_select()
        E_FirstAdress = Databuff1.Lpafter
    End Sub

	''' <summary>
	''' Draws an arc with centre (X,Y), start point (sx,sy) and signed sweep Iangle in degrees. If
	''' the start point lies more than 800 mm from the centre on either axis, the arc is drawn as a
	''' chain of 1° chords; otherwise DrawArc is used.
	''' </summary>
	Private Sub BArc()
		'   1. 円の中心に対する角度1 ラジアン
		'   2. 円の中心に対する角度2 ラジアン
		'   3. 角度１のＸ座標
		'   4. 角度１のＹ座標



		Dim StartAngle, SweepAngle, angle As Double
		Dim Stx, Etx As Single
		Dim dX, dY As Single
		Dim dRadius As Single
		Dim CenX, CenY As Single
		Dim zuukei As Boolean
        Dim pPenObj As System.Drawing.Pen
        Dim radian As Double

        On Error GoTo L0
        'まず円か弧を検知する。EDrawObjGraphic

        On Error Resume Next

        StartAngle = 0
        SweepAngle = 0
        Stx = 0
        Etx = 0
        CenX = 0
        CenY = 0


        pPenObj = GetPenObject()

        CenX = CSng(X / SRitu + Shoseix)
        CenY = CSng(DrawScaleHeight - (Y / SRitu + Shoseiy))
        If Math.Abs(CenX - (sx / SRitu + Shoseix)) > 800 Then
            zuukei = True
        Else
            If Math.Abs(CenY - (DrawScaleHeight - (sy / SRitu + Shoseiy))) > 800 Then
                zuukei = True
            End If
        End If

        dX = sx - X
        dY = sy - Y

        ' The arc is measured from the start point's angle about the centre. A negative sweep
        ' moves the start back so the range always runs upward. With a start of 0.5 rad and Iangle
        ' -30, the range becomes about -0.024 to 0.5.
        SweepAngle = CSng(Math.Abs(Iangle * System.Math.PI / 180)) 'アーク部分を扇形をベースに計算する。
        StartAngle = CreateRad(dX, dY)
        angle = StartAngle + SweepAngle
        If Iangle < 0 Then
            radian = StartAngle
            StartAngle = radian - SweepAngle
            angle = radian
        End If

        ' The degree values are taken before wrapping, so DrawArc receives the unwrapped range.
        Stx = CSng(StartAngle / System.Math.PI * 180)
        Etx = CSng(angle / System.Math.PI * 180)

        ' Both angles are wrapped once into 0..2π for the chord branch.
        If StartAngle > PIx2 Then
            StartAngle = StartAngle - PIx2
        ElseIf StartAngle < 0 Then
            StartAngle = PIx2 + StartAngle
        End If

        If angle > PIx2 Then
            angle = angle - PIx2
        ElseIf angle < 0 Then
            angle = PIx2 + angle
        End If

        dRadius = CSng(Math.Sqrt(dX * dX + dY * dY) / SRitu)

        If zuukei = True Then
            Dim RightX As Single
            Dim RightY As Single
            Dim LeftX As Single
            Dim LeftY As Single
            Dim dRisometer As Single
            Dim dSa As Single
            Dim PreRightX As Single
            Dim PreRightY As Single
            Dim iCount As Short
            Dim Inc As Single
            Dim Add As Single

            dRisometer = 1 * 0.017453292! '1゛間隔とする。



            ' The span is forced positive, so an end angle below the start angle still gives the
            ' arc between them.
            Add = CSng(angle - StartAngle)
            dSa = Add
            If dSa < 0 Then dSa = CSng(PIx2 + dSa)

            RightX = CSng(dRadius * Math.Cos(StartAngle) + CenX)
            RightY = CSng(CenY - dRadius * Math.Sin(StartAngle))

            LeftX = CSng(dRadius * Math.Cos(angle) + CenX)
            LeftY = CSng(CenY - dRadius * Math.Sin(angle))

            If dSa < dRisometer Then
                EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(RightX, ScaleMode.Millimeters)), CSng(ToPixelsY(RightY, ScaleMode.Millimeters)), CSng(ToPixelsX(LeftX, ScaleMode.Millimeters)), CSng(ToPixelsY(LeftY, ScaleMode.Millimeters)))
            Else

                ' For a 90° span, 1.5708/0.017453 − 0.9 = 89.1 rounds to 89 one-degree chords. A
                ' final chord then closes onto the exact end point.
                iCount = CShort(dSa / dRisometer - 0.9)
                dSa = dSa / iCount
                PreRightX = RightX
                PreRightY = RightY

                For i As Short = 1 To iCount
                    Inc = CSng(StartAngle + dRisometer * i)
                    If Inc > PIx2 Then Inc = Inc - PIx2
                    RightX = CSng(dRadius * Math.Cos(Inc) + CenX)
                    RightY = CSng(CenY - dRadius * Math.Sin(Inc))
                    EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(PreRightX, ScaleMode.Millimeters)), CSng(ToPixelsY(PreRightY, ScaleMode.Millimeters)), CSng(ToPixelsX(RightX, ScaleMode.Millimeters)), CSng(ToPixelsY(RightY, ScaleMode.Millimeters)))
                    PreRightX = RightX
                    PreRightY = RightY
                Next i
                EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(PreRightX, ScaleMode.Millimeters)), CSng(ToPixelsY(PreRightY, ScaleMode.Millimeters)), CSng(ToPixelsX(LeftX, ScaleMode.Millimeters)), CSng(ToPixelsY(LeftY, ScaleMode.Millimeters)))
            End If

        Else

            ' GDI+ measures angles clockwise while the model measures them anticlockwise, so both
            ' the start and the sweep are negated.
            EDrawObjGraphic.DrawArc(pPenObj, CSng(ToPixelsX(CenX - dRadius, ScaleMode.Millimeters)), CSng(ToPixelsY(CenY - dRadius, ScaleMode.Millimeters)), CSng(ToPixelsX(dRadius * 2, ScaleMode.Millimeters)), CSng(ToPixelsY(dRadius * 2, ScaleMode.Millimeters)), -Stx, Stx - Etx)
        End If

L0:
        ' The pen came from GetPenObject, so it is disposed on every path through the label.
        pPenObj.Dispose()
    End Sub

    ''' <summary>
    ''' Draws an ellipse with centre (sx,sy), semi-axes X and Y, rotated by Iangle degrees. It is
    ''' drawn as 108 chords.
    ''' </summary>
    Private Sub BElipse()

        On Error GoTo L0
        'まず円か楕円を検知する。EDrawObjGraphic
        On Error Resume Next
        Dim i As Short
        Dim Sx2, Sy2, Bx2, By2 As Single
        Dim Bx3, By3 As Single
        Dim Linf As Single
        Dim Pugen As Single '変換元 180 = PI，‥‥PI≒ 3.141592654
        Dim pPenObj As System.Drawing.Pen

        ' Step angle in radians. 108 steps of 0.058177643 make 2π, so the outline closes.
        Pugen = 0.058177643
        Bx2 = 0
        By2 = 0

        pPenObj = GetPenObject()
        ' Unlike the other routines, the y flip is applied at draw time (DrawScaleHeight − Sy2)
        ' rather than here.
        sx = sx / SRitu + Shoseix
        sy = sy / SRitu + Shoseiy
        X = X / SRitu
        Y = Y / SRitu

        Iangle = CSng(Iangle * System.Math.PI / 180)

        ' The polar radius of an ellipse is r = a·b/√(a²sin²t + b²cos²t). At t = 0 this is X, so
        ' the first point lies at the end of the X axis, turned by Iangle.
        Linf = CSng((X * Y) / System.Math.Sqrt(Math.Pow(X, 2) * Math.Pow(System.Math.Sin(0), 2) + Math.Pow(Y, 2) * Math.Pow(System.Math.Cos(0), 2)))
        Sx2 = CSng(sx + Linf * System.Math.Cos(Iangle))
        Sy2 = CSng(sy + Linf * System.Math.Sin(Iangle))

        ' A zero-length line at the first point.
        EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(Sx2, ScaleMode.Millimeters)), CSng(ToPixelsY(DrawScaleHeight - Sy2, ScaleMode.Millimeters)), CSng(ToPixelsX(Sx2, ScaleMode.Millimeters)), CSng(ToPixelsY(DrawScaleHeight - Sy2, ScaleMode.Millimeters)))

        For i = 1 To 108
            Linf = CSng((X * Y) / System.Math.Sqrt(Math.Pow(X, 2) * Math.Pow(System.Math.Sin(i * Pugen), 2) + Math.Pow(Y, 2) * Math.Pow(System.Math.Cos(i * Pugen), 2)))


            Bx3 = Sx2 '前回ラインの終点が今回の始点
            By3 = Sy2
            Sx2 = CSng(sx + Linf * System.Math.Cos(Iangle + (i * Pugen)))
            Sy2 = CSng(sy + Linf * System.Math.Sin(Iangle + (i * Pugen)))
            EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(Bx3, ScaleMode.Millimeters)), CSng(ToPixelsY(DrawScaleHeight - By3, ScaleMode.Millimeters)), CSng(ToPixelsX(Sx2, ScaleMode.Millimeters)), CSng(ToPixelsY(DrawScaleHeight - Sy2, ScaleMode.Millimeters)))

        Next i

L0:
        pPenObj.Dispose()
    End Sub


	''' <summary>
	''' Draws a circle with centre (sx,sy) and radius Iangle/SRitu. A radius over 1000 mm is drawn
	''' as 72 chords of 5°, and each chord is drawn only if its end points can reach the visible
	''' area. Smaller circles use DrawEllipse.
	''' </summary>
	Private Sub Bcircle()

        On Error GoTo L0

        Dim Sx2, Sy2, Bx2, By2 As Single
        Dim i As Short
        Dim Scx, Scy, R2 As Single
        Dim Rstep As Single
        Dim pPenObj As System.Drawing.Pen

        '編集
        pPenObj = GetPenObject()

        Scx = CSng(sx / SRitu + Shoseix)
        Scy = CSng(DrawScaleHeight - (sy / SRitu + Shoseiy))
        ' The radius is converted to millimetres in place, so Iangle no longer holds the model
        ' value after this.
        Iangle = Math.Abs(Iangle / SRitu)
        If Scx - Iangle < 0! And Scx + Iangle > DrawScaleWidth Then
            If Scx - Iangle > DrawScaleHeight Or Scx + Iangle < 0! Then
                Exit Sub
            End If
        End If
        If Iangle > 1000! Then
            Rstep = CSng(2 * System.Math.PI / 72) '5° ピッチの角度(ラジアン)
            Sx2 = CSng(Iangle * System.Math.Cos(0) + Scx)
            Sy2 = CSng(Scy - Iangle * System.Math.Sin(0))

            For i = 1 To 72 '360／5＝72
                R2 = CSng(Rstep * i) '前回ラインの終点が今回の始点

                If R2 > PIx2 Then
                    R2 = R2 - CSng(PIx2)
                End If

                Bx2 = Sx2
                By2 = Sy2
                Sx2 = CSng(Iangle * System.Math.Cos(R2) + Scx)
                Sy2 = CSng(Scy - Iangle * System.Math.Sin(R2))
                ' A chord is skipped only when both ends lie beyond the same edge of the client
                ' area.
                If (Bx2 > 0! Or Sx2 > 0!) Then
                    If (Bx2 < DrawScaleWidth Or Sx2 < DrawScaleWidth) Then
                        If (By2 > 0! Or Sy2 > 0!) Then
                            If (By2 < DrawScaleHeight Or Sy2 < DrawScaleHeight) Then
                                EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(Bx2, ScaleMode.Millimeters)), CSng(ToPixelsY(By2, ScaleMode.Millimeters)), CSng(ToPixelsX(Sx2, ScaleMode.Millimeters)), CSng(ToPixelsY(Sy2, ScaleMode.Millimeters)))
                            End If
                        End If
                    End If
                End If
            Next i
        Else
            EDrawObjGraphic.DrawEllipse(pPenObj, CSng(ToPixelsX(Scx - Iangle, ScaleMode.Millimeters)), CSng(ToPixelsY(Scy - Iangle, ScaleMode.Millimeters)), CSng(ToPixelsX(Iangle * 2, ScaleMode.Millimeters)), CSng(ToPixelsY(Iangle * 2, ScaleMode.Millimeters)))
        End If
L0:
        pPenObj.Dispose()
    End Sub


	'　直線の描画
	Private Sub Bline()
		' Draws a straight segment. When DrawOBJ is False, the segment is first clipped to the
		' client area widened by 1 mm. Segments that lie entirely outside jump to L0 without
		' drawing.
		Dim dX, dY As Single
		Dim pPenObj As System.Drawing.Pen

		On Error GoTo L0

		pPenObj = GetPenObject()

		sx = sx / SRitu + Shoseix
		sy = DrawScaleHeight - (sy / SRitu + Shoseiy)

		' The end point uses Shoseix1/Shoseiy1, which every entry point sets equal to the start
		' origin.
		X = X / SRitu + Shoseix1
		Y = DrawScaleHeight - (Y / SRitu + Shoseiy1)

		If DrawOBJ = False Then

			' Vertical and horizontal segments are clamped coordinate by coordinate. For example,
			' x 50 with y from −20 to 30 becomes y from −1 to 30.
			dX = sx - X : dY = sy - Y : If dX = 0 Then

				If (sx < 0 Or sx > DrawScaleWidth + 1) Then
					GoTo L0
				End If
				If sy < 0 Then
					sy = -1
				ElseIf sy > DrawScaleHeight + 1 Then
					sy = CSng(DrawScaleHeight + 1)
				End If
				If Y < 0 Then
					Y = -1
				ElseIf Y > DrawScaleHeight + 1 Then
					Y = CSng(DrawScaleHeight + 1)
				End If
			ElseIf dY = 0 Then
				If (sy < 0 Or sy > DrawScaleHeight + 1) Then
					GoTo L0
				End If
				If sx < 0 Then
					sx = -1
				ElseIf sx > DrawScaleWidth + 1 Then
					sx = CSng(DrawScaleWidth + 1)
				End If
				If X < 0 Then
					X = -1
				ElseIf X > DrawScaleWidth + 1 Then
					X = CSng(DrawScaleWidth + 1)
				End If
			Else
				' These two cases exclude dX = 0 and dY = 0, so the slope dK is finite and
				' non-zero, and the divisions by dK below are defined. Each end point off an edge
				' is moved along y = dK·x + dc to that edge plus 1 mm.
				Dim dK, dc As Single
				dK = dY / dX
				dc = sy - dK * sx
				If sx < 0 Then
					If X < 0 Then GoTo L0
					If sx < sy Then
						sx = -1
						sy = CSng(dK * sx + dc)
					Else
						If Y < 0 Then GoTo L0
						sy = -1
						sx = CSng((sy - dc) / dK)
					End If
				ElseIf sx > DrawScaleWidth Then
					If X > DrawScaleWidth Then GoTo L0
					If sx - DrawScaleWidth > sy - DrawScaleHeight Then
						sx = DrawScaleWidth + 1
						sy = CSng(dK * sx + dc)
					Else
						If Y > DrawScaleWidth Then GoTo L0
						sy = DrawScaleHeight + 1
						sx = CSng((sy - dc) / dK)
					End If
				End If

				If X < 0 Then
					If X < Y Then
						X = -1
						Y = CSng(dK * X + dc)
					Else
						Y = -1
						X = CSng((Y - dc) / dK)
					End If
				ElseIf X > DrawScaleWidth Then
					If X - DrawScaleWidth > Y - DrawScaleHeight Then
						X = DrawScaleWidth + 1
						Y = CSng(dK * X + dc)
					Else
						Y = DrawScaleHeight + 1
						X = CSng((Y - dc) / dK)
					End If
				End If

				' The y-edge pass runs after the x-edge pass, so a point moved onto a side edge
				' can still be pulled in from the top or bottom.
				If sy < 0 Then
					If Y < 0 Then GoTo L0
					sy = -1
					sx = CSng((sy - dc) / dK)
				ElseIf sy > DrawScaleHeight Then
					If Y > DrawScaleHeight Then GoTo L0
					sy = DrawScaleHeight + 1
					sx = CSng((sy - dc) / dK)
				End If
				If Y < 0 Then
					Y = -1
					X = CSng((Y - dc) / dK)
				ElseIf Y > DrawScaleHeight Then
					Y = DrawScaleHeight + 1
					X = CSng((Y - dc) / dK)
				End If
			End If

		End If


        EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(sx, ScaleMode.Millimeters)), CSng(ToPixelsY(sy, ScaleMode.Millimeters)), CSng(ToPixelsX(X, ScaleMode.Millimeters)), CSng(ToPixelsY(Y, ScaleMode.Millimeters)))

L0:
        pPenObj.Dispose()
    End Sub

    ''' <summary>
    ''' Adds the current record's points to the open spline. Nothing is stored unless SpDraw is set.
    ''' </summary>
    Private Sub BStockSpline()
        If SpDraw Then
            SplinePoint(SpPointCount).X1 = sx
            SplinePoint(SpPointCount).Y1 = sy
            SpPointCount = SpPointCount + 1

            ' In fit mode one point is stored per record. When the count reaches the header's
            ' angle, the end point is stored and then stored again at the next index. Other modes
            ' store both ends, two per record.
            If DumyPoint(0).TextIndex = 1 Then
                If DumyPoint(0).angle = SpPointCount Then
                    SplinePoint(SpPointCount).X1 = X
                    SplinePoint(SpPointCount).Y1 = Y
                    SpPointCount = SpPointCount + 1
                    SplinePoint(SpPointCount).X1 = X
                    SplinePoint(SpPointCount).Y1 = Y
                End If
            Else
                SplinePoint(SpPointCount).X1 = X
                SplinePoint(SpPointCount).Y1 = Y
                SpPointCount = SpPointCount + 1
            End If
        End If

    End Sub
    'ＢＳｐｌｉｎｅ関数
    Private Sub BSpline(ByRef Point As Short, ByRef iFitFlag As Short)
        ' With iFitFlag 0, draws a polyline through SplinePoint(0..Point−1). Otherwise fits an
        ' interpolating cubic spline per axis, parameterised by cumulative chord length, and draws
        ' it as short segments.
        Dim i, X0, X1 As Short   'Point は制御点の総数（100以下）
        Dim sD, d0, d1, dx, e, f, g, h As Single
        Dim iStart As Single
        Dim BstartX, BStartY, BEndx, BendY As Single
        Dim ETmpX, ETmpY As Single
        Dim pPenObj As System.Drawing.Pen
        On Error Resume Next
        On Error Resume Next

        pPenObj = GetPenObject()

        ' X0 is 0 here, so drawing starts with a zero-length line at the first point. This seeds
        ' BEndx/BendY for the chained segments.
        BstartX = CSng(SplinePoint(X0).X1 / SRitu + Shoseix)
        BStartY = CSng(DrawScaleHeight - (SplinePoint(X0).Y1 / SRitu + Shoseiy))
        BEndx = CSng(SplinePoint(X0).X1 / SRitu + Shoseix)
        BendY = CSng(DrawScaleHeight - (SplinePoint(X0).Y1 / SRitu + Shoseiy))

        EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(BstartX, ScaleMode.Millimeters)), CSng(ToPixelsY(BStartY, ScaleMode.Millimeters)), CSng(ToPixelsX(BEndx, ScaleMode.Millimeters)), CSng(ToPixelsY(BendY, ScaleMode.Millimeters)))

        If iFitFlag = 0 Then
            For i = 0 To Point - 1

                BstartX = BEndx
                BStartY = BendY
                BEndx = CSng(SplinePoint(i).X1 / SRitu + Shoseix)
                BendY = CSng(DrawScaleHeight - (SplinePoint(i).Y1 / SRitu + Shoseiy))
                EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(BstartX, ScaleMode.Millimeters)), CSng(ToPixelsY(BStartY, ScaleMode.Millimeters)), CSng(ToPixelsX(BEndx, ScaleMode.Millimeters)), CSng(ToPixelsY(BendY, ScaleMode.Millimeters)))
            Next

            pPenObj.Dispose()
        Else
            ReDim ST(Point)
            ReDim SPy(Point)
            ReDim SPx(Point)
            ReDim SpA(Point)
            ReDim SpB(Point)
            ReDim M(Point)
            ReDim m1(Point)
            ReDim m2(Point)
            '●●●Range(1, Point)を自動計算
            '〜〜ST()の計算〜〜
            For i = 1 To Point - 1
                sD = CSng(ST(i - 1) + System.Math.Sqrt(System.Math.Pow(SplinePoint(i).X1 - SplinePoint(i - 1).X1, 2) + System.Math.Pow(SplinePoint(i).Y1 - SplinePoint(i - 1).Y1, 2)))
                ST(i) = sD
            Next i

            '〜〜係数===========================================+++++++++++++++
            ' 係数　x(=1)方向，y(=2)方向
            For X1 = 1 To 2
                For X0 = 0 To Point - 1
                    If X1 = 1 Then
                        SPy(X0) = CSng(SplinePoint(X0).X1)
                    Else
                        SPy(X0) = CSng(SplinePoint(X0).Y1)
                    End If

                    SPx(X0) = ST(X0)
                Next


                'ＳｐＡ、ＳｐＢ
                '最初の設定
                X0 = 1
                e = 2
                f = CSng((SPy(X0 + 1) - SPy(X0)) / (SPx(X0 + 1) - SPx(X0)))
                h = CSng((SPy(X0) - SPy(X0 - 1)) / (SPx(X0) - SPx(X0 - 1)))
                dx = CSng((SPx(X0 + 1) - SPx(X0)) / (SPx(X0 + 1) - SPx(X0 - 1)))
                g = CSng(6 * (f - h) / (SPx(X0 + 1) - SPx(X0 - 1)))
                SpA(X0) = e
                SpB(X0) = g
                ' Forward elimination of the tridiagonal system for interior points 1..Point−2.
                ' SpA holds the reduced diagonal and SpB the reduced right-hand side.
                For X0 = 2 To Point - 2
                    sD = CSng((SPx(X0) - SPx(X0 - 1)) / (SPx(X0 + 1) - SPx(X0 - 1)))
                    f = CSng((SPy(X0 + 1) - SPy(X0)) / (SPx(X0 + 1) - SPx(X0)))
                    h = CSng((SPy(X0) - SPy(X0 - 1)) / (SPx(X0) - SPx(X0 - 1)))
                    d1 = CSng(6 * (f - h) / (SPx(X0 + 1) - SPx(X0 - 1)))
                    g = CSng(d1 - sD * g / e)
                    e = CSng(2 - sD * dx / e)
                    SpA(X0) = e
                    SpB(X0) = g
                Next X0
                '===============================================================
                '　係数の計算   Point-2 >= i
                '===============================================================

                X0 = Point - 2
                M(X0 + 1) = 0!
                d0 = CSng(SpB(X0) / SpA(X0))
                M(X0) = CSng(d0) 'ここまでが開始値　ー　Ｃ(Point-2) -> これより後は計算

                For X0 = Point - 3 To 1 Step -1
                    dx = CSng((SPx(X0 + 1) - SPx(X0)) / (SPx(X0 + 1) - SPx(X0 - 1)))
                    d0 = CSng((SpB(X0) - dx * d0) / SpA(X0))
                    M(X0) = CSng(d0)
                Next


                M(0) = 0!


                For X0 = 0 To Point - 1
                    If X1 = 1 Then
                        m1(X0) = M(X0)
                    Else
                        m2(X0) = M(X0)
                    End If

                Next X0

            Next X1




            iStart = CSng(ST(0))

            ' The parameter advances by SRitu model units, about 1 mm on screen. Each step finds
            ' the first knot X1 with ST(X1) above it and evaluates the cubic between knots X1−1
            ' and X1. g and d1 are the distances to the right and left knots.
            Do 'このループで描画する。
                X1 = 0
                Do
                    X1 = CShort(X1 + 1)

                    If X1 > Point Then Exit Do
                Loop While iStart >= ST(X1)

                ' Once no knot lies past the parameter, the loop ends. A last line is then drawn
                ' to SplinePoint(Point).
                If X1 > Point Then Exit Do

                sD = CSng(ST(X1) - ST(X1 - 1))
                g = CSng(ST(X1) - iStart)
                d1 = CSng(iStart - ST(X1 - 1))
                ETmpX = CSng(m1(X1 - 1) * (Math.Pow(g, 3) / sD - g * sD) / 6 + m1(X1) * (Math.Pow(d1, 3) / sD - d1 * sD) / 6 + g * SplinePoint(X1 - 1).X1 / sD + d1 * SplinePoint(X1).X1 / sD)
                ETmpY = CSng(m2(X1 - 1) * (Math.Pow(g, 3) / sD - g * sD) / 6 + m2(X1) * (Math.Pow(d1, 3) / sD - d1 * sD) / 6 + g * SplinePoint(X1 - 1).Y1 / sD + d1 * SplinePoint(X1).Y1 / sD)

                BstartX = BEndx
                BStartY = BendY
                BEndx = ETmpX / SRitu + Shoseix
                BendY = CSng(DrawScaleHeight - (ETmpY / SRitu + Shoseiy))
                EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(BstartX, ScaleMode.Millimeters)), CSng(ToPixelsY(BStartY, ScaleMode.Millimeters)), CSng(ToPixelsX(BEndx, ScaleMode.Millimeters)), CSng(ToPixelsY(BendY, ScaleMode.Millimeters)))

                iStart = CSng(iStart + 1 * SRitu)
            Loop

            EDrawObjGraphic.DrawLine(pPenObj, CSng(ToPixelsX(BEndx, ScaleMode.Millimeters)), CSng(ToPixelsY(BendY, ScaleMode.Millimeters)), CSng(ToPixelsX(CSng(SplinePoint(Point).X1 / SRitu + Shoseix), ScaleMode.Millimeters)), CSng(ToPixelsY(CSng(DrawScaleHeight - (SplinePoint(Point).Y1 / SRitu + Shoseiy)), ScaleMode.Millimeters)))

            pPenObj.Dispose()
        End If

    End Sub

	''' <summary>
	''' Draws the element held in the class fields. Hidden layers draw nothing, and the layer colour
	''' is fetched before any drawing routine runs.
	''' </summary>
	Public Sub D_select()

        If LayerDataEdit.checkLayerShow(iLayerID, layerTableData(Eizumenid)) = False Then Exit Sub
        ' レイヤ色を取得する。
        DrawColor = LayerDataEdit.getLayerColor(iLayerID, layerTableData(Eizumenid))

        Select Case itype
            Case 1
                Bline() 'スプライン以外
            Case 2
                BArc()
            Case 3
                Bcircle()
            Case 4
                BElipse()
            Case 5
                ' A type 5 record becomes a spline point while a spline is open and a plain line
                ' otherwise. Type 6 opens or closes a spline, and type 8 is always buffered.
                If M_main.SpDraw Then
                    BStockSpline()
                Else
                    Bline()
                End If
            Case 6
                BSpDumy()
            Case 7
                BText()
            Case 8
                BStockSpline()
        End Select
    End Sub

    ''' <summary>
    ''' Copies Databuff1 into the drawing fields and adds the current group's offset. For ellipses
    ''' and text only the start point is offset, because X and Y are sizes.
    ''' </summary>
    Public Sub MInsert()

        itype = Databuff1.uiType
        Iangle = Databuff1.angle
        iFitSplineFlg = Databuff1.TextIndex

        If (itype = 4) Or (itype = 7) Then
            sx = Databuff1.X1 + E_Groupdata.OfsetX
            sy = Databuff1.Y1 + E_Groupdata.OfsetY
            X = Databuff1.X2
            Y = Databuff1.Y2
        Else
            sx = Databuff1.X1 + E_Groupdata.OfsetX
            sy = Databuff1.Y1 + E_Groupdata.OfsetY
            X = Databuff1.X2 + E_Groupdata.OfsetX
            Y = Databuff1.Y2 + E_Groupdata.OfsetY

            If itype = 7 Then
                TextRad = DxfText(CInt(Iangle)).angle
            End If

        End If

        iTextIndex = Databuff1.TextIndex


        ' Bits 1 to 3 of Uiflag are masked and shifted down by one. Uiflag &H6 gives 3. The masked
        ' value is even, so the division is exact.
        iflag = CShort((Databuff1.Uiflag And &HE&) / &H2)
        iLayerID = Databuff1.uiLayerID

    End Sub

    ''' <summary>
    ''' Same as MInsert, with an extra print offset added to every position.
    ''' </summary>
    Public Sub MInsertPrint(ByRef OffsetX As Single, ByRef OffsetY As Single)

        itype = Databuff1.uiType
        Iangle = Databuff1.angle
        iFitSplineFlg = Databuff1.TextIndex

        If (itype = 4) Or (itype = 7) Then
            sx = Databuff1.X1 + E_Groupdata.OfsetX + OffsetX
            sy = Databuff1.Y1 + E_Groupdata.OfsetY + OffsetY
            X = Databuff1.X2
            Y = Databuff1.Y2
        Else
            sx = Databuff1.X1 + E_Groupdata.OfsetX + OffsetX
            sy = Databuff1.Y1 + E_Groupdata.OfsetY + OffsetY
            X = Databuff1.X2 + E_Groupdata.OfsetX + OffsetX
            Y = Databuff1.Y2 + E_Groupdata.OfsetY + OffsetY

            If itype = 7 Then : TextRad = DxfText(CInt(Iangle)).angle
            End If
        End If
        iTextIndex = Databuff1.TextIndex

        iflag = CShort((Databuff1.Uiflag And &HE&) / &H2)
        iLayerID = Databuff1.uiLayerID

    End Sub
    ''' <summary>
    ''' Redraws every element of drawing zumenid. Selection marks are applied as dash styles, and
    ''' sub-groups whose bounds lie outside the visible area are culled.
    ''' </summary>
    Public Sub Mread2(ByRef zumenid As Short, ByRef Lritu As Single)

        Dim sGroup, sMim, sEele As System.IntPtr
        Dim i, ii As Integer
        Dim AreaSx, AreaSy, Gx, Gy As Single  '相対座標
        Dim ptmpPenStyle As System.Drawing.Drawing2D.DashStyle
        Dim ptmpDrawStyle As System.Drawing.Drawing2D.DashStyle
        Dim DoubleLineFlagWK As Short = 0

        SRitu = Lritu
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny
        DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
        DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
        ' The visible area in model units. With Shoseix −10, SRitu 2 and a width of 200 mm, x runs
        ' from 20 to 420.
        AreaSx = -1 * Shoseix * SRitu
        Gx = CSng(AreaSx + DrawScaleWidth * SRitu)
        AreaSy = -1 * Shoseiy * SRitu
        Gy = CSng(AreaSy + DrawScaleHeight * SRitu)
        sGroup = Etmemory(zumenid).Sog

        If Not sGroup.Equals(IntPtr.Zero) Then

            EDrawObj.Refresh()
            Do While Not sGroup.Equals(IntPtr.Zero)
                ptmpPenStyle = System.Drawing.Drawing2D.DashStyle.Solid
                GetGroup2(E_Groupdata, sGroup)
                ' A group found in SeekCatchGroup makes all its sub-groups dotted. ptmpDrawStyle
                ' keeps that until it is reset at the end of the group.
                ii = UBound(SeekCatchGroup)

                For i = 1 To ii
                    If sGroup.Equals(SeekCatchGroup(i)) Then
                        ptmpDrawStyle = Drawing2D.DashStyle.Dot
                    End If
                Next

                sMim = E_Groupdata.Lpstart

                sGroup = E_Groupdata.Lpafter

                For j As Integer = 1 To E_Groupdata.uiCount
                    GetMim2(E_Mindata, sMim)
                    ptmpPenStyle = ptmpDrawStyle

                    ' Only group 0 checks single sub-groups against SeekCatchdata. Entries in
                    ' SetPointerData then override to solid.
                    If E_Groupdata.uiGroupID = 0 Then
                        For i = 1 To UBound(SeekCatchdata)

                            If sMim.Equals(SeekCatchdata(i)) Then
                                ptmpPenStyle = Drawing2D.DashStyle.Dot
                            End If
                        Next
                    End If

                    If SetPointerCount <> 0 Then
                        For i = 1 To UBound(SetPointerData)

                            If sMim.Equals(SetPointerData(i)) Then
                                ptmpPenStyle = Drawing2D.DashStyle.Solid
                            End If
                        Next
                    End If

                    sEele = E_Mindata.Lpstart
                    sMim = E_Mindata.Lpafter


                    ' Setting uiCount to 0 skips the element loop below, so off-screen sub-groups
                    ' are never read or drawn.
                    If AreaSx > E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then
                        E_Mindata.uiCount = 0
                    ElseIf Gx < E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then
                        E_Mindata.uiCount = 0
                    ElseIf Gy < E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then
                        E_Mindata.uiCount = 0
                    ElseIf AreaSy > E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then
                        E_Mindata.uiCount = 0
                    Else
                        EDrawObj.drawPen.DashStyle = ptmpPenStyle
                    End If

                    ' Any spline left open by the previous sub-group is dropped.
                    SpDraw = False

                    For ii = 1 To E_Mindata.uiCount
                        If sEele.Equals(IntPtr.Zero) Then
                            '無効ポインタは処理せず次へ
                        Else

                            GetMimData(sEele, Databuff1)
                            If SetPointerEleCount <> 0 Then
                                ' The style is reset to the sub-group style for each non-matching
                                ' entry. The loop stops on the first match, leaving solid.
                                For i = 1 To UBound(SetPointerEle)

                                    If sEele.Equals(SetPointerEle(i)) Then
                                        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
                                        Exit For
                                    End If

                                    EDrawObj.drawPen.DashStyle = ptmpPenStyle
                                Next
                            End If
                            If SetPointerFlag = 1 Then
                                If EDrawObj.H_flag = 16 Then
                                    EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
                                Else
                                    If EDrawObj.H_flag = 9 Then
                                        If E_DataEdit.Flag = 16 Then
                                            EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
                                        End If
                                    End If
                                End If
                            End If

                            ' In double-line mode, elements listed in DoubleLineEleInfo are drawn
                            ' 3 pixels wide and all others 1.
                            If DoubleLineFlag Then
                                EDrawObj.drawPen.Width = 1
                                For DoubleLineFlagWK = 0 To DoubleLineEleInfo.Count - 1
                                    If sEele = DoubleLineEleInfo(DoubleLineFlagWK).EleAddress Then
                                        EDrawObj.drawPen.Width = 3
                                        Exit For
                                    End If
                                Next
                            End If

                            ' The next address is taken before drawing, because drawing only reads
                            ' the class fields.
                            sEele = Databuff1.Lpafter
                            MInsert()
                            D_select()
                        End If
                    Next
                Next
                ptmpDrawStyle = System.Drawing.Drawing2D.DashStyle.Solid
            Loop

        End If


		' The shared pen is returned to solid, then edit overlays are redrawn according to the
		' H_flag and E_DataEdit.Flag modes.
		EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
        If SetPointerFlag = 1 Then
            If EDrawObj.H_flag = 16 Then
                E_DataEdit.YajiRedraw()
            Else
                If EDrawObj.H_flag = 18 Then
                    E_DataEdit.DrawStart(0, False)
                Else
                    If EDrawObj.H_flag = 9 Then
                        If E_DataEdit.Flag = 16 Then
                            EDrawObj.ECurrentOBJ.YajiRedraw()
                        Else
                            If E_DataEdit.Flag = 18 Then
                                EDrawObj.ECurrentOBJ.DrawStart(0, False)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        If EDrawObj.H_flag = 11 Then
            Dim tmpSlice As Boolean

            tmpSlice = True
            Shumirate(tmpSlice)
        ElseIf EDrawObj.H_flag = 9 Then
            If E_DataEdit.Flag = 11 Then
                Dim tmpSlice As Boolean

                tmpSlice = True
                Shumirate(tmpSlice)
            End If
        End If
	End Sub


	''' <summary>
	''' Draws every element with no highlighting or culling. It walks the group list of Eizumenid
	''' and can target a printer as well as a control.
	''' </summary>
	Public Sub MreadView(ByRef zumenid As Short, ByRef Lritu As Single)
		Dim sGroup As System.IntPtr
		Dim sMim, sEele As System.IntPtr
		Dim i, ii As Integer


        SRitu = Lritu
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny

        If TypeOf EDrawObj Is System.Drawing.Printing.PrintDocument Then
            ' PrintableArea is in hundredths of an inch, so ·25.4/100 gives millimetres: 1100
            ' becomes 279.4. The text form is cut to 7 characters before converting back.
            DrawScaleHeight = CSng(Left(CStr((CType(EDrawObj, System.Drawing.Printing.PrintDocument).PrinterSettings.DefaultPageSettings.PrintableArea.Height * 25.4) / 100), 7))
            DrawScaleWidth = CSng(Left(CStr((CType(EDrawObj, System.Drawing.Printing.PrintDocument).PrinterSettings.DefaultPageSettings.PrintableArea.Width * 25.4) / 100), 7))
        Else
            DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
            DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
        End If


        sGroup = Etmemory(Eizumenid).Sog
        If sGroup.Equals(IntPtr.Zero) Then Exit Sub
        Do While Not sGroup.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, sGroup)



            sMim = E_Groupdata.Lpstart
            sGroup = E_Groupdata.Lpafter
            For i = 1 To E_Groupdata.uiCount
                SpDraw = False
                GetMim2(E_Mindata, sMim)
                sEele = E_Mindata.Lpstart
                sMim = E_Mindata.Lpafter
                For ii = 1 To E_Mindata.uiCount
                    GetMimData(sEele, Databuff1)
                    sEele = Databuff1.Lpafter
                    MInsert()
                    D_select()
                Next

            Next
        Loop

    End Sub


    ''' <summary>
    ''' Draws whatever record is already in Databuff1. The caller must fill Databuff1 first.
    ''' </summary>
    Public Sub Mread4(ByRef zumenid As Short, ByRef SsRtu As Single)


        SRitu = SsRtu
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny
        DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
        DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))

        MInsert()
        D_select()
    End Sub
    ''' <summary>
    ''' Draws the record in Databuff1 without adding any group offset. iTextIndex and iFitSplineFlg
    ''' keep their values from the previous MInsert.
    ''' </summary>
    Public Sub Mread5(ByRef zumenid As Short, ByRef SsRtu As Single)


        SRitu = SsRtu
        Shoseix = jele3(zumenid).Kitenx
        Shoseiy = jele3(zumenid).Kiteny
        Shoseix1 = jele3(zumenid).Kitenx
        Shoseiy1 = jele3(zumenid).Kiteny
        DrawScaleHeight = CSng(FromPixelsY(EDrawObj.ClientRectangle.Height, ScaleMode.Millimeters))
        DrawScaleWidth = CSng(FromPixelsX(EDrawObj.ClientRectangle.Width, ScaleMode.Millimeters))
        itype = Databuff1.uiType
        Iangle = Databuff1.angle

        If (itype = 4) Or (itype = 7) Then
            sx = Databuff1.X1
            sy = Databuff1.Y1
            X = Databuff1.X2
            Y = Databuff1.Y2
        Else
            sx = Databuff1.X1
            sy = Databuff1.Y1
            X = Databuff1.X2
            Y = Databuff1.Y2

            If itype = 7 Then : TextRad = DxfText(CInt(Iangle)).angle
            End If

        End If

        iflag = CShort((Databuff1.Uiflag And &HE&) / &H2)
        iLayerID = Databuff1.uiLayerID

        D_select()

    End Sub

    ''' <summary>
    ''' Returns a pen the caller must dispose. On the main form, drawPen is cloned so the shared pen
    ''' is never changed. A white pen stays white and gets 1 pixel wider; any other pen takes the
    ''' layer colour.
    ''' </summary>
    Private Function GetPenObject() As System.Drawing.Pen

        Dim ptmpPen As System.Drawing.Pen
        If TypeOf EDrawObj Is Form1 Then
            ptmpPen = CType(CType(EDrawObj, Form1).drawPen.Clone, System.Drawing.Pen)
            If CType(EDrawObj, Form1).drawPen.Color <> Color.White Then
                ptmpPen.Color = ColorTranslator.FromOle(DrawColor)
            Else
                ptmpPen.Width = ptmpPen.Width + 1
            End If

            If CType(EDrawObj, Form1).drawPen.DashStyle = Drawing2D.DashStyle.Dot Then
                ' A dotted pen is drawn as 3-on, 3-off dashes.
                ptmpPen.DashPattern = New Single() {3, 3}
            End If
        Else
            ptmpPen = New System.Drawing.Pen(ColorTranslator.FromOle(CInt(DrawColor)))
        End If

        Return ptmpPen
    End Function

    Private Sub MtextFormatSet(ByVal TextFormat As StringFormat)


        ' TextAlign 0 to 8 forms a 3×3 grid. Value mod 3 picks the horizontal alignment and value
        ' div 3 the vertical, so 5 gives Far and Center. Other values keep the StringFormat
        ' defaults.
        Select Case Databuff1.TextAlign 'チェック
            Case 0 : TextFormat.Alignment = StringAlignment.Near : TextFormat.LineAlignment = StringAlignment.Near
            Case 1 : TextFormat.Alignment = StringAlignment.Center : TextFormat.LineAlignment = StringAlignment.Near
            Case 2 : TextFormat.Alignment = StringAlignment.Far : TextFormat.LineAlignment = StringAlignment.Near
            Case 3 : TextFormat.Alignment = StringAlignment.Near : TextFormat.LineAlignment = StringAlignment.Center
            Case 4 : TextFormat.Alignment = StringAlignment.Center : TextFormat.LineAlignment = StringAlignment.Center
            Case 5 : TextFormat.Alignment = StringAlignment.Far : TextFormat.LineAlignment = StringAlignment.Center
            Case 6 : TextFormat.Alignment = StringAlignment.Near : TextFormat.LineAlignment = StringAlignment.Far
            Case 7 : TextFormat.Alignment = StringAlignment.Center : TextFormat.LineAlignment = StringAlignment.Far
            Case 8 : TextFormat.Alignment = StringAlignment.Far : TextFormat.LineAlignment = StringAlignment.Far
        End Select

    End Sub

End Class
