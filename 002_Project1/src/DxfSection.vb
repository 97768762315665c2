Option Strict Off
Option Explicit On

''' <summary>
''' Parses the entities of a DXF text file, reading one group-code line and then its value line
''' through the shared Token and FileNum. LINE, CIRCLE, ARC, ELLIPSE, SPLINE, TEXT, MTEXT, INSERT
''' and DIMENSION become drawing records in the shared Databuff1, while LWPOLYLINE, POLYLINE and
''' SOLID are handed to EPoly. Dxf_E_read picks a reader from the entity name already in Token, and
''' each reader consumes lines until a code-0 line or an early exit, so the caller resumes its scan
''' from there. A True result means Databuff1 holds one finished record for the caller. Splines and
''' partial ellipses are flattened into splinePoints and written record by record through
''' Movememory, which routes each record by EBlockFlag; INSERT and DIMENSION leave their results in
''' the Insert fields and InsertshapeID.
''' </summary>
Friend Class DxfSection

    ''' <summary>
    ''' Reader for LWPOLYLINE, POLYLINE and SOLID entities; it is created with the section and
    ''' reused for every such entity.
    ''' </summary>
    Public EPoly As New DXFpolyline
    ''' <summary>
    ''' Insertion point from codes 10/20 of the last INSERT; DIMinsert sets it to 0,0 when it finds
    ''' its block.
    ''' </summary>
    Public InsertPointX As Single
    Public InsertPointY As Single
    ''' <summary>
    ''' Scale factors from codes 41/42; Dinsert resets both to 1 before reading, so an INSERT
    ''' without these codes keeps unit scale.
    ''' </summary>
    Public InsertZoomX As Single
    Public InsertZoomY As Single
    ''' <summary>
    ''' Set True by Dinsert and DIMinsert when the named block is found in Elename; nothing in this
    ''' class sets it back to False, so its value carries over between calls until the caller clears
    ''' it.
    ''' </summary>
    Public InsertFlag As Boolean
    ''' <summary>
    ''' Display flag for inserted blocks. It is 10 for an INSERT on layer "0" inside a block
    ''' definition, or else a color flag or 7 from a DIMENSION's code 62. Dinsert copies it into
    ''' each entry it queues in CompFigures and BlockCompFigures.
    ''' </summary>
    Public InsertUIFlag As Short
    ''' <summary>
    ''' Index into Elename, from 1 to DxfB.BlockShapeID, of the block matched by the last INSERT or
    ''' DIMENSION; being Private, it is changed only by Dinsert and DIMinsert.
    ''' </summary>
    Private iInsertshapeID As Short
    ''' <summary>
    ''' Last point written by segment-emitting code: RegMidole and FitSpline draw each new segment
    ''' from here and then move it to the segment's end. DEllipse leaves it at the last sampled
    ''' point of a partial ellipse.
    ''' </summary>
    Public FirstPointX As Single
    Public FirstPointY As Single

    Public ReadOnly Property InsertshapeID As Short
        Get

            InsertshapeID = iInsertshapeID
        End Get

    End Property
    ''' <summary>
    ''' Working list of sampled curve points shared by DEllipse, DSpline and addStaSplineDummyPoint;
    ''' splinePointCounter holds how many entries are in use. DEllipse and DSpline shrink the array
    ''' back to one element when they finish.
    ''' </summary>
    Private splinePoints() As DPoint
    Private splinePointCounter As Short

    ''' <summary>
    ''' Reads an ARC into Databuff1 as type 2, with the center in X2/Y2, the start point in X1/Y1
    ''' and the sweep in degrees in angle. It returns False as soon as the radius or the chord
    ''' between the arc's ends is too small, leaving the rest of the entity unread. Otherwise it
    ''' returns True once a code-0 or code-60 line is reached.
    ''' </summary>
    Private Function DArc() As Boolean

        Dim AngleA As Double
        Dim AngleB As Double
        Dim AngleS As Double
        Dim AngleE As Double
        Dim R As Double
        Dim group_code As Short
        Dim mm_tmp As Double

        Dim Zposition As Double
        Dim buffY As Double
        Dim Bangle As Double
        Dim LayerColor As Integer

        LayerColor = 0

        ' Defaults are type 2 and flag 7; flag 7 stays when the entity has neither a layer code
        ' nor a color code.
        Databuff1.uiType = 2
        Databuff1.Uiflag = 7

        Do

            Token = LineInput(FileNum)

            ' Lines that are exactly "210", "220" or "230" are turned into codes with Val
            ' directly; every other line goes through chkGcode.
            If Token = "210" Or Token = "220" Or Token = "230" Then
                group_code = Val(Token)
            Else
                group_code = chkGcode(Token)
            End If

            ' For the layer (code 8), the flag becomes 10 only for layer "0" inside a block
            ' definition (EBlockFlag) and 1 otherwise; with DXFReadType 0 the layer name also
            ' picks the layer ID.
            If group_code = 8 Then
                Token = LineInput(FileNum)

                If EBlockFlag = True Then
                    If Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If
                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If
            ElseIf group_code = 62 Then
                ' A nonzero color number has its sign dropped, is mapped to a CAM color, and
                ' SetUiFlagC's flag for that color is doubled; color 0 gives flag 10. Since codes
                ' 8 and 62 both set Uiflag, whichever comes later wins. With DXFReadType 1 the
                ' layer ID comes from the color instead of the layer name.
                Token = LineInput(FileNum)
                If CInt(Token) <> 0 Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    Databuff1.Uiflag = 10
                End If
                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If
            ElseIf group_code = 10 Then
                ' The arc center goes into X2/Y2, leaving X1/Y1 free for the start point computed
                ' at code 51.
                Token = LineInput(FileNum)
                Databuff1.X2 = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)
                Databuff1.Y2 = CSng(Val(Token))
            ElseIf group_code = 40 Then
                Token = LineInput(FileNum)
                ' When the drawing is read in inches, the radius is converted to millimetres with
                ' 25.4 for this test only, and R itself stays in file units. Example: a radius of
                ' 0.00003 inch is 0.000762 mm and rejects the arc.
                R = Val(Token)
                If jele3(Eizumenid).Inchi_Read Then
                    mm_tmp = R * 25.4
                Else
                    mm_tmp = R
                End If
                If mm_tmp <= 0.001 Then
                    DArc = False
                    Exit Function
                End If
            ElseIf group_code = 50 Then
                ' The start angle in degrees is kept in AngleA until code 51 arrives.
                Token = LineInput(FileNum)
                AngleA = Val(Token)
                AngleS = AngleA * 3.14159265358979 / 180#
            ElseIf group_code = 210 Then
                ' Of the extrusion direction, only the Z component (code 230) is kept; the X and Y
                ' values are read and dropped.
                Token = LineInput(FileNum)
            ElseIf group_code = 220 Then
                Token = LineInput(FileNum)
            ElseIf group_code = 230 Then
                Token = LineInput(FileNum)
                Zposition = Val(Token)
            ElseIf group_code = 60 Then
                ' Reading stops at code 60 just as it does at code 0, and the value line after
                ' that code is left unread.
                Exit Do
            ElseIf group_code = 0 Then
                Exit Do
            ElseIf group_code = 51 Then
                ' The end angle triggers all of the arc geometry, so the center, radius, start
                ' angle and extrusion Z must already have been read by then.
                Token = LineInput(FileNum)
                AngleB = Val(Token)
                ' A negative extrusion Z mirrors the arc across the Y axis: the center X is
                ' negated and each angle is mapped to 180 minus the angle, brought back into
                ' 0–360. Angles of exactly 90 and 270 map to themselves and fall through
                ' unchanged. Example: 30 becomes 150, and 200 becomes 340.
                If Zposition < 0# Then
                    Databuff1.X2 = Databuff1.X2 * (-1)
                    If AngleA >= 0# And AngleA < 90# Then
                        AngleA = 180# - AngleA
                    ElseIf AngleA > 90# And AngleA < 180# Then
                        AngleA = 90# - (AngleA - 90#)
                    ElseIf AngleA >= 180# And AngleA < 270# Then
                        AngleA = 360# - (AngleA - 180#)
                    ElseIf AngleA > 270# And AngleA <= 360# Then
                        AngleA = 180# + (360# - AngleA)
                    End If
                    If AngleB >= 0# And AngleB < 90# Then
                        AngleB = 180# - AngleB
                    ElseIf AngleB > 90# And AngleB < 180# Then
                        AngleB = 90# - (AngleB - 90#)
                    ElseIf AngleB >= 180# And AngleB < 270# Then
                        AngleB = 360# - (AngleB - 180#)
                    ElseIf AngleB > 270# And AngleB <= 360# Then
                        AngleB = 180# + (360# - AngleB)
                    End If
                    ' Mirroring reverses the direction of travel, so start and end are swapped to
                    ' keep the arc running counter-clockwise. Example: an arc from 30 to 120
                    ' becomes one from 60 to 150.
                    buffY = AngleA
                    AngleA = AngleB
                    AngleB = buffY
                End If
                AngleS = AngleA * 3.14159265358979 / 180#
                AngleE = AngleB * 3.14159265358979 / 180#

                ' The start point is the center plus R times the cosine and sine of the start
                ' angle.
                Databuff1.X1 = CSng((R * System.Math.Cos(AngleS)) + Databuff1.X2)
                Databuff1.Y1 = CSng((R * System.Math.Sin(AngleS)) + Databuff1.Y2)
                ' The sweep wraps past 0 degrees: a start of 300 and an end of 30 give 90.
                If (AngleB - AngleA) < 0# Then
                    Databuff1.angle = CSng(360 + AngleB - AngleA)
                Else
                    Databuff1.angle = CSng(AngleB - AngleA)
                End If
                ' The chord is 2R·cos(θ/2)·tan(θ/2), which equals 2R·sin(θ/2). At exactly 180
                ' degrees tan(90°) is unusable, so the diameter 2R is taken directly. Example: R =
                ' 10 with a sweep of 90 gives about 14.14.
                If Databuff1.angle = 180.0 Then
                    Bangle = R * 2#
                Else
                    Bangle = (2 * (R * System.Math.Cos((Databuff1.angle / 2) * 3.14159265358979 / 180))) * System.Math.Tan((Databuff1.angle / 2) * 3.14159265358979 / 180)
                End If

                ' A chord under 0.001 rejects the arc, which also catches a zero sweep where start
                ' equals end; this test uses file units with no inch conversion.
                If System.Math.Abs(Bangle) < 0.001 Then
                    DArc = False
                    Exit Function
                End If
            End If
        Loop

        DArc = True

    End Function

    ''' <summary>
    ''' Reads a CIRCLE into Databuff1 as type 3, with the center in X1/Y1 and the radius in angle.
    ''' It returns False when the radius in millimetres is at most 0.001, and True once a code-0 or
    ''' code-100 line ends the read.
    ''' </summary>
    Private Function DCircle() As Boolean

        Dim group_code As Short
        Dim mmTmp As Double
        Dim LayerColor As Integer

        LayerColor = 0

        Databuff1.uiType = 3
        ' Unlike lines and arcs, the flag starts at 0 and stays there when no layer or color code
        ' is present.
        Databuff1.Uiflag = 0

        Do

            Token = LineInput(FileNum)


            If Token = "210" Or Token = "220" Or Token = "230" Then
                group_code = CShort(Val(Token))
            Else
                group_code = chkGcode(Token)
            End If

            ' The handle value (code 5) is consumed so that the next line read is again a group
            ' code.
            If group_code = 5 Then
                Token = LineInput(FileNum)

            ElseIf group_code = 8 Then
                Token = LineInput(FileNum)
                If EBlockFlag = True Then
                    If Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If
                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If

            ElseIf group_code = 62 Then
                Token = LineInput(FileNum)

                If CInt(Token) <> 0 Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    Databuff1.Uiflag = 10
                End If
                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If
            ElseIf group_code = 10 Then
                Token = LineInput(FileNum)
                Databuff1.X1 = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)
                Databuff1.Y1 = CSng(Val(Token))
            ElseIf group_code = 210 Then
                ' An extrusion component exactly equal to -1 flips the center: 210 and 230 negate
                ' X, and 220 negates Y. These act on the center read so far, so codes 10/20 must
                ' come first. Example: a center of (5,2) with extrusion (0,0,-1) becomes (-5,2).
                Token = LineInput(FileNum)
                If Val(Token) = -1 Then
                    Databuff1.X1 = Databuff1.X1 * (-1)
                End If
            ElseIf group_code = 220 Then
                Token = LineInput(FileNum)
                If Val(Token) = -1 Then
                    Databuff1.Y1 = Databuff1.Y1 * (-1)
                End If
            ElseIf group_code = 230 Then
                Token = LineInput(FileNum)
                If Val(Token) = -1 Then
                    Databuff1.X1 = Databuff1.X1 * (-1)
                End If
                Databuff1.TextIndex = 0
            ElseIf group_code = 0 Then
                Databuff1.TextIndex = 0
                Exit Do
            ElseIf group_code = 100 Then
                ' Code 100 also ends the read, just as code 0 does.
                Databuff1.TextIndex = 0
                Exit Do
            ElseIf group_code = 40 Then
                ' The radius is stored in angle; the inch conversion only feeds the 0.001 mm test.
                Token = LineInput(FileNum)
                Databuff1.angle = CSng(Val(Token))
                If jele3(Eizumenid).Inchi_Read Then
                    mmTmp = Databuff1.angle * 25.4
                Else
                    mmTmp = Databuff1.angle
                End If
                If mmTmp <= 0.001 Then
                    DCircle = False
                    Exit Function
                End If
            End If
        Loop

        DCircle = True
    End Function

    ''' <summary>
    ''' Reads an ELLIPSE. A closed ellipse becomes one type-4 record in Databuff1 and returns True.
    ''' A partial one is sampled into splinePoints, written out at once as a polyline by
    ''' addStaSplineDummyPoint, and returns False so the caller adds nothing more. A minor axis of
    ''' 0.001 mm or less, or a code 0 before code 42, also returns False.
    ''' </summary>
    Private Function DEllipse() As Boolean

        ' Factor for converting degrees to radians, π/180.
        Const DEGREE_TO_RADIAN As Double = 0.017453292519943278

        Dim group_code As Short
        Dim EllipseMajor As Double
        Dim EllipseminorX As Single
        Dim EllipseminorY As Single
        Dim longAxisLength As Double
        Dim Startangle As Single
        Dim EndAngle As Single
        Dim ellipsecenterX As Single
        Dim ellipsecenterY As Single
        Dim divideCount As Short
        Dim Loopcount As Integer
        Dim EllipseStartpointX As Double
        Dim Ellipsestartpointy As Double
        Dim PrevPoint As DPoint
        Dim divideAngle As Single

        Dim axisvector1 As Double
        Dim axisvector2 As Double
        Dim axisvector3 As Double
        Dim Horipoint As Boolean
        Dim Vecpointcounter As Short
        Dim orderline As Single
        Dim mmTmp As Double
        Dim EllipseEndAngle As Single
        Dim LayerColor As Integer

        LayerColor = 0

        ' The flag starts at 0; the layer code changes it only when the layer is "0".
        Databuff1.Uiflag = 0

        Do

            Token = LineInput(FileNum)

            ' Same direct conversion of "210", "220" and "230" lines as in DArc, here with CShort.
            If Token = "210" Or Token = "220" Or Token = "230" Then
                group_code = CShort(Token)
            Else
                group_code = chkGcode(Token)
            End If

            ' Unlike DArc and DLine, a layer other than "0" leaves Uiflag untouched, so it keeps 0
            ' or a flag already set by code 62.
            If group_code = 8 Then
                Token = LineInput(FileNum)

                If Token = "0" Then
                    If EBlockFlag Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                End If
                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If
            ElseIf group_code = 62 Then
                Token = LineInput(FileNum)

                If CInt(Token) <> 0 Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    Databuff1.Uiflag = 10
                End If
                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If
            ElseIf group_code = 10 Then
                Token = LineInput(FileNum)
                ellipsecenterX = CSng(Val(Token))

            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)
                ellipsecenterY = CSng(Val(Token))
            ElseIf group_code = 11 Then
                ' Codes 11/21 give the major-axis endpoint relative to the center. EllipseMajor,
                ' the length of that vector, is computed when the Y part arrives, so code 11 must
                ' come before code 21.
                Token = LineInput(FileNum)
                EllipseminorX = CSng(Val(Token))

            ElseIf group_code = 21 Then
                Token = LineInput(FileNum)
                EllipseminorY = CSng(Val(Token))
                EllipseMajor = System.Math.Sqrt(EllipseminorX * EllipseminorX + EllipseminorY * EllipseminorY)

            ElseIf group_code = 210 Then
                ' The extrusion components are kept only for their signs, which decide Horipoint
                ' below.
                Token = LineInput(FileNum)
                axisvector1 = Val(Token)
            ElseIf group_code = 220 Then
                Token = LineInput(FileNum)
                axisvector2 = Val(Token)
            ElseIf group_code = 230 Then
                Token = LineInput(FileNum)
                axisvector3 = Val(Token)
            ElseIf group_code = 40 Then
                ' Code 40 is the minor-to-major axis ratio, so longAxisLength ends up as the minor
                ' semi-axis length; code 21 must already have been read. Example: an axis of (3,4)
                ' with ratio 0.5 gives 5 and 2.5.
                Token = LineInput(FileNum)
                longAxisLength = EllipseMajor * Val(Token)
            ElseIf group_code = 41 Then
                ' The start and end parameters (codes 41/42) are in radians.
                Token = LineInput(FileNum)
                Startangle = CSng(Val(Token))
            ElseIf group_code = 0 Then
                Exit Do
            ElseIf group_code = 42 Then
                ' All ellipse geometry runs when the end parameter arrives, so codes 10 through 41
                ' must come before 42.
                Token = LineInput(FileNum)
                EndAngle = CSng(Val(Token))

                ' This is the rotation of the major axis in degrees. Atan only yields -90 to 90,
                ' so an axis pointing toward negative X is handled later by subtracting from the
                ' center instead of adding. A vertical axis (X = 0) is set to 90 or 270 without
                ' dividing. Example: an axis of (-2,2) gives -45 here.
                If EllipseminorX = 0.0# Then
                    If EllipseminorY >= 0# Then
                        EllipseEndAngle = 90.0#
                    Else
                        EllipseEndAngle = 270.0#
                    End If
                Else
                    EllipseEndAngle = System.Math.Atan(EllipseminorY / EllipseminorX) * 180 / 3.14159265358979
                End If

                ' The closed-ellipse test checks whether |start| + |end| is within 0.001 of 2π, as
                ' with 0 and 6.283185.
                If System.Math.Abs(System.Math.Abs(Startangle) + System.Math.Abs(EndAngle) - 6.28318530717958) < 0.001 Then
                    Databuff1.uiType = 4

                    Databuff1.X1 = ellipsecenterX
                    Databuff1.Y1 = ellipsecenterY
                    ' In the type-4 record, X2 holds the major semi-axis length and Y2 the minor
                    ' one; only the minor length goes through the millimetre check.
                    Databuff1.X2 = CSng(EllipseMajor)
                    Databuff1.Y2 = CSng(longAxisLength)
                    If jele3(Eizumenid).Inchi_Read Then
                        mmTmp = Databuff1.Y2 * 25.4
                    Else
                        mmTmp = Databuff1.Y2
                    End If
                    If mmTmp <= 0.001 Then
                        DEllipse = False
                        Exit Function
                    End If

                    ' angle holds the rotation in degrees. After True is set, the outer loop keeps
                    ' reading until code 0.
                    Databuff1.angle = CSng(EllipseEndAngle)
                    DEllipse = True

                Else
                    ' Horipoint is True when an odd number of extrusion components are negative.
                    ' It flips the sign of the minor-axis term, mirroring the traversal across the
                    ' major axis. Example: extrusion (0,0,-1) has one negative component.
                    Horipoint = False
                    Vecpointcounter = 0
                    If axisvector1 < 0 Then
                        Vecpointcounter = Vecpointcounter + 1
                    End If

                    If axisvector2 < 0 Then
                        Vecpointcounter = Vecpointcounter + 1
                    End If

                    If axisvector3 < 0 Then
                        Vecpointcounter = Vecpointcounter + 1
                    End If

                    If Vecpointcounter Mod 2 = 1 Then
                        Horipoint = True
                    End If

                    ' The parameter step starts at 0.05 rad and is retried at 0.02, 0.01 and 0.005
                    ' while it gives two steps or fewer, so short arcs still get several points.
                    ' Example: a span of 0.08 gives CShort(1.6) = 2 at 0.05, then 4 steps of 0.02.
                    orderline = 0.05
                    divideCount = CShort((EndAngle - Startangle) / orderline)
                    If (divideCount <= 2) Then
                        orderline = 0.02
                        divideCount = CShort((EndAngle - Startangle) / orderline)
                        If (divideCount <= 2) Then
                            orderline = 0.01
                            divideCount = CShort((EndAngle - Startangle) / orderline)
                            If (divideCount <= 2) Then
                                orderline = 0.005
                                divideCount = CShort((EndAngle - Startangle) / orderline)
                            End If
                        End If
                    End If


                    ' In the sampling loop, pass 1 places a point at Startangle. Passes 2 to
                    ' divideCount use divideAngle, which is Startangle plus one step per earlier
                    ' pass. The next pass places a point at EndAngle and stops. Each point is
                    ' center ± (a·cos t·cos φ ∓ b·sin t·sin φ, a·cos t·sin φ ± b·sin t·cos φ). The
                    ' outer sign follows the sign of the axis X, and the lower inner signs apply
                    ' when Horipoint is set.
                    divideAngle = Startangle
                    Loopcount = 1
                    splinePointCounter = 0
                    ReDim splinePoints(0)
                    Do
                        If Loopcount = 1 Then
                            If EllipseminorX < 0 Then
                                If Horipoint = True Then
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            Else
                                If Horipoint Then
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(Startangle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(Startangle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            End If

                            ' The start point is always kept and becomes the reference for the
                            ' duplicate test.
                            ReDim Preserve splinePoints(splinePointCounter)
                            splinePoints(splinePointCounter) = PrevPoint
                            splinePointCounter = splinePointCounter + 1
                            EllipseStartpointX = PrevPoint.X
                            Ellipsestartpointy = PrevPoint.Y

                        ElseIf Loopcount > divideCount Then
                            ' The end point is appended without any duplicate test.
                            Databuff1.uiType = 5
                            If EllipseminorX < 0 Then
                                If Horipoint Then
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            Else
                                If Horipoint Then
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(EndAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(EndAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            End If
                            ReDim Preserve splinePoints(splinePointCounter)
                            splinePoints(splinePointCounter) = PrevPoint
                            splinePointCounter = splinePointCounter + 1
                            Exit Do
                        Else
                            Databuff1.uiType = 5
                            If EllipseminorX < 0 Then
                                If Horipoint Then
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX - ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY - ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            Else
                                If Horipoint Then
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                Else
                                    PrevPoint.X = ellipsecenterX + ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)) - (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                    PrevPoint.Y = ellipsecenterY + ((EllipseMajor * System.Math.Cos(divideAngle) * System.Math.Sin(EllipseEndAngle * DEGREE_TO_RADIAN)) + (longAxisLength * System.Math.Sin(divideAngle) * System.Math.Cos(EllipseEndAngle * DEGREE_TO_RADIAN)))
                                End If
                            End If

                            ' An intermediate point within 0.001 of the previous computed point in
                            ' both X and Y is skipped, but the reference point moves on either
                            ' way.
                            If System.Math.Abs(PrevPoint.X - EllipseStartpointX) <= 0.001 And System.Math.Abs(PrevPoint.Y - Ellipsestartpointy) <= 0.001 Then
                            Else
                                ReDim Preserve splinePoints(splinePointCounter)
                                splinePoints(splinePointCounter) = PrevPoint
                                splinePointCounter = splinePointCounter + 1
                            End If
                            EllipseStartpointX = PrevPoint.X
                            Ellipsestartpointy = PrevPoint.Y
                        End If
                        Loopcount = Loopcount + 1
                        divideAngle = divideAngle + orderline
                    Loop

                    ' The samples are written out as one polyline, and FirstPointX/Y end at the
                    ' last sample. The function still returns False here, so the caller stores
                    ' nothing more.
                    If splinePointCounter > 0 Then
                        addStaSplineDummyPoint()

                        FirstPointX = CSng(splinePoints(splinePointCounter - 1).X)
                        FirstPointY = CSng(splinePoints(splinePointCounter - 1).Y)
                        Exit Do
                    End If

                End If
            End If
        Loop


        ' The shared buffer is shrunk back to one element on every path that reaches this line;
        ' the early False exit for a tiny closed ellipse does not reach it.
        ReDim splinePoints(0)
    End Function

    ''' <summary>
    ''' Reads a SPLINE and writes it out itself through Movememory as a polyline: a type-6 header,
    ''' type-5 segments, then a type-6 trailer. With fit points (code 74 nonzero), FitSpline draws
    ''' them directly. Otherwise getpoint reads the knots and control points and the curve is
    ''' flattened by order. Order 3 becomes quadratic segments, order 4 becomes cubic Bezier
    ''' segments after knot insertion, and higher orders use basis-function evaluation.
    ''' </summary>
    Private Sub DSpline()

        Dim i As Integer
        Dim PlinePtn As DPoint
        Dim xc As Single
        Dim yc As Single
        Dim xd As Single
        Dim yd As Single

        Dim group_code As Short
        Dim splineflag As Short
        Dim curveDegree As Short
        Dim ControlNum As Integer
        Dim Knotscount As Integer
        Dim controlPoints() As DPoint
        Dim Knots() As Double
        Dim KnotCount As Short
        Dim knotIndex As Short
        Dim SplineDummyPoint As Boolean
        Dim SplineDummyPointEnd As Boolean
        Dim tvalue As Double
        Dim nCtc As Double
        Dim BernsteinBasisList() As Double
        Dim weightList() As Double
        Dim beziersweetPoint() As DPoint
        Dim bounranBuff() As DPoint

        Dim PlinePtn2 As DPoint
        Dim PlinePtn4 As DPoint
        Dim PrevPoint As DPoint
        Dim orderLength As Double
        Dim ordercount As Double
        Dim weightSum As Double
        Dim Px As Double
        Dim Py As Double
        Dim Ocount As Double

        Dim LayerColor As Integer

        Dim IOTa As Double
        Dim IOTb As Double
        Dim CTpmp As Double
        Dim Ino As Short
        Dim bb As Short

        LayerColor = 0

        ' The counter starts at 0 and is not reset again before the code-0 branch, so the point
        ' list is built up from empty.
        splinePointCounter = CShort(0)

        Databuff1.Uiflag = 0
        splineflag = CShort(0)

        ReDim Knots(0)
        ReDim splinePoints(0)
        ReDim controlPoints(0)
        KnotCount = 0
        Dim polinCount As Short
        ReDim BernsteinBasisList(0)



        Do
            Token = LineInput(FileNum)

            group_code = chkGcode(Token)

            If group_code = 8 Then
                Token = LineInput(FileNum)

                If Token = "0" Then
                    If EBlockFlag = True Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                End If
                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If
            ElseIf group_code = 62 Then
                Token = LineInput(FileNum)
                If CInt(Token) <> 0 Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    Databuff1.Uiflag = 10
                End If
                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If

            ElseIf group_code = 70 Then
                ' Bit 1 of code 70 marks a closed spline. Only then is the first point appended at
                ' the end, when the curve does not already return to it.
                Token = LineInput(FileNum)

                If Val(Token) And 1 Then
                    splineflag = CShort(1)
                Else
                    splineflag = CShort(0)
                End If
            ElseIf group_code = 71 Then
                ' curveDegree holds the code-71 degree plus one, that is, the order; a cubic
                ' (degree 3) is therefore handled by the order-4 branch.
                Token = LineInput(FileNum)

                curveDegree = CShort(Val(Token) + 1)

            ElseIf group_code = 72 Then
                Token = LineInput(FileNum)
                ' Codes 72, 73 and 74 give the knot, control-point and fit-point counts; the first
                ' two size the arrays that getpoint fills.
                KnotCount = CShort(Val(Token))
            ElseIf group_code = 73 Then
                Token = LineInput(FileNum)
                ControlNum = CInt(Val(Token))
            ElseIf group_code = 74 Then
                Token = LineInput(FileNum)
                Knotscount = CInt(Val(Token))


            ElseIf group_code = 12 Then
                ' The start tangent (codes 12/22) and end tangent (13/23) are stored halved, with
                ' a flag marking that each was present; FitSpline draws stubs of these lengths.
                Token = LineInput(FileNum)

                xc = CSng(Val(Token) / 2)
                SplineDummyPoint = True
            ElseIf group_code = 22 Then
                Token = LineInput(FileNum)

                yc = CSng(Val(Token) / 2)

            ElseIf group_code = 13 Then
                Token = LineInput(FileNum)

                xd = CSng(Val(Token) / 2)
                SplineDummyPointEnd = True

            ElseIf group_code = 23 Then
                Token = LineInput(FileNum)

                yd = CSng(Val(Token) / 2)

            ElseIf group_code = 41 Then
                ' Weights are collected in order. They are used only by the order-above-4 branch,
                ' and only when their number equals the control-point count.
                Token = LineInput(FileNum)

                ReDim Preserve weightList(polinCount)
                weightList(polinCount) = Val(Token)
                polinCount = polinCount + 1
            ElseIf group_code = 40 Then
                ' At the first knot, the rest of the entity goes to FitSpline when fit points
                ' exist, which draws the spline and ends the read. Otherwise getpoint reads the
                ' knots and control points, starting with this knot's own value line.
                If Knotscount <> 0 Then
                    Call FitSpline(group_code, Knotscount, SplineDummyPointEnd, SplineDummyPoint, xc, yc, xd, yd)
                    Exit Do
                Else

                    ' Nonpositive counts, or a control count too large for a Short index, end the
                    ' read without drawing.
                    If KnotCount < 1 OrElse ControlNum < 1 OrElse ControlNum > Short.MaxValue Then
                        Exit Do
                    End If
                    ReDim Knots(KnotCount - 1)
                    ReDim controlPoints(ControlNum - 1)
                    Call getpoint(ControlNum, group_code, knotIndex, Knots, controlPoints)

                End If

            ElseIf group_code = 0 Then
                ' Code 0 ends the entity and starts the flattening of the control points gathered
                ' above.
                Dim PointControl As Boolean = True
                Dim BeziersweetPointCount As Short
                Dim divideRate As Double
                Dim beforepoint As DPoint
                Dim afterPoint As DPoint
                Dim middlepoint As DPoint
                Dim tranceratio As Double
                Dim firstpoint As DPoint
                Dim lastpoint As DPoint

                Dim bouran1 As Double
                Dim bouran2 As Double
                Dim bouran3 As Double
                Dim ShuchueruCount As Short
                Dim bbcount As Short

                ' Nothing is drawn if the control points were never read, or if an order above 3
                ' has fewer than ControlNum + order knots.
                If ControlNum < 1 OrElse ControlNum > controlPoints.Length OrElse (curveDegree > 3 AndAlso Knots.Length < ControlNum + curveDegree) Then
                    Exit Do
                End If

                firstpoint = controlPoints(0)
                lastpoint = controlPoints(ControlNum - 1)
                ReDim splinePoints(0)

                ' For order 3, the control points form a chain of quadratic Bezier segments. Each
                ' starts at the last point in the list, uses controlPoints(i) as its middle and
                ' controlPoints(i+1) as its end, and i then advances by two.
                If (curveDegree = 3) Then

                    ReDim Preserve splinePoints(splinePointCounter)
                    splinePoints(splinePointCounter) = firstpoint
                    splinePointCounter = splinePointCounter + 1

                    PrevPoint = firstpoint

                    i = 1

                    Do While i + 1 < ControlNum
                        beforepoint = splinePoints(splinePointCounter - 1)
                        middlepoint = controlPoints(i)
                        i = i + 1

                        afterPoint = controlPoints(i)
                        ' divideRate is 1 divided by the approximate segment length, so the first
                        ' trial step in t is about one drawing unit along the curve.
                        divideRate = 1 / getQuadraticBezierLength(beforepoint, middlepoint, afterPoint)

                        tranceratio = divideRate
                        Px = 0
                        PlinePtn2 = beforepoint
                        orderLength = 0

                        ordercount = divideRate


                        ' The step is adaptive. A trial point nearer than 0.4 to the last kept
                        ' point grows the step 1.5 times, and one 0.5 or farther halves it. A
                        ' point in between is kept unless it is within 0.001 of PrevPoint, and t
                        ' then advances from it by divideRate. Example on a straight segment of
                        ' length 10: distances 1.0, 0.5, 0.25, 0.375, 0.5625 and 0.281 are
                        ' rejected, and 0.42 is kept.
                        Do While ordercount <= 1
                            Px = 1 - ordercount
                            Py = beforepoint.X * Px * Px + (2 * middlepoint.X) * (ordercount * Px) + afterPoint.X * ordercount * ordercount
                            Ocount = beforepoint.Y * Px * Px + (2 * middlepoint.Y) * (ordercount * Px) + afterPoint.Y * ordercount * ordercount
                            PlinePtn.X = Py
                            PlinePtn.Y = Ocount
                            orderLength = System.Math.Sqrt((PlinePtn.X - PlinePtn2.X) * (PlinePtn.X - PlinePtn2.X) + (PlinePtn.Y - PlinePtn2.Y) * (PlinePtn.Y - PlinePtn2.Y))
                            If orderLength < 0.4 Then
                                ordercount = ordercount - tranceratio
                                tranceratio = tranceratio * 1.5
                                ordercount = ordercount + tranceratio
                            ElseIf orderLength < 0.5 Then
                                If Math.Abs(PlinePtn.X - PrevPoint.X) <= 0.001 And Math.Abs(PlinePtn.Y - PrevPoint.Y) <= 0.001 Then
                                Else
                                    ReDim Preserve splinePoints(splinePointCounter)
                                    splinePoints(splinePointCounter) = PlinePtn
                                    splinePointCounter = splinePointCounter + 1
                                    PrevPoint = PlinePtn
                                End If
                                PlinePtn2 = PlinePtn
                                ordercount = ordercount + divideRate
                                tranceratio = divideRate
                            Else
                                ordercount = ordercount - tranceratio
                                tranceratio = tranceratio / 2
                                ordercount = ordercount + tranceratio
                            End If
                        Loop

                        ' The segment's end control point is always appended, so the flattened
                        ' curve passes exactly through it.
                        ReDim Preserve splinePoints(splinePointCounter)

                        splinePoints(splinePointCounter) = afterPoint
                        splinePointCounter = splinePointCounter + 1

                        PrevPoint = afterPoint
                        i = i + 1
                    Loop

                    ' Control points left after the last full pair are appended as they are,
                    ' skipping any within 0.001 of the previous point, and the last control point
                    ' is then appended.
                    If i < ControlNum Then

                        Do While i < ControlNum
                            If Math.Abs(controlPoints(i).X - PrevPoint.X) <= 0.001 And Math.Abs(controlPoints(i).Y - PrevPoint.Y) <= 0.001 Then
                            Else
                                ReDim Preserve splinePoints(splinePointCounter)
                                splinePoints(splinePointCounter) = controlPoints(i)


                                splinePointCounter = splinePointCounter + 1
                            End If
                            PrevPoint = controlPoints(i)
                            i = i + 1
                        Loop
                    End If
                    ReDim Preserve splinePoints(splinePointCounter)

                    splinePoints(splinePointCounter) = lastpoint
                    splinePointCounter = splinePointCounter + 1
                    PrevPoint = lastpoint

                ElseIf (curveDegree = 4) Then
                    ' For order 4 (cubic), each interior knot's multiplicity is first raised to 3
                    ' by knot insertion, so that below the control polygon can be read in groups
                    ' of three points per cubic Bezier segment.
                    PointControl = True
                    ShuchueruCount = curveDegree - 1
                    tranceratio = 0
                    ordercount = 0
                    i = 1

                    ' ordercount counts how often the current value tranceratio has been seen, and
                    ' reaching 3 resets it. If a new value starts while the run is short, the old
                    ' value is inserted at position i, later knots shift right and the polygon
                    ' gains a point. Example: knots 0,0,0,0,0.5,1,1,1,1 with 5 control points end
                    ' as 0,0,0,0,0.5,0.5,0.5,1,1,1,1 with 7 points.
                    Do While i < KnotCount - 1
                        If ordercount = 0 Then
                            tranceratio = Knots(i)
                            ordercount = ordercount + 1
                        Else
                            '重複の値が同じならカウントアップ
                            If tranceratio = Knots(i) Then
                                If ordercount < ShuchueruCount Then
                                    ordercount = ordercount + 1
                                End If
                                If ordercount = ShuchueruCount Then
                                    ordercount = 0
                                End If
                            Else
                                If ordercount < ShuchueruCount Then
                                    ReDim Preserve Knots(KnotCount)
                                    KnotCount = KnotCount + 1

                                    For Ino = KnotCount - 1 To i + 1 Step -1
                                        Knots(Ino) = Knots(Ino - 1)
                                    Next Ino


                                    Knots(i) = tranceratio
                                    bouran1 = 0
                                    bouran2 = 0
                                    bouran3 = 0
                                    IOTa = i - 1
                                    ReDim beziersweetPoint(0)
                                    BeziersweetPointCount = 0

                                    ' New polygon point Ino is (1−α)·P(Ino−1) + α·P(Ino), with
                                    ' IOTa = i − 1. α is 1 up to index IOTa − order + 1, a ratio
                                    ' of knot differences in the affected range, and 0 after it.
                                    ' Point 0 is α·P(0), and the extra last point copies
                                    ' P(ControlNum−1).
                                    For Ino = 0 To ControlNum
                                        '重複した場合はt以前だった場合は+1に値する
                                        If Ino <= IOTa - curveDegree + 1 Then
                                            bouran1 = 1
                                            '重複した場合はt、とt+1の間にあれば×1
                                        ElseIf IOTa - curveDegree + 2 <= Ino And Ino <= IOTa Then
                                            bouran1 = (tranceratio - Knots(Ino)) / (Knots(Ino + curveDegree) - Knots(Ino))
                                            'tより以降は×0
                                        ElseIf IOTa + 1 <= Ino Then
                                            bouran1 = 0
                                        End If
                                        If Ino = 0 Then
                                            bouran2 = bouran1 * controlPoints(Ino).X
                                            bouran3 = bouran1 * controlPoints(Ino).Y
                                        ElseIf Ino = ControlNum Then
                                            bouran2 = controlPoints(Ino - 1).X
                                            bouran3 = controlPoints(Ino - 1).Y
                                        Else
                                            bouran2 = (1 - bouran1) * controlPoints(Ino - 1).X + bouran1 * controlPoints(Ino).X
                                            bouran3 = (1 - bouran1) * controlPoints(Ino - 1).Y + bouran1 * controlPoints(Ino).Y
                                        End If
                                        ' Both branches store the point the same way; PointControl
                                        ' only records that the first point has been stored.
                                        If PointControl = True Then
                                            ReDim Preserve beziersweetPoint(BeziersweetPointCount)
                                            beziersweetPoint(BeziersweetPointCount).X = bouran2
                                            beziersweetPoint(BeziersweetPointCount).Y = bouran3
                                            PrevPoint.X = bouran2
                                            PrevPoint.Y = bouran3
                                            BeziersweetPointCount = BeziersweetPointCount + 1
                                            PointControl = False
                                        Else
                                            ReDim Preserve beziersweetPoint(BeziersweetPointCount)
                                            beziersweetPoint(BeziersweetPointCount).X = bouran2
                                            beziersweetPoint(BeziersweetPointCount).Y = bouran3
                                            PrevPoint.X = bouran2
                                            PrevPoint.Y = bouran3
                                            BeziersweetPointCount = BeziersweetPointCount + 1
                                        End If

                                    Next Ino
                                    ' The rebuilt polygon replaces controlPoints, so ControlNum
                                    ' grows by one with each insertion.
                                    If BeziersweetPointCount > 0 Then
                                        controlPoints = Microsoft.VisualBasic.Compatibility.VB6.CopyArray(beziersweetPoint)
                                        ControlNum = BeziersweetPointCount
                                    End If
                                    ordercount = ordercount + 1
                                End If
                                If ordercount = ShuchueruCount Then
                                    ordercount = 0
                                End If
                            End If
                        End If
                        i = i + 1
                    Loop

                    ' Each group of three points then forms one cubic Bezier segment: PrevPoint,
                    ' then controlPoints(i), (i+1) and (i+2). From the second segment on, the list
                    ' is cut back to its starting point, so each segment is written separately.
                    ' Example: with 7 points the groups are points 1–3 and 4–6.
                    ReDim Preserve splinePoints(splinePointCounter)
                    splinePoints(splinePointCounter) = firstpoint
                    PrevPoint = firstpoint
                    splinePointCounter = splinePointCounter + 1

                    i = 1
                    Do While i + 2 < ControlNum
                        beforepoint = PrevPoint
                        If splinePointCounter >= 2 Then
                            ReDim splinePoints(0)
                            splinePointCounter = 0
                            ReDim Preserve splinePoints(0)
                            splinePoints(splinePointCounter) = PrevPoint
                            splinePointCounter = splinePointCounter + 1
                            PrevPoint = PlinePtn
                        End If
                        middlepoint = controlPoints(i)
                        i = i + 1

                        afterPoint = controlPoints(i)

                        i = i + 1

                        lastpoint = controlPoints(i)


                        divideRate = 1 / getBezierLength(beforepoint, middlepoint, afterPoint, lastpoint)

                        tranceratio = divideRate
                        Px = 0
                        PlinePtn2 = beforepoint
                        PlinePtn4.Y = 0

                        ordercount = divideRate


                        ' This uses the same adaptive stepping as the quadratic case, on the cubic
                        ' Bezier, without a duplicate test. PlinePtn4.Y stores t after each kept
                        ' point advances, and the loop ends if a later advance lands below it.
                        Do While ordercount <= 1
                            Px = 1 - ordercount
                            Py = beforepoint.X * Px * Px * Px + (3 * middlepoint.X) * ordercount * Px * Px + (3 * afterPoint.X) * ordercount * ordercount * Px + lastpoint.X * ordercount * ordercount * ordercount
                            Ocount = beforepoint.Y * Px * Px * Px + (3 * middlepoint.Y) * ordercount * Px * Px + (3 * afterPoint.Y) * ordercount * ordercount * Px + lastpoint.Y * ordercount * ordercount * ordercount
                            PlinePtn.X = Py
                            PlinePtn.Y = Ocount
                            orderLength = System.Math.Sqrt((PlinePtn.X - PlinePtn2.X) * (PlinePtn.X - PlinePtn2.X) + (PlinePtn.Y - PlinePtn2.Y) * (PlinePtn.Y - PlinePtn2.Y))
                            If orderLength < 0.4 Then
                                ordercount = ordercount - tranceratio
                                tranceratio = tranceratio * 1.5
                                ordercount = ordercount + tranceratio
                            ElseIf orderLength < 0.5 Then

                                ReDim Preserve splinePoints(splinePointCounter)

                                splinePoints(splinePointCounter) = PlinePtn

                                splinePointCounter = splinePointCounter + 1

                                PrevPoint = PlinePtn
                                PlinePtn2 = PlinePtn

                                ordercount = ordercount + divideRate
                                If ordercount < PlinePtn4.Y Then
                                    Exit Do
                                Else
                                    PlinePtn4.Y = ordercount
                                    tranceratio = divideRate
                                End If
                            Else
                                ordercount = ordercount - tranceratio
                                tranceratio = tranceratio / 2
                                ordercount = ordercount + tranceratio
                            End If
                        Loop
                        ReDim Preserve splinePoints(splinePointCounter)
                        splinePoints(splinePointCounter) = lastpoint

                        splinePointCounter = splinePointCounter + 1

                        PrevPoint = lastpoint

                        ' This segment is written out as its own polyline, and i then moves past
                        ' the segment's end point.
                        addStaSplineDummyPoint()
                        i = i + 1
                    Loop
                    ' Leaving here means that for order 4 the closing step and the final write
                    ' below are skipped; each segment has already been written.
                    Exit Do

                ElseIf curveDegree > 4 Then
                    ' For orders above 4, the curve is evaluated from the B-spline basis. When the
                    ' weight count matches the control points, points are pre-multiplied by their
                    ' weights and each sample is divided by the weighted basis sum; otherwise the
                    ' weights are ignored.
                    ReDim Preserve splinePoints(splinePointCounter)
                    splinePoints(splinePointCounter) = firstpoint
                    PrevPoint = firstpoint
                    splinePointCounter = splinePointCounter + 1

                    bbcount = 0
                    ' The basis list has ControlNum + 1 entries because BernsteinBasis zeroes
                    ' indices 0 through ControlNum.
                    ReDim BernsteinBasisList(ControlNum)
                    ReDim bounranBuff(0)
                    If ControlNum = polinCount Then
                        For i = 0 To ControlNum - 1
                            beforepoint.X = controlPoints(i).X
                            beforepoint.Y = controlPoints(i).Y
                            CTpmp = weightList(i)

                            beforepoint.X = beforepoint.X * CTpmp
                            beforepoint.Y = beforepoint.Y * CTpmp

                            ReDim Preserve bounranBuff(bbcount)
                            bounranBuff(bbcount) = beforepoint
                            bbcount = bbcount + 1
                        Next
                    Else

                        For i = 0 To ControlNum - 1
                            beforepoint.X = controlPoints(i).X
                            beforepoint.Y = controlPoints(i).Y

                            ReDim Preserve bounranBuff(bbcount)
                            bounranBuff(bbcount) = beforepoint
                            bbcount = bbcount + 1
                        Next
                    End If

                    tranceratio = 0
                    nCtc = 0
                    weightSum = 0
                    ' Each knot span from Knots(order−1+i) to Knots(order+i) is sampled at t =
                    ' a+h, a+2h, and so on while t is below b, with h a tenth of the span; a
                    ' zero-width span gives no samples. Example: the span 0 to 1 gives t = 0.1,
                    ' 0.2, up to just below 1.
                    For i = 0 To ControlNum - curveDegree
                        IOTa = Knots(curveDegree - 1 + i)
                        IOTb = Knots((curveDegree + i))
                        ordercount = Math.Abs(IOTa - IOTb) / 10
                        tranceratio = 0
                        nCtc = 0
                        tvalue = IOTa + ordercount
                        Do While tvalue < IOTb
                            ' This fills BernsteinBasisList with the basis values at t; below,
                            ' only the order values starting at index i are summed.
                            BernsteinBasis(CShort(curveDegree), CShort(i), CInt(ControlNum), Knots, tvalue, BernsteinBasisList)
                            tranceratio = 0
                            nCtc = 0
                            weightSum = 0
                            If ControlNum = polinCount Then
                                For bb = 0 To CShort(curveDegree - 1)
                                    tranceratio = tranceratio + (BernsteinBasisList(CShort(i + bb)) * bounranBuff(CShort(i + bb)).X)
                                    nCtc = nCtc + (BernsteinBasisList(CShort(i + bb)) * bounranBuff(CShort(i + bb)).Y)
                                    weightSum = weightSum + (BernsteinBasisList(CShort(i + bb)) * weightList(CShort(i + bb)))
                                Next bb
                                tranceratio = tranceratio / weightSum
                                nCtc = nCtc / weightSum
                            Else
                                For bb = 0 To CShort(curveDegree - 1)
                                    tranceratio = tranceratio + (BernsteinBasisList(CShort(i + bb)) * bounranBuff(CShort(i + bb)).X)
                                    nCtc = nCtc + (BernsteinBasisList(CShort(i + bb)) * bounranBuff(CShort(i + bb)).Y)
                                Next
                            End If
                            PlinePtn.X = tranceratio
                            PlinePtn.Y = nCtc
                            ' Samples within 0.001 of the last kept point are dropped.
                            If Math.Abs(PlinePtn.X - PrevPoint.X) <= 0.001 And Math.Abs(PlinePtn.Y - PrevPoint.Y) <= 0.001 Then
                            Else
                                ReDim Preserve splinePoints(splinePointCounter)
                                splinePoints(splinePointCounter) = PlinePtn

                                PrevPoint = PlinePtn
                                splinePointCounter = splinePointCounter + 1
                            End If
                            tvalue = tvalue + ordercount

                        Loop

                    Next i
                    ' The last control point closes the list, so the curve ends exactly on it.
                    ReDim Preserve splinePoints(splinePointCounter)
                    splinePoints(splinePointCounter) = lastpoint
                    splinePointCounter = splinePointCounter + 1
                End If
                ' For a closed spline, this closing step runs for order 3 and orders above 4 only.
                If splineflag = CShort(1) Then
                    If Math.Abs(splinePoints(splinePointCounter - 1).X - firstpoint.X) <= 0.001 And Math.Abs(splinePoints(splinePointCounter - 1).Y - firstpoint.Y) <= 0.001 Then
                    Else
                        ReDim Preserve splinePoints(splinePointCounter)
                        splinePoints(splinePointCounter) = firstpoint
                        splinePointCounter = splinePointCounter + 1
                    End If
                End If

                ' The list is written as a polyline: a type-6 header at the first point with angle
                ' set to the segment count, one type-5 record per consecutive pair, and a type-6
                ' trailer at the last point with the same count. Example: 4 points give a header
                ' with 3, three segments and a trailer.
                If splinePointCounter > 0 Then
                    Databuff1.X1 = CSng(splinePoints(0).X)
                    Databuff1.Y1 = CSng(splinePoints(0).Y)
                    Databuff1.X2 = CSng(splinePoints(0).X)
                    Databuff1.Y2 = CSng(splinePoints(0).Y)
                    Databuff1.uiType = 6
                    Databuff1.angle = splinePointCounter - 1
                    Databuff1.TextIndex = 0
                    Movememory()
                    For i = 0 To splinePointCounter - 2
                        Databuff1.X1 = CSng(splinePoints(i).X)
                        Databuff1.Y1 = CSng(splinePoints(i).Y)
                        Databuff1.X2 = CSng(splinePoints(i + 1).X)
                        Databuff1.Y2 = CSng(splinePoints(i + 1).Y)
                        Databuff1.uiType = 5
                        Movememory()
                    Next i
                    Databuff1.X1 = CSng(splinePoints(splinePointCounter - 1).X)
                    Databuff1.Y1 = CSng(splinePoints(splinePointCounter - 1).Y)
                    Databuff1.X2 = CSng(splinePoints(splinePointCounter - 1).X)
                    Databuff1.Y2 = CSng(splinePoints(splinePointCounter - 1).Y)
                    Databuff1.uiType = 6
                    Databuff1.TextIndex = 0
                    Databuff1.angle = splinePointCounter - 1
                    Movememory()

                End If
                ' The read ends after drawing, and the arrays below are shrunk on every way out of
                ' the loop.
                Exit Do
            End If
        Loop


        ' The working arrays are released, including the shared splinePoints.
        ReDim weightList(0)
        ReDim splinePoints(0)
        ReDim bounranBuff(0)
        ReDim controlPoints(0)
        ReDim BernsteinBasisList(0)
        ReDim beziersweetPoint(0)

    End Sub

    ''' <summary>
    ''' Writes splinePoints(0) through splinePoints(splinePointCounter−1) as a polyline, in the same
    ''' header, segments and trailer layout that DSpline uses, passing each record to Movememory.
    ''' DEllipse calls it for partial ellipses and DSpline for each cubic segment.
    ''' </summary>
    Private Sub addStaSplineDummyPoint()
        Dim SplineDummyPointhon As DPoint
        Dim controlPointhon As DPoint
        Dim Tino As Short

        ' With fewer than two points there is no segment, so nothing is written.
        If splinePointCounter <= 1 Then
            Exit Sub
        End If
        SplineDummyPointhon.X = splinePoints(1).X - splinePoints(0).X
        SplineDummyPointhon.Y = splinePoints(1).Y - splinePoints(0).Y

        controlPointhon = splinePoints(0)
        controlPointhon.X = (controlPointhon.X - SplineDummyPointhon.X)
        controlPointhon.Y = (controlPointhon.Y - SplineDummyPointhon.Y)


        Databuff1.X1 = CSng(splinePoints(0).X)
        Databuff1.Y1 = CSng(splinePoints(0).Y)
        Databuff1.X2 = CSng(splinePoints(0).X)
        Databuff1.Y2 = CSng(splinePoints(0).Y)
        Databuff1.uiType = 6
        ' The header's angle holds the number of segments, which is one less than the number of
        ' points.
        Databuff1.angle = splinePointCounter - 1
        Databuff1.TextIndex = 0
        Movememory()

        For Tino = 0 To splinePointCounter - 2

            Databuff1.X1 = CSng(splinePoints(Tino).X)
            Databuff1.Y1 = CSng(splinePoints(Tino).Y)
            Databuff1.X2 = CSng(splinePoints(Tino + 1).X)
            Databuff1.Y2 = CSng(splinePoints(Tino + 1).Y)
            Databuff1.uiType = 5
            Movememory()

        Next Tino


        Databuff1.X1 = CSng(splinePoints(splinePointCounter - 1).X)
        Databuff1.Y1 = CSng(splinePoints(splinePointCounter - 1).Y)
        Databuff1.X2 = CSng(splinePoints(splinePointCounter - 1).X)
        Databuff1.Y2 = CSng(splinePoints(splinePointCounter - 1).Y)
        Databuff1.uiType = 6
        Databuff1.TextIndex = 0
        Databuff1.angle = splinePointCounter - 1

        Movememory()

    End Sub

    ''' <summary>
    ''' Approximates the length of a cubic Bezier by summing chords between samples taken at a fixed
    ''' t step of about 0.005, roughly two hundred chords. The result sets the starting step size in
    ''' DSpline's order-4 branch.
    ''' </summary>
    Private Function getBezierLength(ByRef point1 As DPoint, ByRef point2 As DPoint, ByRef point3 As DPoint, ByRef point4 As DPoint) As Double
        Dim orderLength As Double
        Dim tranceratio As Double = 0.004975124378109453
        Dim PlinePtn1 As DPoint
        Dim PlinePtn2 As DPoint
        Dim Px As Double = 0
        Dim Py As Double
        Dim Ocount As Double

        Dim ordercount As Double

        PlinePtn1 = point1
        PlinePtn2 = point1
        orderLength = 0
        ordercount = 0
        ' At t = 0 the sample is point1 itself, so the first chord has zero length.
        Do While ordercount <= 1
            Px = 1 - ordercount
            Py = point1.X * Px * Px * Px + (3 * point2.X) * ordercount * Px * Px + (3 * point3.X) * ordercount * ordercount * Px + point4.X * ordercount * ordercount * ordercount
            Ocount = point1.Y * Px * Px * Px + (3 * point2.Y) * ordercount * Px * Px + (3 * point3.Y) * ordercount * ordercount * Px + point4.Y * ordercount * ordercount * ordercount
            PlinePtn2.X = Py
            PlinePtn2.Y = Ocount
            orderLength = orderLength + System.Math.Sqrt((PlinePtn2.X - PlinePtn1.X) * (PlinePtn2.X - PlinePtn1.X) + (PlinePtn2.Y - PlinePtn1.Y) * (PlinePtn2.Y - PlinePtn1.Y))
            PlinePtn1 = PlinePtn2
            ordercount = ordercount + tranceratio
        Loop

        ' The step need not land exactly on t = 1, so a final chord to point4 completes the sum.
        orderLength = orderLength + System.Math.Sqrt((point4.X - PlinePtn1.X) * (point4.X - PlinePtn1.X) + (point4.Y - PlinePtn1.Y) * (point4.Y - PlinePtn1.Y))

        Return orderLength

    End Function

    ''' <summary>
    ''' Same chord-sum approximation for a quadratic Bezier, used by DSpline's order-3 branch.
    ''' </summary>
    Private Function getQuadraticBezierLength(ByRef point1 As DPoint, ByRef point2 As DPoint, ByRef point3 As DPoint) As Double
        Dim orderLength As Double
        Dim tranceratio As Double = 0.004975124378109453
        Dim PlinePtn1 As DPoint
        Dim PlinePtn2 As DPoint
        Dim Px As Double = 0
        Dim Py As Double
        Dim Ocount As Double
        Dim ordercount As Double

        PlinePtn1 = point1
        PlinePtn2 = point1
        orderLength = 0
        ordercount = 0
        Do While ordercount <= 1
            Px = 1 - ordercount
            Py = point1.X * Px * Px + (2 * point2.X) * (ordercount * Px) + point3.X * ordercount * ordercount
            Ocount = point1.Y * Px * Px + (2 * point2.Y) * (ordercount * Px) + point3.Y * ordercount * ordercount
            PlinePtn2.X = Py
            PlinePtn2.Y = Ocount
            orderLength = orderLength + System.Math.Sqrt((PlinePtn2.X - PlinePtn1.X) * (PlinePtn2.X - PlinePtn1.X) + (PlinePtn2.Y - PlinePtn1.Y) * (PlinePtn2.Y - PlinePtn1.Y))
            PlinePtn1 = PlinePtn2
            ordercount = ordercount + tranceratio
        Loop

        orderLength = orderLength + System.Math.Sqrt((point3.X - PlinePtn1.X) * (point3.X - PlinePtn1.X) + (point3.Y - PlinePtn1.Y) * (point3.Y - PlinePtn1.Y))

        Return orderLength
    End Function
    ''' <summary>
    ''' Reads a SPLINE's knots and control points after its first code 40 has been seen. The next
    ''' line is knot 0, and later code-40 values fill Knots while space remains; extras are dropped.
    ''' Each code 10 and code 20 pair fills one control point, with code 20 moving on to the next.
    ''' It returns once controlPointCount points have a Y value, leaving knotcounter at the index of
    ''' the last knot stored.
    ''' </summary>
    Private Sub getpoint(ByRef controlPointCount As Integer, ByRef group_code As Short, ByRef knotcounter As Short, ByRef Knots() As Double, ByRef controlPoints() As DPoint)
        Dim Pointer As Short

        knotcounter = 0
        Pointer = 0
        Token = LineInput(FileNum)


        Knots(knotcounter) = Val(Token)
        Do While Pointer < controlPointCount
            Token = LineInput(FileNum)

            group_code = chkGcode(Token)

            If group_code = 40 Then
                Token = LineInput(FileNum)

                ' Knots beyond the size DSpline gave the array are read but not stored.
                If knotcounter < UBound(Knots) Then
                    knotcounter = knotcounter + 1
                    Knots(knotcounter) = Val(Token)
                End If
            ElseIf group_code = 10 Then
                Token = LineInput(FileNum)
                controlPoints(Pointer).X = Val(Token)
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)

                controlPoints(Pointer).Y = Val(Token)
                Pointer = Pointer + 1
            End If


        Loop

    End Sub

    ''' <summary>
    ''' Computes B-spline basis values at t with the Cox–de Boor recursion, in place in BasisList.
    ''' It zeroes entries 0 through controlPointCounter and marks with 1 the nonempty span that
    ''' contains t. It then raises the order step by step up to splineDegree, updating the entries
    ''' that can be nonzero. A zero knot difference makes its term 0 instead of causing a division.
    ''' </summary>
    Private Sub BernsteinBasis(ByRef splineDegree As Short, ByRef controlPtNo As Short, ByRef controlPointCounter As Integer, ByRef Knots() As Double, ByRef t As Double, ByRef BasisList() As Double)
        Dim TinoA As Short
        Dim TinoC As Short
        Dim libufn1 As Short
        Dim Uhara As Double
        Dim Ura As Double


        libufn1 = 0
        '0で初期化して
        For TinoA = 0 To controlPointCounter
            BasisList(TinoA) = 0
        Next TinoA

        ' The search covers spans from order−1 to order+controlPtNo−1. Spans are open on the left,
        ' so a t equal to a knot belongs to the span that ends there.
        For TinoA = splineDegree - 1 To splineDegree + controlPtNo - 1
            If Knots(TinoA) < Knots(TinoA + 1) Then
                If Knots(TinoA) < t And t <= Knots(TinoA + 1) Then
                    BasisList(TinoA) = 1
                    libufn1 = TinoA
                    Exit For

                End If
            End If

        Next TinoA
        Uhara = 0
        Ura = 0
        For TinoA = 2 To splineDegree
            ' Updating in ascending index order is what allows working in place: each new value
            ' reads BasisList(TinoC + 1) before that entry is updated in the same pass.
            For TinoC = libufn1 - splineDegree + 1 To libufn1
                Uhara = 0
                Ura = 0
                If Knots(TinoC + TinoA - 1) <> Knots(TinoC) Then
                    Uhara = (((t - Knots(TinoC)) / (Knots(TinoC + TinoA - 1) - Knots(TinoC))) * BasisList(TinoC))
                End If
                If Knots(TinoC + TinoA) <> Knots(TinoC + 1) Then
                    Ura = ((Knots(TinoC + TinoA) - t) / (Knots(TinoC + TinoA) - Knots(TinoC + 1))) * BasisList(TinoC + 1)
                End If

                BasisList(TinoC) = Uhara + Ura
            Next TinoC


        Next TinoA

    End Sub
    ''' <summary>
    ''' Writes a type-5 segment from FirstPointX/Y to the point just read into X1/Y1, then makes
    ''' that point the new first point, so successive calls draw a connected chain.
    ''' </summary>
    Private Sub RegMidole()

        Databuff1.uiType = 5

        Databuff1.X2 = Databuff1.X1
        Databuff1.Y2 = Databuff1.Y1
        Databuff1.X1 = FirstPointX
        Databuff1.Y1 = FirstPointY
        Movememory()

        FirstPointX = Databuff1.X2
        FirstPointY = Databuff1.Y2


    End Sub
    ''' <summary>
    ''' Draws a spline straight through its fit points (codes 11/21), reading until the fitpoint-th
    ''' point. The first point writes a type-6 header and the last a type-6 trailer. Optional
    ''' tangent stubs, already halved by DSpline, add one segment at the start or split the final
    ''' segment in two. Both header and trailer count fitpoint − 1 segments plus one per tangent.
    ''' Example: 4 fit points with both tangents give 5.
    ''' </summary>
    Private Sub FitSpline(ByRef group_code As Short, ByRef fitpoint As Integer, ByRef SecDumy As Boolean, ByRef FirstDumy As Boolean, ByRef Startx As Single, ByRef Starty As Single, ByRef Endx As Single, ByRef Endy As Single)

        Dim PointPls0 As Double

        PointPls0 = 0


        Do
            Token = LineInput(FileNum)


            group_code = chkGcode(Token)

            If group_code = 11 Then
                'データを読む
                Token = LineInput(FileNum)

                Databuff1.X1 = CSng(Val(Token))

            ElseIf group_code = 21 Then
                Token = LineInput(FileNum)

                Databuff1.Y1 = CSng(Val(Token))
                ' Points are counted on code 21, so each point's X (code 11) must come before its
                ' Y.
                PointPls0 = PointPls0 + 1


                If PointPls0 = fitpoint Then
                    '最終点
                    If SecDumy Then
                        ' With an end tangent e, the last point P is reached in two segments,
                        ' first to P − e and then from P − e to P.
                        Databuff1.X2 = Databuff1.X1 - Endx
                        Databuff1.Y2 = Databuff1.Y1 - Endy
                        Databuff1.X1 = FirstPointX
                        Databuff1.Y1 = FirstPointY
                        Databuff1.uiType = 5
                        Movememory()
                        FirstPointX = Databuff1.X2
                        FirstPointY = Databuff1.Y2
                        Databuff1.X2 = FirstPointX + Endx
                        Databuff1.Y2 = FirstPointY + Endy
                        Databuff1.X1 = FirstPointX
                        Databuff1.Y1 = FirstPointY
                        Databuff1.uiType = 5
                        Movememory()
                        FirstPointX = Databuff1.X2
                        FirstPointY = Databuff1.Y2
                    Else
                        Databuff1.uiType = 5

                        Databuff1.X2 = Databuff1.X1
                        Databuff1.Y2 = Databuff1.Y1
                        Databuff1.X1 = FirstPointX
                        Databuff1.Y1 = FirstPointY
                        Movememory()

                        FirstPointX = Databuff1.X2
                        FirstPointY = Databuff1.Y2
                    End If

                    Databuff1.X1 = FirstPointX
                    Databuff1.Y1 = FirstPointY
                    Databuff1.X2 = FirstPointX
                    Databuff1.Y2 = FirstPointY
                    Databuff1.uiType = 6

                    ' The trailer's segment count matches the header written for the first point.
                    Databuff1.angle = CSng(fitpoint - 1)
                    If FirstDumy Then
                        Databuff1.angle = Databuff1.angle + 1
                    End If
                    If SecDumy Then
                        Databuff1.angle = Databuff1.angle + 1
                    End If
                    Databuff1.TextIndex = 1
                    Movememory()

                    Exit Do

                ElseIf PointPls0 = 1 Then

                    '最初の点
                    Databuff1.X2 = Databuff1.X1
                    ' For the first fit point, the header is written at the point itself. With a
                    ' start tangent, FirstPoint then moves to the end of a stub drawn from the
                    ' point plus the tangent.
                    Databuff1.Y2 = Databuff1.Y1
                    Databuff1.uiType = 6

                    Databuff1.angle = CSng(fitpoint - 1)
                    Databuff1.TextIndex = 1
                    If FirstDumy Then
                        Databuff1.angle = Databuff1.angle + 1
                    End If
                    If SecDumy Then
                        Databuff1.angle = Databuff1.angle + 1
                    End If

                    Movememory()
                    FirstPointX = Databuff1.X1
                    FirstPointY = Databuff1.Y1

                    If FirstDumy Then
                        Databuff1.X2 = Databuff1.X1 + Startx
                        Databuff1.Y2 = Databuff1.Y1 + Starty
                        Databuff1.uiType = 5

                        Movememory()
                        FirstPointX = Databuff1.X2
                        FirstPointY = Databuff1.Y2
                    End If
                Else
                    ' Each middle fit point adds one segment through RegMidole.
                    RegMidole()

                End If
            End If

        Loop

    End Sub
    ''' <summary>
    ''' Reads an INSERT: the block name (code 2), insertion point (10/20) and scales (41/42). At
    ''' code 0 it looks the name up in Elename, and a match with elements sets iInsertshapeID and
    ''' InsertFlag. Otherwise the insert is queued with its placement and flag in BlockCompFigures,
    ''' and also in CompFigures when outside a block definition.
    ''' </summary>
    Private Sub Dinsert()
        Dim insertname As String
        Dim Tino As Short
        Dim group_code As Short
        Dim LayerColor As Integer

        LayerColor = 0
        insertname = ""
        InsertZoomX = 1
        InsertZoomY = 1
        Do
            Token = LineInput(FileNum)

            group_code = chkGcode(Token)

            ' Layer "0" inside a block sets InsertUIFlag to 10; every other case sets
            ' Databuff1.Uiflag to 1 instead and leaves InsertUIFlag as it was.
            If group_code = 8 Then
                Token = LineInput(FileNum)

                If EBlockFlag = True Then
                    If Token = "0" Then
                        InsertUIFlag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If

                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If

            ElseIf group_code = 62 Then

                Token = LineInput(FileNum)

                ' The color changes no flag here; with DXFReadType 1 it only sets the layer ID.
                If CInt(Token) <> 0 Then
                Else
                End If

                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If

            ElseIf group_code = 2 Then
                Token = LineInput(FileNum)

                insertname = Token
            ElseIf group_code = 10 Then
                Token = LineInput(FileNum)
                InsertPointX = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)
                InsertPointY = CSng(Val(Token))
            ElseIf group_code = 41 Then
                Token = LineInput(FileNum)
                InsertZoomX = CSng(Val(Token))
            ElseIf group_code = 42 Then
                Token = LineInput(FileNum)
                InsertZoomY = CSng(Val(Token))

            ElseIf group_code = 0 Then

                ' Only the first entry with the same name is considered. The search stops there
                ' even when that block has no elements, which leaves the insert to be queued.
                For Tino = 1 To DxfB.BlockShapeID
                    If insertname = Elename(Tino).Fukugouname Then
                        If Elename(Tino).EleCount > 0 Then
                            iInsertshapeID = Tino
                            InsertFlag = True

                        End If
                        Exit For
                    End If

                Next Tino

                ' InsertFlag is not cleared in this method, so this test sees whatever an earlier
                ' call left unless the caller resets it.
                If InsertFlag = False Then
                    If EBlockFlag = False Then
                        ' Each array grows by one element with ReDim Preserve, and its count stays
                        ' one past the last entry.
                        ReDim Preserve CompFigures(CompFiguresCount)
                        CompFigures(CompFiguresCount).InsertUIFlag = InsertUIFlag
                        CompFigures(CompFiguresCount).InsertName = insertname
                        CompFigures(CompFiguresCount).InsertPointX = InsertPointX
                        CompFigures(CompFiguresCount).InsertPointY = InsertPointY
                        CompFigures(CompFiguresCount).InsertZoomX = InsertZoomX
                        CompFigures(CompFiguresCount).InsertZoomY = InsertZoomY

                        CompFiguresCount = CompFiguresCount + 1
                    End If

                    ReDim Preserve BlockCompFigures(BlockCompFiguresCount)

                    BlockCompFigures(BlockCompFiguresCount).InsertUIFlag = InsertUIFlag
                    BlockCompFigures(BlockCompFiguresCount).InsertName = insertname
                    BlockCompFigures(BlockCompFiguresCount).InsertPointX = InsertPointX
                    BlockCompFigures(BlockCompFiguresCount).InsertPointY = InsertPointY
                    BlockCompFigures(BlockCompFiguresCount).InsertZoomX = InsertZoomX
                    BlockCompFigures(BlockCompFiguresCount).InsertZoomY = InsertZoomY
                    BlockCompFiguresCount = BlockCompFiguresCount + 1

                End If


                Exit Do
            End If

        Loop

    End Sub
    ''' <summary>
    ''' Reads a DIMENSION's block reference. At code 2, every Elename entry with that name sets
    ''' iInsertshapeID, so the last match wins, along with a zero insertion point, unit scale and
    ''' InsertFlag, and the read stops right after code 2. A code 62 met first sets InsertUIFlag,
    ''' and reaching code 0 first ends the read with nothing found.
    ''' </summary>
    Private Sub DIMinsert()
        Dim insertname As String
        Dim Tino As Short
        Dim group_code As Short

        Do
            Token = LineInput(FileNum)

            group_code = chkGcode(Token)

            If group_code = 2 Then
                Token = LineInput(FileNum)


                insertname = Token
                For Tino = 1 To DxfB.BlockShapeID
                    If insertname = Elename(Tino).Fukugouname Then
                        iInsertshapeID = Tino


                        InsertPointX = 0
                        InsertPointY = 0
                        InsertZoomX = 1
                        InsertZoomY = 1

                        InsertFlag = True

                    End If

                Next Tino

                Exit Do
            ElseIf group_code = 0 Then
                Exit Do
            ElseIf group_code = 62 Then
                Token = LineInput(FileNum)

                ' A nonzero color gives SetUiFlagC's flag doubled, and color 0 gives 7.
                If CInt(Token) <> 0 Then
                    InsertUIFlag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    InsertUIFlag = 7
                End If
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Reads a TEXT entity into a new DxfText entry plus a type-7 record in Databuff1 that points
    ''' to it, returning True at code 0. It returns False without storing anything when the height
    ''' is 0 or the text is empty or all spaces. No layer or color codes are read, so Uiflag is set
    ''' only at the end, to 8.
    ''' </summary>
    Private Function DText() As Boolean

        Dim count As Short
        Dim NowText As String
        Dim textheight As Single
        Dim textwidth As Single
        Dim textpoint As Short
        Dim textpoint2 As Integer
        Dim group_code As Short
        Dim Paa As Short
        Dim str1 As String
        DText = False
        Paa = 0
        NowText = ""


        Databuff1.uiType = 7


        Dim textString() As Byte
        Dim textInput As String

        Do

            Token = LineInput(FileNum)


            group_code = chkGcode(Token)

            If group_code = 10 Then
                Token = LineInput(FileNum)

                Databuff1.X1 = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)

                Databuff1.Y1 = CSng(Val(Token))
            ElseIf group_code = 40 Then
                Token = LineInput(FileNum)

                textheight = CSng(Val(Token))
                ' A zero height ends the read with False before any entry is made.
                If textheight = 0 Then
                    Exit Do
                End If

            ElseIf group_code = 1 Then
                Token = LineInput(FileNum)
                NowText = Token

                count = CShort(Len(NowText))

                ' This counts positions that hold a space, since InStr from position p returns p
                ' only when a space is there. Text that is all spaces, or empty, is treated as
                ' empty and ends the read with False.
                For textpoint = 1 To count
                    textpoint2 = InStr(textpoint, NowText, " ", CompareMethod.Text)
                    If textpoint2 = textpoint Then
                        Paa = Paa + 1
                    End If
                Next textpoint
                If Paa = count Then
                    NowText = ""
                End If
                If NowText = "" Then
                    Exit Do
                End If

            ElseIf group_code = 50 Then
                ' Code 50 is the rotation in degrees, kept in textwidth.
                Token = LineInput(FileNum)


                textwidth = CSng(Val(Token))

            ElseIf group_code = 0 Then
                ' The entry's width is half the height, and its angle is the rotation rounded to a
                ' Short, so 45.6 becomes 46.
                ReDim Preserve DxfText(TextCount)
                DxfText(TextCount).McamText = NowText
                DxfText(TextCount).Height = textheight
                DxfText(TextCount).Width = textheight / 2
                DxfText(TextCount).angle = CShort(textwidth)

                count = CShort(Len(DxfText(TextCount).McamText))

                ' The leading DXF control codes %%d (degree sign) and %%c (diameter sign) are
                ' replaced by the resource strings str1220 and str1221. Any other leading "%"
                ' keeps its first three characters, leaving the text unchanged. Example: "%%c10"
                ' becomes str1221 followed by "10".
                If Left(DxfText(TextCount).McamText, 1) = "%" Then

                    str1 = Left(DxfText(TextCount).McamText, 3)

                    Select Case str1
                        Case "%%d"

                            str1 = My.Resources.Resources.str1220

                        Case "%%c"

                            str1 = My.Resources.Resources.str1221

                    End Select

                    DxfText(TextCount).McamText = str1 & Right(DxfText(TextCount).McamText, Math.Max(count - 3, 0))
                End If

                Databuff1.angle = textwidth
                Databuff1.TextIndex = CShort(TextCount)

                ' TextValue is the byte length of the text in the encoding that GetEncoding(0)
                ' returns, the system default code page, so a character needing two bytes there
                ' counts as 2.
                textString = System.Text.Encoding.GetEncoding(0).GetBytes(DxfText(TextCount).McamText)
                textInput = System.Text.Encoding.GetEncoding(0).GetString(textString)
                Databuff1.TextValue = CShort(System.Text.Encoding.GetEncoding(0).GetByteCount(textInput))


                ' X2/Y2 carry the width (half the height) and the height, and TextCount moves on
                ' so the next text gets a new entry.
                Databuff1.X2 = textheight / 2
                Databuff1.Y2 = textheight
                TextCount = TextCount + 1

                Databuff1.Uiflag = 8
                DText = True
                Exit Do


            End If

        Loop



    End Function
    ''' <summary>
    ''' Same as DText but for MTEXT, except that inline formatting is stripped from code 1. The text
    ''' after the last ";" is kept, without its closing "}" when the value is wrapped in braces.
    ''' Example: "{\fArial;Hello}" gives "Hello", and "\A1;Text" gives "Text"; a value with no ";"
    ''' is kept whole.
    ''' </summary>
    Private Function DMText() As Boolean

        Dim count As Short
        Dim NowText As String
        Dim textheight As Single
        Dim _textwidth As Single
        Dim group_code As Short

        Dim str1 As String

        NowText = ""

        Databuff1.uiType = 7


        Dim textString() As Byte
        Dim textInput As String

        Do
            Token = LineInput(FileNum)


            group_code = chkGcode(Token)

            If group_code = 10 Then
                Token = LineInput(FileNum)

                Databuff1.X1 = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)

                Databuff1.Y1 = CSng(Val(Token))
            ElseIf group_code = 40 Then
                Token = LineInput(FileNum)

                textheight = CSng(Val(Token))
                ' A zero height ends the read, and the function returns its default False.
                If textheight = 0 Then
                    Exit Do
                End If

            ElseIf group_code = 72 Then
                ' The code-72 value is read and ignored.
                Token = LineInput(FileNum)

            ElseIf group_code = 1 Then
                Token = LineInput(FileNum)

                count = CShort(Len(Token))

                Dim Ino As Short

                ' Every ";" overwrites NowText, so the last one decides. When nothing follows it,
                ' the whole raw value is used instead.
                For Ino = 1 To count

                    If ";" = Mid(Token, Ino, 1) Then


                        If "{" = Left(Token, 1) And "}" = Right(Token, 1) Then
                            NowText = Mid(Token, Ino + 1, count - Ino - 1)
                        Else
                            NowText = Mid(Token, Ino + 1, count - Ino)
                        End If

                    End If

                Next Ino
                If NowText = "" Then
                    NowText = Token
                End If

                count = CShort(Len(NowText))

                If NowText = "" Then
                    Exit Do

                End If

            ElseIf group_code = 50 Then
                Token = LineInput(FileNum)


                _textwidth = CSng(Val(Token))

            ElseIf group_code = 0 Then
                ' Text that is still empty at code 0 is not stored.
                If NowText = "" Then
                    Exit Do

                End If
                ReDim Preserve DxfText(TextCount)
                DxfText(TextCount).McamText = NowText
                DxfText(TextCount).Height = textheight
                DxfText(TextCount).Width = textheight / 2
                DxfText(TextCount).angle = CShort(_textwidth)

                count = CShort(Len(DxfText(TextCount).McamText))

                If Left(DxfText(TextCount).McamText, 1) = "%" Then
                    str1 = Left(DxfText(TextCount).McamText, 3)

                    Select Case str1
                        Case "%%d"

                            str1 = My.Resources.Resources.str1220

                        Case "%%c"

                            str1 = My.Resources.Resources.str1221

                    End Select

                    DxfText(TextCount).McamText = str1 & Right(DxfText(TextCount).McamText, Math.Max(count - 3, 0))
                End If
                Databuff1.angle = _textwidth
                Databuff1.TextIndex = CShort(TextCount)

                textString = System.Text.Encoding.GetEncoding(0).GetBytes(DxfText(TextCount).McamText)
                textInput = System.Text.Encoding.GetEncoding(0).GetString(textString)
                Databuff1.TextValue = CShort(System.Text.Encoding.GetEncoding(0).GetByteCount(textInput))


                Databuff1.X2 = textheight / 2
                Databuff1.Y2 = textheight
                TextCount = TextCount + 1

                Databuff1.Uiflag = 8
                Return True


            End If

        Loop



    End Function

    ''' <summary>
    ''' Entry point, called with the entity name already in Token. True means Databuff1 holds one
    ''' finished record (line, circle, arc, closed ellipse or text) for the caller to store. False
    ''' covers rejected entities, entities that wrote their own records, insert and dimension state,
    ''' and unknown names, for which no line is read.
    ''' </summary>
    Public Function Dxf_E_read() As Boolean
        'entities section
        'group code: 0

        If Token = "LINE" Then
            Dxf_E_read = DLine()
        ElseIf Token = "CIRCLE" Then
            Dxf_E_read = DCircle()
        ElseIf Token = "ARC" Then
            Dxf_E_read = DArc()
        ElseIf Token = "ELLIPSE" Then
            Dxf_E_read = DEllipse()

        ElseIf Token = "LWPOLYLINE" Then
            EPoly.LWDPoly()
            Dxf_E_read = False

        ElseIf Token = "POLYLINE" Then
            EPoly.DPoly()
            Dxf_E_read = False
        ElseIf Token = "SOLID" Then
            EPoly.DSolid()
            Dxf_E_read = False

        ElseIf Token = "SPLINE" Then
            Call DSpline()
            Dxf_E_read = False
        ElseIf Token = "TEXT" Then
            Dxf_E_read = DText()
        ElseIf Token = "MTEXT" Then
            Dxf_E_read = DMText()
        ElseIf Token = "INSERT" Then
            Dinsert()
            Dxf_E_read = False
        ElseIf Token = "DIMENSION" Then
            DIMinsert()
            Dxf_E_read = False
        Else
            Dxf_E_read = False
        End If

    End Function

    ''' <summary>
    ''' Reads a LINE into Databuff1 as type 1, with endpoints in X1/Y1 and X2/Y2, and returns False
    ''' when its length in millimetres is 0.001 or less.
    ''' </summary>
    Private Function DLine() As Boolean

        Dim group_code As Short
        Dim bangemm As Double
        Dim LayerColor As Integer

        LayerColor = 0

        Databuff1.uiType = 1
        Databuff1.Uiflag = 7

        Do

            Token = LineInput(FileNum)

            group_code = chkGcode(Token)

            If group_code = 8 Then
                Token = LineInput(FileNum)

                If EBlockFlag = True Then
                    If Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If
                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(Token)
                End If
            ElseIf group_code = 62 Then
                Token = LineInput(FileNum)

                If CInt(Token) <> 0 Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(Token)))) * 2
                Else
                    Databuff1.Uiflag = 10

                End If

                If INIFileData.DXF.DXFReadType = 1 Then

                    LayerColor = SetDxfToCamColor(Math.Abs(CInt(Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(LayerColor)

                End If

            ElseIf group_code = 10 Then
                Token = LineInput(FileNum)
                Databuff1.X1 = CSng(Val(Token))
            ElseIf group_code = 20 Then
                Token = LineInput(FileNum)
                Databuff1.Y1 = CSng(Val(Token))


            ElseIf group_code = 11 Then
                Token = LineInput(FileNum)
                Databuff1.X2 = CSng(Val(Token))

            ElseIf group_code = 21 Then

                Token = LineInput(FileNum)
                Databuff1.Y2 = CSng(Val(Token))

            ElseIf group_code = 0 Then

                Exit Do
            End If
        Loop

        ' -1 is VB's True as an integer, so lengths in inch drawings are multiplied by 25.4.
        ' Example: (0,0) to (0.0003,0.0004) is 0.0005 long; it is kept for inches (0.0127 mm) but
        ' dropped for millimetres.
        bangemm = System.Math.Sqrt(System.Math.Pow(Databuff1.X2 - Databuff1.X1, 2) + System.Math.Pow(Databuff1.Y2 - Databuff1.Y1, 2))
        If jele3(Eizumenid).Inchi_Read = -1 Then
            bangemm = bangemm * 25.4
        End If
        If bangemm <= 0.001 Then
            DLine = False
        Else
            DLine = True
        End If


    End Function

    ''' <summary>
    ''' Hands the current Databuff1 record to Mmove.ak outside block definitions and to
    ''' Mmove.ELEMove inside them, as EBlockFlag says.
    ''' </summary>
    Public Sub Movememory()

        If EBlockFlag = False Then

            Mmove.ak()

        Else
            Mmove.ELEMove()
        End If

    End Sub

    Private Sub UiFlagSet()


    End Sub
    Private Structure Pnt
        Dim x As Double
        Dim y As Double
    End Structure
End Class
