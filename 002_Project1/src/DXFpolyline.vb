' Reads polyline, lightweight polyline and solid entities from an open DXF text file and turns
' them into segments in DXF_m.Databuff1. The public readers DPoly, LWDPoly and DSolid read
' group-code/value line pairs with LineInput and set layer and colour flags on the shared buffer.
' They put each segment's endpoints into the px1/py1/px2/py2 fields and Bulge, then call DPline,
' DpolyArc, DPSpline or DPSplineEnd to write the segment type and geometry into Databuff1. Each
' segment is then handed on through Mmove.ak or Mmove.ELEMove, chosen by EBlockFlag. The buffer is
' overwritten for every segment, so each one is handed on before the next is built.
Option Strict Off
Option Explicit On

Friend Class DXFpolyline
    ''' <summary>
    ''' Start and end point of the current segment; readers set these before calling a segment
    ''' builder, and in LWDPoly each end becomes the next start.
    ''' </summary>
    Dim px1 As Single '中心線の始点
    Dim py1 As Single
    Dim py2 As Single
    Dim px2 As Single
    ''' <summary>
    ''' Bulge of the segment from px1,py1 to px2,py2: zero means a straight line, otherwise
    ''' 4*Atan(Bulge) is the signed included arc angle.
    ''' </summary>
    Dim Bulge As Single
    ''' <summary>
    ''' Group 70 flags of the polyline being read; DPoly tests for the exact values 1 and 4, LWDPoly
    ''' tests only the lowest bit.
    ''' </summary>
    Dim Polyflag As Short

    ''' <summary>
    ''' Builds an arc segment (type 2): X1/Y1 is the start point, X2/Y2 the arc centre and angle the
    ''' signed included angle in degrees.
    ''' </summary>
    Private Sub DpolyArc()
        Dim Angle As Double 'ラジアン単位

        Dim x1 As Double
        Dim y1 As Double
        Dim dx As Double
        Dim dy As Double

        Dim chord As Double '円弧の弦の長さ
        Dim theta As Double '円弧上の点に対する角度

        Dim ArcCenterX As Double
        Dim ArcCenterY As Double
        Dim ArcRadius As Double
        Dim ArcTheta As Double

        DXF_m.Databuff1.uiType = 2

        DXF_m.Databuff1.X1 = px1
        DXF_m.Databuff1.Y1 = py1

        ' A bulge is the tangent of a quarter of the included angle, so Angle has the bulge's
        ' sign.
        Angle = 4 * Math.Atan(Bulge)
        ' theta is the complement of half the angle, so ArcRadius below is the distance from the
        ' chord midpoint to the centre, not the arc radius; past 180 degrees theta is negative and
        ' the centre moves across the chord.
        theta = Math.PI / 2 - Math.Abs(Angle / 2)

        ' Reversing the chord vector for a negative bulge flips the perpendicular that S_Rad3
        ' returns, putting the centre on the other side.
        If Bulge < 0 Then
            x1 = px1 - px2
            y1 = py1 - py2
            ArcTheta = S_Rad3(x1, y1)
        Else
            x1 = px2 - px1
            y1 = py2 - py1
            ArcTheta = S_Rad3(x1, y1)
        End If

        ArcCenterX = (px1 + px2) / 2 '弦の中点
        ArcCenterY = (py1 + py2) / 2

        ' chord holds half the chord length. Example: (0,0) to (2,0) with bulge 0.4142 gives Angle
        ' about 90 degrees, theta 45, half chord 1, offset 1 and ArcTheta pi/2, so the centre is
        ' (1,1).
        chord = System.Math.Sqrt(x1 * x1 + y1 * y1) / 2
        ArcRadius = chord * Math.Tan(theta)

        dx = ArcRadius * System.Math.Cos(ArcTheta)
        dy = ArcRadius * System.Math.Sin(ArcTheta)

        DXF_m.Databuff1.X2 = ArcCenterX + dx
        DXF_m.Databuff1.Y2 = ArcCenterY + dy

        ' A bulge of 1 gives 180 here, and with theta 0 the centre is the chord midpoint.
        DXF_m.Databuff1.angle = Angle * 180 / Math.PI

    End Sub

    ''' <summary>
    ''' Builds a straight segment (type 1) from the shared endpoints; angle 0 marks it as having no
    ''' arc.
    ''' </summary>
    Private Sub DPline()
        DXF_m.Databuff1.uiType = 1
        DXF_m.Databuff1.X1 = px1
        DXF_m.Databuff1.Y1 = py1
        DXF_m.Databuff1.X2 = px2
        DXF_m.Databuff1.Y2 = py2
        DXF_m.Databuff1.angle = 0
    End Sub

    ''' <summary>
    ''' Reads a polyline header and its VERTEX entities up to SEQEND, emitting each segment once its
    ''' second vertex is known. Only three vertex slots are used: slot 0 keeps the first vertex for
    ''' closing, and the newest vertex is shifted into slot 1, so the window never grows.
    ''' </summary>
    Public Sub DPoly()

        Dim SEND As Boolean
        Dim CounterSum As Short
        Dim i As Short
        Dim wGcode As Short
        Dim SplineEndCounter As Short
        Dim layerColor As Integer = 0
#Disable Warning BC42105 ' 関数からの値はすべてのコード パスでは返されません。
#Disable Warning BC42105 ' 関数からの値はすべてのコード パスでは返されません。
        CounterSum = 0
        i = 0
        SplineEndCounter = 0
        ' SEND lets the first spline end point be emitted only once, however many flagged vertices
        ' follow.
        SEND = False
        Do

            DXF_m.Token = LineInput(DXF_m.FileNum)
            wGcode = DXF_m.chkGcode(DXF_m.Token)

            ' Inside a block (EBlockFlag) layer "0" gives Uiflag 10 and any other layer 1; with
            ' DXFReadType 0 the layer ID comes from the name.
            If wGcode = 8 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                If EBlockFlag Then
                    If DXF_m.Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If

                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(DXF_m.Token)
                End If
            ElseIf wGcode = 62 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)

                ' Under Option Strict Off the colour number is tested as a Boolean: any nonzero
                ' colour, sign dropped by Math.Abs, is mapped through SetDxfToCamColor and
                ' SetUiFlagC, while colour 0 gives Uiflag 10.
                If CInt(DXF_m.Token) Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))) * 2

                Else
                    Databuff1.Uiflag = 10
                End If

                ' With DXFReadType 1 the layer ID comes from the mapped colour instead of the
                ' layer name.
                If INIFileData.DXF.DXFReadType = 1 Then
                    layerColor = SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(layerColor)
                End If
            ElseIf wGcode = 70 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                Polyflag = CShort(DXF_m.Token)
            End If

            ' The entity name after each group code 0 is read by the outer loop, which is why
            ' VERTEX and SEQEND are matched here.
            If DXF_m.Token = "VERTEX" Then
                Do

                    DXF_m.Token = LineInput(DXF_m.FileNum)
                    wGcode = DXF_m.chkGcode(DXF_m.Token)

                    If wGcode = 10 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        P_Vertex(i).Vx = Val((DXF_m.Token))
                    ElseIf wGcode = 20 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        P_Vertex(i).Vy = Val((DXF_m.Token))
                        ' The bulge is cleared when the Y arrives, so a 42 value only counts if it
                        ' follows the vertex's 20 code.
                        P_Vertex(i).Vbulge = 0

                    ElseIf wGcode = 42 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        P_Vertex(i).Vbulge = Val((DXF_m.Token))
                    ElseIf wGcode = 70 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        P_Vertex(i).Vflag = CShort(DXF_m.Token)

                    ElseIf wGcode = 0 Then
                        ' A vertex flagged 16 becomes a spline end point and does not advance i:
                        ' the first is stored in slot 0 and emitted at once, later ones overwrite
                        ' slot 1 for DPSplineEnd(1) at SEQEND.
                        If P_Vertex(i).Vflag = 16 Then
                            P_SplineEnd(SplineEndCounter).Ex = P_Vertex(i).Vx
                            P_SplineEnd(SplineEndCounter).Ey = P_Vertex(i).Vy
                            SplineEndCounter = 1

                            If SEND = False Then
                                DPSplineEnd(0)

                                If EBlockFlag = False Then
                                    Mmove.ak()
                                Else
                                    Mmove.ELEMove()
                                End If

                                SEND = True
                            End If
                            Exit Do
                        Else
                            ' Example with vertices A, B, C: A lands in slot 0, B in slot 1 gives
                            ' segment A-B, C in slot 2 gives B-C and is copied into slot 1, so i
                            ' stays 2 from then on.
                            CounterSum = 1
                            Call SelectA_L(i, CounterSum)

                            If i < 2 Then
                                i = i + 1
                            End If
                            Exit Do
                        End If
                    End If
                Loop

            ElseIf DXF_m.Token = "SEQEND" Then
                ' Only an exact flag of 1 closes the polyline: the last vertex, in slot i-1 after
                ' the shifting, joins slot 0 using its own bulge.
                If Polyflag = 1 Then
                    If i > 0 Then
                        px1 = P_Vertex(i - 1).Vx
                        py1 = P_Vertex(i - 1).Vy
                        px2 = P_Vertex(0).Vx
                        py2 = P_Vertex(0).Vy
                        Bulge = P_Vertex(i - 1).Vbulge
                        If Bulge <> 0 Then
                            DpolyArc()
                        Else
                            DPline()
                        End If

                        If EBlockFlag = False Then
                            Mmove.ak()
                        Else
                            Mmove.ELEMove()
                        End If
                    End If

                    ' These are fields, so they are cleared before another polyline is read.
                    Polyflag = 0
                    Bulge = 0
                    Exit Do
                ElseIf Polyflag = 4 Then
                    ' Flag 4 emits the last stored spline end point.
                    DPSplineEnd(1)

                    If EBlockFlag = False Then
                        Mmove.ak()
                    Else
                        Mmove.ELEMove()
                    End If

                    Exit Do
                Else
                    Exit Do
                End If
            End If

            ' When CounterOverErr is set, reading stops early but the vertex slots are still
            ' cleared below.
            If CounterOverErr Then
                Exit Do
            End If

        Loop
        ' Clears the three vertex slots so the next polyline starts from zeroes.
        Call VertexShokika()
    End Sub

    ''' <summary>
    ''' Reads a lightweight polyline whose vertices are consecutive 10/20 pairs, emitting a segment
    ''' at every Y after the first, then an optional closing segment. Group 90 has to come before
    ''' the first 10, since the vertex loop ends only when cn equals count.
    ''' </summary>
    Public Sub LWDPoly()
        Dim count As Short
        Dim cn As Short
        Dim wGcode As Short
        Dim startx As Single
        Dim starty As Single
        Dim layerColor As Integer = 0#

        cn = 0
        ' Bulge is a field and may hold a value from earlier reading, so it is cleared first.
        Bulge = 0
        Do

            DXF_m.Token = LineInput(DXF_m.FileNum)
            wGcode = DXF_m.chkGcode(DXF_m.Token)

            If wGcode = 8 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                If EBlockFlag Then
                    If DXF_m.Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If

                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(DXF_m.Token)
                End If
            ElseIf wGcode = 62 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)

                If CInt(DXF_m.Token) Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))) * 2

                Else
                    Databuff1.Uiflag = 10
                End If

                If INIFileData.DXF.DXFReadType = 1 Then
                    layerColor = SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(layerColor)
                End If
            ElseIf wGcode = 70 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                Polyflag = CShort(DXF_m.Token)
            ElseIf wGcode = 90 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                count = CShort(DXF_m.Token)
            ElseIf wGcode = 10 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                px2 = Val((DXF_m.Token))
                ' Each 20 completes a vertex; the segment from the previous vertex uses the bulge
                ' read since then, which belongs to that previous vertex, and clears it. With
                ' count 3 the first Y only records the start, the next two emit segments, and cn
                ' reaching 3 ends the loop.
                Do

                    DXF_m.Token = LineInput(DXF_m.FileNum)
                    wGcode = DXF_m.chkGcode(DXF_m.Token)

                    If wGcode = 42 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        Bulge = Val((DXF_m.Token))
                    ElseIf wGcode = 10 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        px2 = Val((DXF_m.Token))
                    ElseIf wGcode = 20 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        py2 = Val((DXF_m.Token))
                        If cn = 0 Then
                            startx = px2
                            starty = py2
                        Else
                            If Bulge = 0 Then
                                DPline()
                            Else
                                DpolyArc()
                            End If

                            If EBlockFlag = False Then
                                Mmove.ak()
                            Else
                                Mmove.ELEMove()
                            End If

                            Bulge = 0
                        End If
                        ' The current vertex becomes the start of the next segment.
                        px1 = px2
                        py1 = py2
                        cn += 1

                        If cn = count Then
                            Exit Do
                        End If
                    End If
                Loop
                ' With the lowest flag bit set, one more segment runs from the last vertex back to
                ' the saved start.
                If (Polyflag And 1) = 1 Then
                    px2 = startx
                    py2 = starty
                    ' The last vertex's bulge follows its Y, after the loop has stopped, so one
                    ' extra line is read; if it isn't code 42, overflg is raised because that line
                    ' is already consumed.
                    DXF_m.Token = LineInput(DXF_m.FileNum)
                    wGcode = DXF_m.chkGcode(DXF_m.Token)
                    If wGcode = 42 Then
                        DXF_m.Token = LineInput(DXF_m.FileNum)
                        Bulge = Val((DXF_m.Token))
                    Else
                        DXF_m.overflg = 1
                    End If

                    If Bulge = 0 Then
                        DPline()
                    Else
                        DpolyArc()
                    End If

                    If EBlockFlag = False Then
                        Mmove.ak()
                    Else
                        Mmove.ELEMove()
                    End If
                End If
                ' Reading ends after the vertex block, leaving any later group codes to the
                ' caller.
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Builds a spline segment (type 5) between the shared endpoints, with no angle.
    ''' </summary>
    Private Sub DPSpline()
        DXF_m.Databuff1.uiType = 5
        DXF_m.Databuff1.X1 = px1
        DXF_m.Databuff1.Y1 = py1
        DXF_m.Databuff1.X2 = px2
        DXF_m.Databuff1.Y2 = py2
        DXF_m.Databuff1.angle = 0
    End Sub

    ''' <summary>
    ''' Builds a spline end point (type 6) from P_SplineEnd(Index), with start and end at the same
    ''' point; DPoly passes 0 for the first and 1 for the last.
    ''' </summary>
    Private Sub DPSplineEnd(ByRef Index As Short)
        DXF_m.Databuff1.uiType = 6
        DXF_m.Databuff1.X1 = P_SplineEnd(Index).Ex
        DXF_m.Databuff1.Y1 = P_SplineEnd(Index).Ey
        DXF_m.Databuff1.X2 = P_SplineEnd(Index).Ex
        DXF_m.Databuff1.Y2 = P_SplineEnd(Index).Ey
        DXF_m.Databuff1.angle = 0
    End Sub

    'データの読み込み
    Public Sub DSolid()
        ' Reads a solid's first three corners (codes 10/20, 11/21, 12/22) into SolidData and
        ' outlines them as three lines; reading stops at code 22.
        Dim i, j As Short
        Dim wGcode As Short
        Dim layerColor As Integer = 0#

        i = 0
        j = 0
        Do

            DXF_m.Token = LineInput(DXF_m.FileNum)
            wGcode = DXF_m.chkGcode(DXF_m.Token)

            If wGcode = 8 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                If EBlockFlag Then
                    If DXF_m.Token = "0" Then
                        Databuff1.Uiflag = 10
                    Else
                        Databuff1.Uiflag = 1
                    End If
                Else
                    Databuff1.Uiflag = 1
                End If

                If INIFileData.DXF.DXFReadType = 0 Then
                    Databuff1.uiLayerID = oldDXF_GetLayerID(DXF_m.Token)
                End If
            ElseIf wGcode = 62 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)

                If CInt(DXF_m.Token) Then
                    Databuff1.Uiflag = SetUiFlagC(SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))) * 2
                Else
                    Databuff1.Uiflag = 10
                End If

                If INIFileData.DXF.DXFReadType = 1 Then
                    layerColor = SetDxfToCamColor(Math.Abs(CInt(DXF_m.Token)))
                    Databuff1.uiLayerID = getLayerIDFromColor(layerColor)
                End If
            ElseIf wGcode = 10 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vx = Val((DXF_m.Token))
            ElseIf wGcode = 20 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vy = Val((DXF_m.Token)) '（X2,Y2)

                ' i moves to the next corner after each Y and is capped by UBound(SolidData), so
                ' after code 22 it indexes the third corner, 2 when the array has at least three
                ' entries.
                If i < UBound(SolidData) Then
                    i = i + 1
                End If

            ElseIf wGcode = 11 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vx = Val((DXF_m.Token))
            ElseIf wGcode = 21 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vy = Val((DXF_m.Token)) '（X3,Y3)

                If i < UBound(SolidData) Then
                    i = i + 1
                End If
            ElseIf wGcode = 12 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vx = Val((DXF_m.Token))
            ElseIf wGcode = 22 Then
                DXF_m.Token = LineInput(DXF_m.FileNum)
                SolidData(i).Vy = Val((DXF_m.Token)) '（X4,Y4)
                Exit Do
            End If
        Loop

        ' j=0 joins corner 0 to corner i, j=1 corner 1 to corner i, and j=2 corner 0 to corner 1,
        ' giving the three sides of the triangle.
        For j = 0 To 2

            If j = 2 Then
                px1 = SolidData(0).Vx
                py1 = SolidData(0).Vy
                px2 = SolidData(1).Vx
                py2 = SolidData(1).Vy
            Else
                px1 = SolidData(j).Vx
                py1 = SolidData(j).Vy
                px2 = SolidData(i).Vx
                py2 = SolidData(i).Vy
            End If

            DPline()
            If EBlockFlag = False Then
                Mmove.ak()
            Else
                Mmove.ELEMove()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the direction of (P_Dx, P_Dy) turned 90 degrees counterclockwise, in radians from 0
    ''' up to 2*pi, which DpolyArc uses as the way from chord midpoint to centre. Examples: (2,0)
    ''' gives pi/2, (0,-1) gives 0, (-1,0) gives 3*pi/2, and the zero vector gives pi.
    ''' </summary>
    Private Function S_Rad3(ByRef P_Dx As Double, ByRef P_Dy As Double) As Single
        '返り値　ＰＡＩの単位は、ラジアン

        If P_Dx = 0 Then

            If P_Dy < 0 Then
                S_Rad3 = 0
            Else
                S_Rad3 = System.Math.PI
            End If

        ElseIf P_Dy = 0 Then

            If P_Dx < 0 Then
                S_Rad3 = (3 * Math.PI) / 2
            Else
                S_Rad3 = Math.PI / 2
            End If

        Else
            ' Atan gives -pi/2 to pi/2, and the pi/2 or 3*pi/2 offset picks the half-turn matching
            ' the sign of P_Dx.
            If P_Dx > 0 Then
                If P_Dy > 0 Then
                    S_Rad3 = Math.PI / 2 + System.Math.Atan(P_Dy / P_Dx)
                Else
                    S_Rad3 = System.Math.PI / 2 + System.Math.Atan(P_Dy / P_Dx)
                End If
            Else
                If P_Dy > 0 Then
                    S_Rad3 = ((3 * Math.PI) / 2) + System.Math.Atan(P_Dy / P_Dx)
                Else
                    S_Rad3 = ((3 * Math.PI) / 2) + System.Math.Atan(P_Dy / P_Dx)
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Emits the segment from slot i-j to slot i with slot i-1's bulge: an arc for nonzero bulge, a
    ''' spline segment when Polyflag is 4, otherwise a line; nothing is emitted when i is 0. DPoly's
    ''' only call passes j = 1.
    ''' </summary>
    Private Sub SelectA_L(ByRef i As Short, ByRef j As Short)

        If i > 0 Then
            px1 = P_Vertex(i - j).Vx
            py1 = P_Vertex(i - j).Vy

            px2 = P_Vertex(i).Vx
            py2 = P_Vertex(i).Vy
            Bulge = P_Vertex(i - 1).Vbulge
            If Bulge <> 0 Then
                DpolyArc()
            ElseIf Polyflag = 4 Then
                DPSpline()
            Else
                DPline()
            End If
            ' Moving slot 2 into slot 1 keeps the newest vertex as the next start while slot 0
            ' keeps the first.
            If i = 2 Then
                P_Vertex(i - 1) = P_Vertex(i)
            End If

            If EBlockFlag = False Then
                Mmove.ak()
            Else
                Mmove.ELEMove()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zeroes every field, Vflag included, of the three vertex slots DPoly uses.
    ''' </summary>
    Private Sub VertexShokika()
        Dim i As Short

        For i = 0 To 2
            P_Vertex(i).Vx = 0
            P_Vertex(i).Vy = 0
            P_Vertex(i).Vbulge = 0
            P_Vertex(i).Vflag = 0
        Next
    End Sub

End Class
