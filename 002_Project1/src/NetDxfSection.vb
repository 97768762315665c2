' Turns the entities of a named netDxf block into a stream of flat records. For each visible
' entity, a type-specific handler fills the shared Databuff1 record with a type code, layer, two
' points, an angle and text fields. It then transforms the points through the enclosing inserts
' held in BaseSettings and calls Mmove.Send_Databuff_DXF once per record. Partial ellipses and
' splines become polylines: type 5 segments framed by type 6 header and footer records. INSERT and
' DIMENSION entities recurse through a fresh NetDxfSection that starts with copies of
' ExpandingBlocks and BaseSettings, so nested transforms stack and a block already being expanded
' is not entered again. Databuff1's fields must be set before SetBasePoint1/2 and SetBaseAngle
' run, because those methods read them and rewrite them in place.
Imports System.Text.RegularExpressions

Public Class NetDxfSection
    ''' <summary>
    ''' One entry per enclosing INSERT, outermost first and innermost last. The SetBase methods walk
    ''' it in reverse, so the innermost insert's placement is applied first. An empty list leaves
    ''' every coordinate as read.
    ''' </summary>
    Public BaseSettings As New List(Of BaseSetting)
    ''' <summary>
    ''' A nonzero value wins over any computed color in GetEntityColor. Text records use it as
    ''' Uiflag, falling back to 8 when it is zero.
    ''' </summary>
    Public BaseColor As Short = 0
    Private BlockLayerName As String
    ''' <summary>
    ''' The INSERT whose block this section is expanding. While the shared IsInsert flag is set,
    ''' LayerAndColorRead takes the layer name or color from here instead of from the entity.
    ''' DIMinsert passes the parent's value down unchanged.
    ''' </summary>
    Private InsertEntity As netDxf.Entities.Insert
    ''' <summary>
    ''' Names of the blocks on the current expansion path, compared ignoring case. Dxf_E_Read pushes
    ''' one name on entry and pops it on each exit after the push. Child sections start from a copy,
    ''' so a block that reaches itself through any chain of inserts is refused.
    ''' </summary>
    Private ExpandingBlocks As New List(Of String)
    ''' <summary>
    ''' One insert's placement as netDxf reports it: an offset, a per-axis scale and a rotation in
    ''' degrees.
    ''' </summary>
    Public Structure BaseSetting
        Public BasePositionX As Double
        Public BasePositionY As Double
        Public BaseScaleX As Double
        Public BaseScaleY As Double
        Public BaseRotation As Double

        Public Sub New(positionX As Double, positionY As Double, scaleX As Double, scaleY As Double, rotation As Double)
            BasePositionX = positionX
            BasePositionY = positionY
            BaseScaleX = scaleX
            BaseScaleY = scaleY
            BaseRotation = rotation
        End Sub
    End Structure

    ''' <summary>
    ''' Chooses which parts of each BaseSetting a SetBase method applies. ALL applies every part
    ''' that the method handles.
    ''' </summary>
    Public Enum BaseSettingType
        [ALL] = 0
        POSITION = 1
        SCALE = 2
        ROTATION = 3
    End Enum

    ''' <summary>
    ''' Processes every block whose name matches name (ignoring case) and sends records for its
    ''' visible entities. It returns False when the size limit, the recursion guard or the shared
    ''' abort flag stops it, and True otherwise, even if no block matched.
    ''' </summary>
    Public Function Dxf_E_Read(blocks As List(Of netDxf.Blocks.Block), name As String) As Boolean

        Dim MaxEntityCount As Integer = 30000

        ' The limit is tested against the first block in the list, blocks(0), whatever name is
        ' requested. An empty list therefore raises an exception here. When the limit is exceeded,
        ' the shared PathCountOver flag is set before any record is sent.
        If blocks(0).Entities.Count > MaxEntityCount Then
            PathCountOver = True
            Return False
        End If

        '展開中のブロックを再度読み込まない
        If ExpandingBlocks.Contains(name, StringComparer.OrdinalIgnoreCase) Then
            ' Recursion guard: a block already on the expansion path yields False, so a
            ' self-inserting block stops after one level instead of looping.
            Return False
        End If
        ' Pushed here and popped at both later exits. The early return above happens before the
        ' push, so it must not pop.
        ExpandingBlocks.Add(name)

        '全てのブロックを調べる（netDxfで取り込むのに必要と思われる）
        For Each block As netDxf.Blocks.Block In blocks.Where(Function(p) p.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            '全てのエンティティを調べる
            For Each entity As netDxf.Entities.EntityObject In block.Entities
                '強制終了チェック
                If CounterOverErr Then
                    ' The shared CounterOverErr flag is checked before every entity. The name
                    ' pushed above is popped before leaving, so a later call on this same instance
                    ' for the same block is not refused by the guard.
                    ExpandingBlocks.RemoveAt(ExpandingBlocks.Count - 1)
                    Return False
                End If

                '非表示レイヤは除外する（実配線時に除外する為）
                If entity.Layer.IsVisible = False Then
                    ' Entities on hidden layers produce no records, including INSERTs, so a whole
                    ' nested block can be skipped by hiding the insert's layer.
                    Continue For
                End If

                '図形データ、文字データ、コードデータの種類を調べて分類する
                Select Case entity.CodeName
                    ' The handlers' Boolean results are ignored here, so a failing entity loses
                    ' only its own records. Entity kinds not listed fall to Case Else and are
                    ' skipped.
                    Case "LINE"
                        DLine(entity)
                    Case "ARC"
                        DArc(entity)
                    Case "CIRCLE"
                        DCircle(entity)
                    Case "ELLIPSE"
                        DEllipse(entity)
                    Case "LWPOLYLINE"
                        DLwPoly(entity)
                    Case "POLYLINE"
                        DPoly(entity)
                    Case "SOLID"
                        DSolid(entity)
                    Case "SPLINE"
                        DSpline(entity)
                    Case "TEXT"
                        DText(entity)
                    Case "MTEXT"
                        DMText(entity)
                    Case "INSERT"
                        ' Recursion: the insert's block is expanded by a child section carrying
                        ' this insert's placement. Its False result is also ignored.
                        Dinsert(entity, blocks)
                    Case "DIMENSION"
                        ' Dimensions are expanded from their generated block, reusing the
                        ' enclosing transforms without adding one of their own.
                        DIMinsert(entity, blocks)
                    Case Else
                        Continue For
                End Select
            Next entity
        Next block
        ' Normal exit pops this call's own name, so the list is the same as it was on entry.
        ExpandingBlocks.RemoveAt(ExpandingBlocks.Count - 1)
        Return True
    End Function

    ''' <summary>
    ''' Sends one type 1 record from start to end. A line whose ends are within the tolerance of
    ''' ChkPointDistance is dropped with False and sends nothing.
    ''' </summary>
    Private Function DLine(entity As netDxf.Entities.Line) As Boolean

        Try
            '線分生成データWRITE
            Dim startPoint As debug_m.DPoint = GetPoint(entity.StartPoint.X, entity.StartPoint.Y)
            Dim endPoint As debug_m.DPoint = GetPoint(entity.EndPoint.X, entity.EndPoint.Y)
            Dim tmp As Integer = 0

            If Not ChkPointDistance(startPoint, endPoint, 0.001) Then Return False

            Databuff1.uiType = 1
            Databuff1.Uiflag = 0
            '線分生成データWRITE
            LayerAndColorRead(entity)

            Databuff1.X1 = startPoint.X
            Databuff1.Y1 = startPoint.Y
            Databuff1.X2 = endPoint.X
            Databuff1.Y2 = endPoint.Y
            Databuff1.angle = 0
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            ' Both ends get the full rotate, scale and translate pass for every enclosing insert.
            ' This must come after X1..Y2 are set, because SetBasePoint1 and SetBasePoint2 read
            ' those fields.
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends one type 2 record: X1/Y1 is the arc's start point, X2/Y2 its center, and angle is the
    ''' counter-clockwise sweep in degrees from the start.
    ''' </summary>
    Private Function DArc(entity As netDxf.Entities.Arc) As Boolean
        Try
            '円弧生成データWRITE
            Dim center As debug_m.DPoint = GetPoint(entity.Center.X, entity.Center.Y)
            Dim arcStartPont As New debug_m.DPoint
            Dim arcEndPont As New debug_m.DPoint
            Dim startAngle As Double = entity.StartAngle
            Dim endAngle As Double = entity.EndAngle
            Dim centerAngle As Double = 0
            Dim tmp As Integer = 0
            '開始角度と終了角度と中心角を求める
            'ミラーリングの場合角度がおかしくなるので調整を行う
            If Not ChkLength(entity.Radius, 0.001) Then Return False

            ' A negative normal Z means the arc is mirrored. The center's X is negated and each
            ' angle is reflected by GetReverseAngle, with start and end swapped to keep a
            ' counter-clockwise order. Example: start 30 and end 60 become start 120 and end 150,
            ' still a 30 degree sweep. The center's Y is left as is.
            If entity.Normal.Z < 0 Then
                center.X = center.X * -1
                startAngle = GetReverseAngle(entity.EndAngle)
                endAngle = GetReverseAngle(entity.StartAngle)
            End If
            ' Handles sweeps that cross 0 degrees. Example: start 350 and end 10 give 360 + 10 -
            ' 350 = 20.
            If startAngle > endAngle Then
                centerAngle = 360 + endAngle - startAngle
            Else
                centerAngle = endAngle - startAngle
            End If
            ' Start and end offsets relative to the center, used for the coincidence test below
            ' and to place X1/Y1.
            arcStartPont.X = entity.Radius * Math.Cos(startAngle * Math.PI / 180)
            arcStartPont.Y = entity.Radius * Math.Sin(startAngle * Math.PI / 180)
            arcEndPont.X = entity.Radius * Math.Cos(endAngle * Math.PI / 180)
            arcEndPont.Y = entity.Radius * Math.Sin(endAngle * Math.PI / 180)

            ' Drops arcs whose end lands within the tolerance of their start, which includes a
            ' sweep that closes on itself.
            If Not ChkPointDistance(arcStartPont, arcEndPont, 0.001) Then Return False

            Databuff1.uiType = 2
            Databuff1.Uiflag = 0
            '円弧生成データWRITE
            LayerAndColorRead(entity)

            ' The start point is absolute (center plus offset) before the insert transforms are
            ' applied.
            Databuff1.X1 = center.X + arcStartPont.X
            Databuff1.Y1 = center.Y + arcStartPont.Y
            Databuff1.X2 = center.X
            Databuff1.Y2 = center.Y
            Databuff1.angle = centerAngle
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends one type 3 record: X1/Y1 is the center and angle carries the radius. A radius below
    ''' 0.001 is dropped without the inch conversion that ChkLength applies.
    ''' </summary>
    Private Function DCircle(entity As netDxf.Entities.Circle) As Boolean
        Try
            '円生成データWRITE
            Dim center As debug_m.DPoint = GetPoint(entity.Center.X, entity.Center.Y)
            Dim tmp As Integer = 0

            If entity.Radius < 0.001 Then Return False

            ' Each negative normal component negates one center coordinate. X is negated for a
            ' negative X and again for a negative Z, so both together leave X unchanged.
            If entity.Normal.X < 0 Then center.X = center.X * -1
            If entity.Normal.Y < 0 Then center.Y = center.Y * -1
            If entity.Normal.Z < 0 Then center.X = center.X * -1

            Databuff1.uiType = 3
            Databuff1.Uiflag = 0
            '円生成データWRITE
            LayerAndColorRead(entity)

            Databuff1.X1 = center.X
            Databuff1.Y1 = center.Y
            Databuff1.X2 = 0
            Databuff1.Y2 = 0
            Databuff1.angle = entity.Radius
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            ' The center gets the full transform. The zeroed X2/Y2 also passes through, and so
            ' ends up at the translation of the enclosing inserts.
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)
            ' The radius is multiplied by each enclosing insert's ScaleX only. Rotation and
            ' translation do not apply to a length.
            SetBaseAngle(BaseSettingType.SCALE)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' An ellipse whose start and end angles are both 0 is sent as one native ellipse record. Any
    ''' other ellipse is approximated by segments.
    ''' </summary>
    Private Function DEllipse(entity As netDxf.Entities.Ellipse) As Boolean
        Try
            If entity.StartAngle = 0 AndAlso entity.EndAngle = 0 Then
                Return DEllipsePerfect(entity)
            Else
                Return DEllipsePartial(entity)
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one type 4 record: X1/Y1 is the center, X2/Y2 the semi-axes, and angle the rotation in
    ''' degrees.
    ''' </summary>
    Private Function DEllipsePerfect(entity As netDxf.Entities.Ellipse) As Boolean
        Dim tmp As Integer = 0
        Try
            ' The semi-minor axis must exceed the ChkLength tolerance, or nothing is sent.
            If Not ChkLength(entity.MinorAxis / 2, 0.001) Then Return False

            Databuff1.uiType = 4
            Databuff1.Uiflag = 0
            '楕円生成データWRITE
            LayerAndColorRead(entity)

            Databuff1.X1 = entity.Center.X
            Databuff1.Y1 = entity.Center.Y
            ' Half of MajorAxis and half of MinorAxis, matching the halving used in
            ' GetSplinePointEllipse.
            Databuff1.X2 = entity.MajorAxis / 2
            Databuff1.Y2 = entity.MinorAxis / 2
            Databuff1.angle = entity.Rotation
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            ' The semi-axes are lengths, so they are only scaled. Insert rotation is added to the
            ' angle field instead.
            SetBasePoint2(BaseSettingType.SCALE)
            SetBaseAngle(BaseSettingType.ROTATION)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Samples the elliptical arc into points and sends them with the type 6/5/6 framing described
    ''' below. Example: 5 sampled points give one header, 4 segments and one footer, and the header
    ''' and footer angles are both 4.
    ''' </summary>
    Private Function DEllipsePartial(entity As netDxf.Entities.Ellipse) As Boolean
        Try
            '線分近似データWRITE
            Dim flag As Short = 0
            Dim tmp As Short = 0
            ' Holds at least the start and end points, because GetSplinePointsEllipse always adds
            ' both, so First and Last below are always available.
            Dim splinePoints As List(Of debug_m.DPoint) = GetSplinePointsEllipse(entity)
            Dim tmp1 As Integer = 0

            '楕円生成データWRITE
            LayerAndColorRead(entity)

            ' Framing shared by the approximated curves: a type 6 header at the first point, then
            ' type 5 segments, then a type 6 footer at the last point. Header and footer carry the
            ' number of segments in angle, one less than the point count.
            Databuff1.uiType = 6
            Databuff1.Uiflag = flag
            Databuff1.X1 = splinePoints.First.X
            Databuff1.Y1 = splinePoints.First.Y
            Databuff1.X2 = splinePoints.First.X
            Databuff1.Y2 = splinePoints.First.Y
            Databuff1.angle = splinePoints.Count - 1
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

            ' Runs once per consecutive pair of points, so the number of segments equals the count
            ' carried in the header.
            For i = 0 To splinePoints.Count - 2
                '線分生成データWRITE
                Databuff1.uiType = 5
                Databuff1.Uiflag = flag
                Databuff1.X1 = splinePoints(i).X
                Databuff1.Y1 = splinePoints(i).Y
                Databuff1.X2 = splinePoints(i + 1).X
                Databuff1.Y2 = splinePoints(i + 1).Y
                Databuff1.angle = 0
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            Next

            ' The footer repeats the header's segment count at the curve's last point.
            Databuff1.uiType = 6
            Databuff1.Uiflag = flag
            Databuff1.X1 = splinePoints.Last.X
            Databuff1.Y1 = splinePoints.Last.Y
            Databuff1.X2 = splinePoints.Last.X
            Databuff1.Y2 = splinePoints.Last.Y
            Databuff1.angle = splinePoints.Count - 1
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends one record per polyline segment: a type 1 line when the starting vertex's bulge is 0,
    ''' otherwise a type 2 arc. Open polylines have Count - 1 segments. Closed ones add a segment
    ''' from the last vertex back to the first through the Mod. Example: 4 vertexes give i = 0..2
    ''' when open and i = 0..3 when closed. Fewer than two vertexes in an open polyline give no
    ''' records.
    ''' </summary>
    Private Function DLwPoly(entity As netDxf.Entities.LwPolyline) As Boolean
        Try
            '多角形&アーク生成データWRITE
            Dim tmp As Short = 0
            Dim tmp1 As Short = 0
            Dim bulgeStartPoint As New debug_m.DPoint
            Dim bulgeEndPoint As New debug_m.DPoint
            Dim center As New debug_m.DPoint
            Dim tmp2 As Integer = 0

            ' Called once for all segments. It runs before uiType is set here, so its text check
            ' sees whatever uiType the previous record left.
            LayerAndColorRead(entity)

            For i = 0 To If(entity.IsClosed, entity.Vertexes.Count - 1, entity.Vertexes.Count - 2)
                '描画データWRITE
                If entity.Vertexes(i).Bulge = 0 Then
                    Databuff1.uiType = 1
                    Databuff1.Uiflag = tmp
                    Databuff1.X1 = entity.Vertexes(i).Position.X
                    Databuff1.Y1 = entity.Vertexes(i).Position.Y
                    ' The Mod wraps only on the closing segment of a closed polyline. Every other
                    ' index is in range without it.
                    Databuff1.X2 = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.X
                    Databuff1.Y2 = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.Y
                    Databuff1.angle = 0
                    Databuff1.TextIndex = 0
                    Databuff1.TextValue = 0
                    Databuff1.TextAlign_X = 0
                    Databuff1.TextAlign_Y = 0
                    SetBasePoint1(BaseSettingType.ALL)
                    SetBasePoint2(BaseSettingType.ALL)

                    Mmove.Send_Databuff_DXF()
                Else
                    bulgeStartPoint.X = entity.Vertexes(i).Position.X
                    bulgeStartPoint.Y = entity.Vertexes(i).Position.Y
                    bulgeEndPoint.X = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.X
                    bulgeEndPoint.Y = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.Y
                    ' The bulge belongs to the segment's starting vertex.
                    center = GetArcCenterPoint(bulgeStartPoint, bulgeEndPoint, entity.Vertexes(i).Bulge)

                    '円弧生成データWRITE
                    Databuff1.uiType = 2
                    Databuff1.Uiflag = tmp
                    Databuff1.X1 = entity.Vertexes(i).Position.X
                    Databuff1.Y1 = entity.Vertexes(i).Position.Y
                    Databuff1.X2 = center.X
                    Databuff1.Y2 = center.Y
                    ' The sweep is 4·atan(bulge) in degrees and keeps the bulge's sign. Example:
                    ' bulge 1 gives 180, a semicircle, and bulge -1 gives -180.
                    Databuff1.angle = 4 * Math.Atan(entity.Vertexes(i).Bulge) * (180 / Math.PI)
                    Databuff1.TextIndex = 0
                    Databuff1.TextValue = 0
                    Databuff1.TextAlign_X = 0
                    Databuff1.TextAlign_Y = 0
                    SetBasePoint1(BaseSettingType.ALL)
                    SetBasePoint2(BaseSettingType.ALL)

                    Mmove.Send_Databuff_DXF()
                End If
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same segment walk as DLwPoly, but each segment is always a straight type 1 record. Vertex
    ''' bulges are not read here.
    ''' </summary>
    Private Function DPoly(entity As netDxf.Entities.Polyline) As Boolean
        Try
            '多角形生成データWRITE
            Dim tmp As Short = 0
            Dim tmp1 As Short = 0
            Dim tmp2 As Integer = 0
            LayerAndColorRead(entity)

            For i = 0 To If(entity.IsClosed, entity.Vertexes.Count - 1, entity.Vertexes.Count - 2)
                '描画データWRITE
                Databuff1.uiType = 1
                Databuff1.Uiflag = tmp
                Databuff1.X1 = entity.Vertexes(i).Position.X
                Databuff1.Y1 = entity.Vertexes(i).Position.Y
                Databuff1.X2 = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.X
                Databuff1.Y2 = entity.Vertexes((i + 1) Mod entity.Vertexes.Count).Position.Y
                Databuff1.angle = 0
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends the outline of a SOLID as closed type 1 edges: a triangle when the third and fourth
    ''' corners coincide in X and Y, otherwise a quadrilateral.
    ''' </summary>
    Private Function DSolid(entity As netDxf.Entities.Solid) As Boolean
        Try
            Dim tmp As Short = 0
            Dim tmp1 As Short = 0
            Dim points As New List(Of debug_m.DPoint)
            Dim tmp2 As Integer = 0
            LayerAndColorRead(entity)
            '3点目と4点目が同じだった場合
            '三角形で表示（※solidは四角を三角２つで表現）
            If (entity.ThirdVertex.X = entity.FourthVertex.X) AndAlso (entity.ThirdVertex.Y = entity.FourthVertex.Y) Then
                ' The triangle is traced 1, 3, 2. As a closed loop this covers the same three
                ' edges as 1, 2, 3, in the opposite direction.
                points.Add(GetPoint(entity.FirstVertex.X, entity.FirstVertex.Y))
                points.Add(GetPoint(entity.ThirdVertex.X, entity.ThirdVertex.Y))
                points.Add(GetPoint(entity.SecondVertex.X, entity.SecondVertex.Y))
            Else
                ' SOLID corners follow a zigzag order, so the fourth corner comes before the third
                ' to trace the perimeter. The edges sent are 1-2, 2-4, 4-3 and 3-1.
                points.Add(GetPoint(entity.FirstVertex.X, entity.FirstVertex.Y))
                points.Add(GetPoint(entity.SecondVertex.X, entity.SecondVertex.Y))
                points.Add(GetPoint(entity.FourthVertex.X, entity.FourthVertex.Y))
                points.Add(GetPoint(entity.ThirdVertex.X, entity.ThirdVertex.Y))
            End If

            ' The Mod closes the outline with an edge from the last point back to the first.
            For i = 0 To points.Count - 1
                Databuff1.uiType = 1
                Databuff1.Uiflag = tmp
                Databuff1.X1 = points(i).X
                Databuff1.Y1 = points(i).Y
                Databuff1.X2 = points((i + 1) Mod points.Count).X
                Databuff1.Y2 = points((i + 1) Mod points.Count).Y
                Databuff1.angle = 0
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            Next
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Fit points take priority. Splines defined only by control points go through knot insertion
    ''' and piecewise Bezier sampling.
    ''' </summary>
    Private Function DSpline(entity As netDxf.Entities.Spline) As Boolean
        Try
            If entity.FitPoints.Any Then
                Return DSplineFitPoints(entity)
            Else
                Return DSplineContorolPoints(entity)
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the fit points as segments, with the optional start and end tangents as extra
    ''' segments. The header, footer and tangent records carry TextIndex 1, while the other curve
    ''' framings in this class use 0.
    ''' </summary>
    Private Function DSplineFitPoints(entity As netDxf.Entities.Spline) As Boolean
        Try
            '貝ジェ曲線生成データWRITE
            Dim flag As Short = 0
            Dim tmp As Short = 0
            Dim points As List(Of debug_m.DPoint) = entity.FitPoints.Select(Function(p) GetPoint(p.X, p.Y)).ToList
            ' Fit points plus one per tangent present. Example: 4 fit points with both tangents
            ' give 6, so angle carries 5.
            Dim kontCount As Integer = GetFitPointsCount(entity)
            Dim tmp1 As Integer = 0
            LayerAndColorRead(entity)

            Databuff1.uiType = 6
            Databuff1.Uiflag = flag
            Databuff1.X1 = points.First.X
            Databuff1.Y1 = points.First.Y
            Databuff1.X2 = points.First.X
            Databuff1.Y2 = points.First.Y
            Databuff1.angle = kontCount - 1
            Databuff1.TextIndex = 1
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

            ' The start tangent is drawn from the first fit point to that point plus the tangent
            ' vector.
            If entity.StartTangent.HasValue Then
                Databuff1.uiType = 5
                Databuff1.Uiflag = flag
                Databuff1.X1 = points.First.X
                Databuff1.Y1 = points.First.Y
                Databuff1.X2 = points.First.X + entity.StartTangent.Value.X
                Databuff1.Y2 = points.First.Y + entity.StartTangent.Value.Y
                Databuff1.angle = kontCount - 1
                Databuff1.TextIndex = 1
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            End If

            ' Starts at index 1 because the first fit point is already the previous record's end
            ' point.
            For i = 1 To points.Count - 1
                '線分生成データWRITE
                Databuff1.uiType = 5
                Databuff1.Uiflag = flag
                ' Chains from the previous record's end point, which is already transformed. That
                ' is why only SetBasePoint2 runs below, since running SetBasePoint1 would
                ' transform that point a second time. After a start tangent record, the first
                ' segment starts at the tangent's tip rather than at the first fit point.
                Databuff1.X1 = Databuff1.X2
                Databuff1.Y1 = Databuff1.Y2
                Databuff1.X2 = points(i).X
                Databuff1.Y2 = points(i).Y
                Databuff1.angle = 0
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            Next

            ' The end tangent is chained from the last transformed point to the last fit point
            ' plus the tangent vector.
            If entity.EndTangent.HasValue Then
                '線分生成データWRITE
                Databuff1.uiType = 5
                Databuff1.Uiflag = flag
                Databuff1.X1 = Databuff1.X2
                Databuff1.Y1 = Databuff1.Y2
                Databuff1.X2 = points.Last.X + entity.EndTangent.Value.X
                Databuff1.Y2 = points.Last.Y + entity.EndTangent.Value.Y
                Databuff1.angle = kontCount - 1
                Databuff1.TextIndex = 1
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            End If

            ' The footer is set from the untransformed last point and then transformed, like the
            ' header.
            Databuff1.uiType = 6
            Databuff1.Uiflag = flag
            Databuff1.X1 = points.Last.X
            Databuff1.Y1 = points.Last.Y
            Databuff1.X2 = points.Last.X
            Databuff1.Y2 = points.Last.Y
            Databuff1.angle = kontCount - 1
            Databuff1.TextIndex = 1
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Converts the spline into Bezier pieces and sends each piece separately with its own type
    ''' 6/5/6 framing.
    ''' </summary>
    Private Function DSplineContorolPoints(entity As netDxf.Entities.Spline) As Boolean
        Try
            '貝ジェ曲線生成データWRITE
            Dim flag As Short = 0
            Dim tmp As Short = 0
            ' After knot insertion, consecutive runs of Degree + 1 control points, overlapping by
            ' one point, each form a Bezier piece.
            Dim controlPoints As List(Of debug_m.DPoint) = GetMultiKnotsControlPoints(entity)
            Dim bezierPoints As New List(Of debug_m.DPoint)
            Dim tmp1 As Integer = 0
            LayerAndColorRead(entity)

            ' Steps by Degree so that neighbouring pieces share their end control point. Example:
            ' degree 3 with 7 points gives pieces 0..3 and 3..6, since the upper bound is 7 - 3 -
            ' 1 = 3.
            For i = 0 To controlPoints.Count - entity.Degree - 1 Step entity.Degree
                bezierPoints = GetSplineBezierPoints(controlPoints.GetRange(i, entity.Degree + 1))

                Databuff1.uiType = 6
                Databuff1.Uiflag = flag
                Databuff1.X1 = bezierPoints.First.X
                Databuff1.Y1 = bezierPoints.First.Y
                Databuff1.X2 = bezierPoints.First.X
                Databuff1.Y2 = bezierPoints.First.Y
                Databuff1.angle = bezierPoints.Count - 1
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()

                ' Runs once for each pair of consecutive sampled points in the piece.
                For j = 0 To bezierPoints.Count - 2
                    '線分生成データWRITE
                    Databuff1.uiType = 5
                    Databuff1.Uiflag = flag
                    Databuff1.X1 = bezierPoints(j).X
                    Databuff1.Y1 = bezierPoints(j).Y
                    Databuff1.X2 = bezierPoints(j + 1).X
                    Databuff1.Y2 = bezierPoints(j + 1).Y
                    Databuff1.angle = 0
                    Databuff1.TextIndex = 0
                    Databuff1.TextValue = 0
                    Databuff1.TextAlign_X = 0
                    Databuff1.TextAlign_Y = 0
                    SetBasePoint1(BaseSettingType.ALL)
                    SetBasePoint2(BaseSettingType.ALL)

                    Mmove.Send_Databuff_DXF()
                Next

                Databuff1.uiType = 6
                Databuff1.Uiflag = flag
                Databuff1.X1 = bezierPoints.Last.X
                Databuff1.Y1 = bezierPoints.Last.Y
                Databuff1.X2 = bezierPoints.Last.X
                Databuff1.Y2 = bezierPoints.Last.Y
                Databuff1.angle = bezierPoints.Count - 1
                Databuff1.TextIndex = 0
                Databuff1.TextValue = 0
                Databuff1.TextAlign_X = 0
                Databuff1.TextAlign_Y = 0
                SetBasePoint1(BaseSettingType.ALL)
                SetBasePoint2(BaseSettingType.ALL)

                Mmove.Send_Databuff_DXF()
            Next

        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Sends one framed polyline over points sampled from the rational B-spline evaluation in
    ''' GetSplineBezierPointsApproximation, using the same 6/5/6 framing as the other curves.
    ''' </summary>
    Private Function DSplineOther(entity As netDxf.Entities.Spline) As Boolean
        '貝ジェ曲線生成データWRITE
        Dim flag As Short = 0
        Dim tmp As Short = 0
        Dim bezierPoints As List(Of debug_m.DPoint) = GetSplineBezierPointsApproximation(entity)
        Dim tmp1 As Integer = 0
        LayerAndColorRead(entity)

        Databuff1.uiType = 6
        Databuff1.Uiflag = flag
        Databuff1.X1 = bezierPoints.First.X
        Databuff1.Y1 = bezierPoints.First.Y
        Databuff1.X2 = bezierPoints.First.X
        Databuff1.Y2 = bezierPoints.First.Y
        Databuff1.angle = bezierPoints.Count - 1
        Databuff1.TextIndex = 0
        Databuff1.TextValue = 0
        Databuff1.TextAlign_X = 0
        Databuff1.TextAlign_Y = 0
        SetBasePoint1(BaseSettingType.ALL)
        SetBasePoint2(BaseSettingType.ALL)

        Mmove.Send_Databuff_DXF()

        For i = 0 To bezierPoints.Count - 2
            '線分生成データWRITE
            Databuff1.uiType = 5
            Databuff1.Uiflag = flag
            Databuff1.X1 = bezierPoints(i).X
            Databuff1.Y1 = bezierPoints(i).Y
            Databuff1.X2 = bezierPoints(i + 1).X
            Databuff1.Y2 = bezierPoints(i + 1).Y
            Databuff1.angle = 0
            Databuff1.TextIndex = 0
            Databuff1.TextValue = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.ALL)

            Mmove.Send_Databuff_DXF()
        Next

        Databuff1.uiType = 6
        Databuff1.Uiflag = flag
        Databuff1.X1 = bezierPoints.Last.X
        Databuff1.Y1 = bezierPoints.Last.Y
        Databuff1.X2 = bezierPoints.Last.X
        Databuff1.Y2 = bezierPoints.Last.Y
        Databuff1.angle = bezierPoints.Count - 1
        Databuff1.TextIndex = 0
        Databuff1.TextValue = 0
        Databuff1.TextAlign_X = 0
        Databuff1.TextAlign_Y = 0
        SetBasePoint1(BaseSettingType.ALL)
        SetBasePoint2(BaseSettingType.ALL)

        Mmove.Send_Databuff_DXF()
    End Function

    ''' <summary>
    ''' Adds a DxfText entry for a TEXT entity and sends a type 7 record whose TextIndex points to
    ''' that entry. Example: with TextCount 3, the array grows to indices 0..3, index 3 is filled
    ''' and sent, and TextCount becomes 4.
    ''' </summary>
    Private Function DText(entity As netDxf.Entities.Text) As Boolean
        Try
            '文字データWRITE
            Dim tmp As Integer = 0
            Dim text As String

            ' Grows the array to hold index TextCount. Preserve keeps the earlier entries.
            ReDim Preserve Project1.DxfText(Project1.TextCount)
            text = GetText(entity.Value)
            DxfText(Project1.TextCount).McamText = text
            DxfText(Project1.TextCount).Height = CSng(entity.Height)
            DxfText(Project1.TextCount).Width = CSng(entity.Height / 2)
            DxfText(Project1.TextCount).angle = CShort(entity.Rotation)
            Databuff1.uiType = 7
            ' Uses BaseColor when it is set, otherwise 8. It is set before LayerAndColorRead runs,
            ' which also sees uiType 7 and can route the record to the sorted text layer.
            Databuff1.Uiflag = If(BaseColor = 0, 8, BaseColor)
            '文字データWRITE
            LayerAndColorRead(entity)

            ' Single-line text is sent with no alignment offset. MText's offsets come from
            ' GetMTextPoint.
            Databuff1.TextAlign = 0
            Databuff1.TextAlign_X = 0
            Databuff1.TextAlign_Y = 0
            Databuff1.X1 = entity.Position.X
            Databuff1.Y1 = entity.Position.Y
            ' The width is estimated as half the height. X2/Y2 are scaled only below, because they
            ' are sizes.
            Databuff1.X2 = entity.Height / 2
            Databuff1.Y2 = entity.Height
            Databuff1.angle = entity.Rotation
            Databuff1.TextIndex = Project1.TextCount
            ' The byte count of the text in the system's default ANSI code page. More than 32767
            ' bytes overflows CShort and ends in the Catch, returning False.
            Databuff1.TextValue = CShort(System.Text.Encoding.GetEncoding(0).GetByteCount(DxfText(Project1.TextCount).McamText))
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.SCALE)
            SetBaseAngle(BaseSettingType.ROTATION)

            Mmove.Send_Databuff_DXF()

            ' Advanced only after a successful send. On an exception, the grown slot is reused by
            ' the next text.
            Project1.TextCount += 1
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Same as DText but for MText: the value is stripped of formatting codes first, and the
    ''' alignment fields come from GetMTextPoint.
    ''' </summary>
    Private Function DMText(entity As netDxf.Entities.MText) As Boolean
        Try
            '文字データWRITE
            Dim point As debug_m.DPoint = GetMTextPoint(entity)
            Dim tmp As Integer = 0
            Dim text As String

            ReDim Preserve Project1.DxfText(Project1.TextCount)
            text = GetText(entity.Value, True)
            DxfText(Project1.TextCount).McamText = text
            DxfText(Project1.TextCount).Height = CSng(entity.Height)
            DxfText(Project1.TextCount).Width = CSng(entity.Height / 2)
            DxfText(Project1.TextCount).angle = CShort(entity.Rotation)
            Databuff1.uiType = 7
            Databuff1.Uiflag = If(BaseColor = 0, 8, BaseColor)

            LayerAndColorRead(entity)

            Databuff1.X1 = point.X
            Databuff1.Y1 = point.Y
            Databuff1.X2 = entity.Height / 2
            Databuff1.Y2 = entity.Height
            Databuff1.angle = entity.Rotation
            Databuff1.TextIndex = Project1.TextCount
            Databuff1.TextValue = CShort(System.Text.Encoding.GetEncoding(0).GetByteCount(DxfText(Project1.TextCount).McamText))
            SetBasePoint1(BaseSettingType.ALL)
            SetBasePoint2(BaseSettingType.SCALE)
            SetBaseAngle(BaseSettingType.ROTATION)

            Mmove.Send_Databuff_DXF()

            Project1.TextCount += 1
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Expands the inserted block through a child section whose BaseSettings are this section's
    ''' plus this insert's placement, appended last so it is applied first.
    ''' </summary>
    Private Function Dinsert(entity As netDxf.Entities.Insert, blocks As List(Of netDxf.Blocks.Block)) As Boolean
        Dim goodFlg As Boolean
        goodFlg = False
        Try
            'insert読込は再起呼び出し
            Dim insertSection As New NetDxfSection
            ' The child starts with the current expansion path, so the guard in Dxf_E_Read can
            ' spot cycles that pass through several blocks.
            insertSection.ExpandingBlocks.AddRange(ExpandingBlocks)
            insertSection.BaseSettings.AddRange(BaseSettings)
            insertSection.BaseSettings.Add(New NetDxfSection.BaseSetting(entity.Position.X, entity.Position.Y, entity.Scale.X, entity.Scale.Y, entity.Rotation)) '自身の拡大率、位置、角度をBaseSettingsに設定
            ' IsInsert is a shared flag. Saving it and putting it back lets a nested insert return
            ' to its outer insert's state.
            Dim wasInsert As Boolean = IsInsert
            IsInsert = True
            insertSection.BlockLayerName = entity.Layer.Name
            insertSection.InsertEntity = entity
            '自身のエンティティを渡し、insert先を読み込む
            goodFlg = insertSection.Dxf_E_Read(blocks, entity.Block.Name)
            IsInsert = wasInsert
            Return goodFlg
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Expands a dimension's block through a child section with the same transforms and
    ''' InsertEntity as this section, while the shared IsDimention flag is set.
    ''' </summary>
    Private Function DIMinsert(entity As netDxf.Entities.Dimension, blocks As List(Of netDxf.Blocks.Block)) As Boolean
        Dim goodFlg As Boolean
        goodFlg = False
        Try
            'insert読込は再起呼び出し
            Dim insertSection As New NetDxfSection
            insertSection.ExpandingBlocks.AddRange(ExpandingBlocks)
            insertSection.BaseSettings.AddRange(BaseSettings)
            insertSection.InsertEntity = InsertEntity
            ' While this flag is True, LayerAndColorRead may route every record to the sorted
            ' dimension layer. It is set back to False afterwards.
            IsDimention = True
            '自身のエンティティを渡し、insert先を読み込む
            goodFlg = insertSection.Dxf_E_Read(blocks, entity.Block.Name)
            IsDimention = False
            Return goodFlg
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves a color code. A nonzero BaseColor wins. ByBlock gives 10. ByLayer and explicit
    ''' colors map their color index through SetDxfToCamColor and SetUiFlagC, then double the
    ''' result.
    ''' </summary>
    Private Function GetEntityColor(entity As netDxf.Entities.EntityObject) As Short
        If Not BaseColor = 0 Then
            Return BaseColor
        Else
            If entity.Color.IsByLayer Then
                Return SetUiFlagC(SetDxfToCamColor(entity.Layer.Color.Index)) * 2 'バイカラーだから2倍して返す
            ElseIf entity.Color.IsByBlock Then
                Return 10
            Else
                Return SetUiFlagC(SetDxfToCamColor(entity.Color.Index)) * 2 'バイカラーだから2倍して返す
            End If
        End If
    End Function

    ''' <summary>
    ''' Linear, case-sensitive search of DXFreadL by name. It returns the first matching index, or
    ''' -1 when no layer matches.
    ''' </summary>
    Private Function GetLayerID(name As String) As Short
        For i As Integer = 0 To DXFreadL.Count - 1
            If name.Equals(DXFreadL(i).Name) Then Return CShort(i)
        Next
        Return (-1)
    End Function

    ''' <summary>
    ''' Finds an arc's center from its chord and bulge. The center lies on the chord's perpendicular
    ''' bisector, at a distance of half-chord · tan(90° − |sweep|/2). Example: chord (0,0)-(2,0)
    ''' with bulge 1 has a 180° sweep, so the distance is 0 and the center is (1,0).
    ''' </summary>
    Private Function GetArcCenterPoint(startPoint As debug_m.DPoint, endPoint As debug_m.DPoint, bulge As Double) As debug_m.DPoint
        Dim centerPoint As debug_m.DPoint = GetPoint((startPoint.X + endPoint.X) / 2, (startPoint.Y + endPoint.Y) / 2)
        Dim refPoint As New debug_m.DPoint
        ' The sweep in radians. Its sign follows the bulge, with positive meaning
        ' counter-clockwise.
        Dim bulgeAngle As Double = 4 * Math.Atan(bulge)
        ' The half-chord times the tangent of this angle gives the distance from the chord
        ' midpoint to the center.
        Dim toCenterAngle As Double = Math.PI / 2 - Math.Abs(bulgeAngle / 2)
        Dim toCenterFromRefAngle As Double = 0
        Dim toCenterLength As Double = 0
        ' For a negative bulge the chord vector is reversed, which sends the offset to the other
        ' side of the chord.
        If bulge < 0 Then
            refPoint = GetPoint(startPoint.X - endPoint.X, startPoint.Y - endPoint.Y)
            toCenterFromRefAngle = GetPointAngle(refPoint)
        Else
            refPoint = GetPoint(endPoint.X - startPoint.X, endPoint.Y - startPoint.Y)
            toCenterFromRefAngle = GetPointAngle(refPoint)
        End If
        ' Example: chord (0,0)-(2,0) with a bulge of tan(π/8), about 0.4142, gives a 90° sweep and
        ' a tan factor of 1. GetPointAngle of (2,0) is π/2, so the center is (1,1), which is √2
        ' from both ends.
        toCenterLength = Math.Sqrt(refPoint.X * refPoint.X + refPoint.Y * refPoint.Y) / 2
        centerPoint.X += toCenterLength * Math.Tan(toCenterAngle) * Math.Cos(toCenterFromRefAngle)
        centerPoint.Y += toCenterLength * Math.Tan(toCenterAngle) * Math.Sin(toCenterFromRefAngle)
        Return centerPoint
    End Function

    ''' <summary>
    ''' Samples an elliptical arc from StartAngle to EndAngle. The first and last points are always
    ''' exact. The interior points are spaced by GetSplinePointDistance, and any point within 0.001
    ''' of the last kept point is skipped.
    ''' </summary>
    Private Function GetSplinePointsEllipse(entity As netDxf.Entities.Ellipse) As List(Of debug_m.DPoint)
        Dim points As New List(Of debug_m.DPoint)
        Dim nextPoint As New debug_m.DPoint
        points.Add(GetSplinePointEllipse(entity.Center.X, entity.Center.Y, entity.MajorAxis, entity.MinorAxis, entity.StartAngle, entity.Rotation))
        ' The step uses the raw difference between the angles, without the wrap adjustment below.
        Dim distance As Double = GetSplinePointDistance(entity.StartAngle, entity.EndAngle)
        Dim loopAngle As Double = entity.StartAngle
        Dim endAngle As Double = entity.EndAngle
        ' Makes the loop run forward across 0 degrees. Example: start 300 and end 60 loop from 300
        ' to 420.
        If entity.StartAngle > entity.EndAngle Then
            endAngle += 360
        End If
        While loopAngle < endAngle
            loopAngle += distance
            If loopAngle >= endAngle Then Exit While
            ' Mod 360 brings wrapped angles back into the 0..360 range that GetMinorAngleRadian's
            ' quadrant cases expect.
            nextPoint = GetSplinePointEllipse(entity.Center.X, entity.Center.Y, entity.MajorAxis, entity.MinorAxis, loopAngle Mod 360, entity.Rotation)
            If ChkPointDistance(points.Last, nextPoint, 0.001) Then
                points.Add(nextPoint)
            End If
        End While
        ' The end point is always added, even when it lies within the tolerance of the last
        ' sampled point.
        points.Add(GetSplinePointEllipse(entity.Center.X, entity.Center.Y, entity.MajorAxis, entity.MinorAxis, entity.EndAngle, entity.Rotation))
        Return points
    End Function

    ''' <summary>
    ''' One point per fit point, plus one for each tangent that is present.
    ''' </summary>
    Private Function GetFitPointsCount(entity As netDxf.Entities.Spline) As Integer
        Dim count As Integer = entity.FitPoints.Count
        If entity.StartTangent.HasValue Then count += 1
        If entity.EndTangent.HasValue Then count += 1
        Return count
    End Function

    ''' <summary>
    ''' Inserts knots so that runs of equal interior knots reach Degree entries, adding one control
    ''' point per insertion. Example: degree 3 with knots 0,0,0,0,1,2,2,2,2 and 5 control points
    ''' ends with knot 1 three times and 7 control points.
    ''' </summary>
    Private Function GetMultiKnotsControlPoints(entity As netDxf.Entities.Spline) As List(Of debug_m.DPoint)
        Dim controlPoints As New List(Of debug_m.DPoint)(entity.ControlPoints.Select(Function(p) GetPoint(p.Position.X, p.Position.Y)))
        Dim tmpPoints As New List(Of debug_m.DPoint)
        Dim knots As New List(Of Double)(entity.Knots)
        Dim param As Double = 0
        Dim i As Object = 0
        Dim k As Object = 1
        Dim knotCount As Object = knots.Count

        ' With no knots, the control points are returned unchanged.
        If Not entity.Knots.Any Then Return controlPoints

        ' i counts positions within the current run of Degree knots. A new value arriving before
        ' the run is full triggers an insertion of the previous value.
        While k < knotCount - 1
            If i >= entity.Degree Then i = 0
            ' Inserting the previous knot value lengthens the list, so knotCount is raised to keep
            ' the loop covering the new entries.
            If i > 0 AndAlso knots(k - 1) <> knots(k) Then
                knots.Insert(k, knots(k - 1))
                knotCount += 1
                tmpPoints.Clear()
                tmpPoints.Add(controlPoints.First)
                ' Builds the new control polygon. Each interior point blends neighbours s-1 and s
                ' with weight param: 1 well before k, 0 from k onward, and a knot ratio in
                ' between.
                For s = 1 To controlPoints.Count - 1
                    Select Case s
                        Case Is < k - entity.Degree
                            param = 1
                        Case Is > k - 1
                            param = 0
                        Case Else
                            param = (knots(k - 1) - knots(s)) / (knots(s + entity.Degree + 1) - knots(s))
                    End Select
                    tmpPoints.Add(GetPoint((1 - param) * controlPoints(s - 1).X + param * controlPoints(s).X, (1 - param) * controlPoints(s - 1).Y + param * controlPoints(s).Y))
                Next
                tmpPoints.Add(controlPoints.Last)
                ' The refined polygon replaces the old one before the next knot is examined.
                controlPoints = New List(Of debug_m.DPoint)(tmpPoints)
            End If
            i += 1
            k += 1
        End While
        Return controlPoints
    End Function

    ''' <summary>
    ''' Samples one Bezier piece at steps of 1 / (length of the control polygon), about one sample
    ''' per drawing unit. Example: a polygon 50 long gives steps of 0.02.
    ''' </summary>
    Private Function GetSplineBezierPoints(controlPoints As List(Of debug_m.DPoint)) As List(Of debug_m.DPoint)
        Dim bezierPoints As New List(Of debug_m.DPoint)
        Dim nextPoint As New debug_m.DPoint
        Dim length As Double = 0
        bezierPoints.Add(controlPoints.First)
        ' Sums the lengths of the control polygon's edges.
        For i = 0 To controlPoints.Count - 2
            length += GetPointLength(controlPoints(i), controlPoints(i + 1))
        Next
        Dim add As Double = 1 / length
        ' The bound of 1.001 lets rounding still reach t = 1. The sample at t = 0 equals the first
        ' point and is skipped by the distance test.
        For k = 0 To 1.001 Step add
            nextPoint = GetSplinePointBinomial(controlPoints, k)
            If ChkPointDistance(bezierPoints.Last, nextPoint, 0.001) Then
                bezierPoints.Add(nextPoint)
            End If
        Next
        ' The last control point is appended, so the piece always ends exactly on it.
        bezierPoints.Add(controlPoints.Last)
        Return bezierPoints
    End Function

    ''' <summary>
    ''' Samples a rational B-spline span by span. The control points are multiplied by their
    ''' weights, each weighted sum is divided by the summed weights, and nine or so points are taken
    ''' inside each knot span.
    ''' </summary>
    Private Function GetSplineBezierPointsApproximation(entity As netDxf.Entities.Spline) As List(Of debug_m.DPoint)
        Dim bezierPoints As New List(Of debug_m.DPoint)
        Dim bezierTmpPoints As New List(Of debug_m.DPoint)
        Dim knots As New List(Of Double)(entity.Knots)
        Dim bernsteinBases As New List(Of Double)
        Dim tmpX As Double = 0
        Dim tmpY As Double = 0
        Dim tmpWeight As Double = 0
        Dim startKnot As Double = 0
        Dim endKnot As Double = 0
        Dim stepKnot As Double = 0
        Dim knot As Double = 0
        ' "Weigth" is the netDxf property name as spelled.
        bezierTmpPoints = entity.ControlPoints.Select(Function(p) GetPoint(p.Position.X * p.Weigth, p.Position.Y * p.Weigth)).ToList
        bezierPoints.Add(bezierTmpPoints.First)

        For i = 0 To entity.ControlPoints.Count - entity.Degree - 1
            startKnot = entity.Knots(entity.Degree + i)
            endKnot = entity.Knots(entity.Degree + i + 1)
            ' A tenth of the span. A zero-length span gives a zero step, and its While loop does
            ' not run.
            stepKnot = Math.Abs(startKnot - endKnot) / 10
            knot = startKnot + stepKnot
            While knot < endKnot
                ' Returns basis values for the whole control point range, indexed by control
                ' point.
                bernsteinBases = GetBernsteinBasis(entity.Degree, i, bezierTmpPoints, knots, knot)
                tmpX = 0
                tmpY = 0
                tmpWeight = 0
                For j = 0 To entity.Degree
                    tmpX += bernsteinBases((i + j)) * bezierTmpPoints(i + j).X
                    tmpY += bernsteinBases((i + j)) * bezierTmpPoints(i + j).Y
                    tmpWeight += bernsteinBases((i + j)) * entity.ControlPoints(i + j).Weigth
                Next
                tmpX /= tmpWeight
                tmpY /= tmpWeight
                bezierPoints.Add(GetPoint(tmpX, tmpY))
                knot += stepKnot
            End While
        Next

        bezierPoints.Add(bezierTmpPoints.Last)
        Return bezierPoints
    End Function

    ''' <summary>
    ''' Cleans a text value. For multi-line text it drops braces and inline formatting codes, turns
    ''' \P into a line break, and drops \O, \L and \K. For all text it replaces %%c, %%d and %%p,
    ''' ignoring case, with resource strings. Example: "{\fArial|b0;Hello}\PWorld" becomes "Hello",
    ''' a line break, then "World".
    ''' </summary>
    Private Function GetText(value As String, Optional multi As Boolean = False)
        Dim mtext As String = String.Empty
        Dim tmpMtext As String = String.Empty
        Dim mtextLength As Integer = 0
        Dim startIndex As Integer = -1
        ' Walks the value one character at a time. mtextLength tracks the kept length, and
        ' startIndex marks where a pending backslash code began, or holds -1.
        If multi Then
            For i = 0 To value.Length - 1
                mtext = value.Substring(i, 1)
                Select Case mtext
                    Case "{"
                        Continue For
                    Case "}"
                        Continue For
                    Case "\"
                        ' Each backslash starts a code that lasts until the next semicolon.
                        startIndex = mtextLength
                        tmpMtext += mtext
                        mtextLength += 1
                    Case ";"
                        ' Inside a code, the semicolon cuts the kept text back to the backslash's
                        ' position, removing the whole code. A semicolon outside any code is kept.
                        If startIndex >= 0 Then
                            tmpMtext += mtext
                            ' This equals Substring(0, startIndex). The semicolon was not counted
                            ' in mtextLength.
                            tmpMtext = tmpMtext.Substring(0, mtextLength - (mtextLength - startIndex))
                            mtextLength -= (mtextLength - startIndex)
                            startIndex = -1
                        Else
                            tmpMtext += mtext
                            mtextLength += 1
                        End If
                    Case Else
                        ' When a backslash is followed immediately by one of P, O, o, L, l, K, k,
                        ' the two-character code is kept and the pending code ends, for the
                        ' replacements below.
                        If startIndex >= 0 AndAlso mtextLength = startIndex + 1 AndAlso "POoLlKk".Contains(mtext) Then startIndex = -1
                        tmpMtext += mtext
                        mtextLength += 1
                End Select
            Next
            value = tmpMtext
            ' The regex \\p matches a literal backslash plus p, and IgnoreCase covers \P as well.
            value = Regex.Replace(value, "\\p", Environment.NewLine, RegexOptions.IgnoreCase)
            value = Replace(value, "\O", "")
            value = Replace(value, "\o", "")
            value = Replace(value, "\L", "")
            value = Replace(value, "\l", "")
            value = Replace(value, "\K", "")
            value = Replace(value, "\k", "")
        End If
        ' The same replacements apply to single-line TEXT, where multi is False.
        value = Regex.Replace(value, "%%c", My.Resources.str1221, RegexOptions.IgnoreCase)
        value = Regex.Replace(value, "%%d", My.Resources.str1220, RegexOptions.IgnoreCase)
        value = Regex.Replace(value, "%%p", My.Resources.str1283, RegexOptions.IgnoreCase)
        Return value
    End Function

    ''' <summary>
    ''' Returns the MText insertion point unchanged. As a side effect it sets Databuff1.TextAlign to
    ''' a 0..8 code and TextAlign_X/Y to the rotated offset from the text box's bottom-left corner
    ''' to the insertion point.
    ''' </summary>
    Private Function GetMTextPoint(entity As netDxf.Entities.MText) As debug_m.DPoint
        Dim beforePoint As debug_m.DPoint = GetPoint(entity.Position.X, entity.Position.Y)
        Dim afterPoint As New debug_m.DPoint
        Dim textPoint As New debug_m.DPoint
        ' The width is estimated as half the height per plain-text character.
        Dim width As Double = entity.Height / 2 * entity.PlainText.Length
        Dim height As Double = entity.Height
        ' The codes go 0..8 row by row from top left to bottom right. Each case moves from the
        ' attachment point to the bottom-left corner.
        Select Case entity.AttachmentPoint
            Case netDxf.Entities.MTextAttachmentPoint.TopLeft
                textPoint.X = beforePoint.X
                textPoint.Y = beforePoint.Y - height
                Databuff1.TextAlign = 0
            Case netDxf.Entities.MTextAttachmentPoint.TopCenter
                textPoint.X = beforePoint.X - width / 2
                textPoint.Y = beforePoint.Y - height
                Databuff1.TextAlign = 1
            Case netDxf.Entities.MTextAttachmentPoint.TopRight
                textPoint.X = beforePoint.X - width
                textPoint.Y = beforePoint.Y - height
                Databuff1.TextAlign = 2
            Case netDxf.Entities.MTextAttachmentPoint.MiddleLeft
                textPoint.X = beforePoint.X
                textPoint.Y = beforePoint.Y - height / 2
                Databuff1.TextAlign = 3
            Case netDxf.Entities.MTextAttachmentPoint.MiddleCenter
                textPoint.X = beforePoint.X - width / 2
                textPoint.Y = beforePoint.Y - height / 2
                Databuff1.TextAlign = 4
            Case netDxf.Entities.MTextAttachmentPoint.MiddleRight
                textPoint.X = beforePoint.X - width
                textPoint.Y = beforePoint.Y - height / 2
                Databuff1.TextAlign = 5
            Case netDxf.Entities.MTextAttachmentPoint.BottomLeft
                textPoint.X = beforePoint.X
                textPoint.Y = beforePoint.Y
                Databuff1.TextAlign = 6
            Case netDxf.Entities.MTextAttachmentPoint.BottomCenter
                textPoint.X = beforePoint.X - width / 2
                textPoint.Y = beforePoint.Y
                Databuff1.TextAlign = 7
            Case netDxf.Entities.MTextAttachmentPoint.BottomRight
                textPoint.X = beforePoint.X - width
                textPoint.Y = beforePoint.Y
                Databuff1.TextAlign = 8
        End Select
        ' Rotation is linear, so the difference below equals the unrotated offset turned by the
        ' text's rotation. Example: MiddleCenter, height 10, "ABCD" and rotation 0 give width 20
        ' and offsets 10 and 5. These offsets are not passed through BaseSettings.
        textPoint = GetRotatePoint(textPoint, entity.Rotation)
        afterPoint = GetRotatePoint(beforePoint, entity.Rotation)
        Databuff1.TextAlign_X = afterPoint.X - textPoint.X
        Databuff1.TextAlign_Y = afterPoint.Y - textPoint.Y
        Return beforePoint
    End Function

    ''' <summary>
    ''' Transforms X1/Y1 through every enclosing insert, innermost first: rotate about the origin,
    ''' scale per axis, then translate. Example: insert at (10,5), scale 2, rotation 90 takes (1,0)
    ''' to (0,1), then (0,2), then (10,7).
    ''' </summary>
    Private Sub SetBasePoint1(type As BaseSettingType)
        Dim point As debug_m.DPoint = GetPoint(Databuff1.X1, Databuff1.Y1)
        ' Reverse order applies the innermost placement first. With no settings, X1/Y1 keep their
        ' values.
        For Each setting In Enumerable.Reverse(Me.BaseSettings)
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.ROTATION Then point = GetRotatePoint(point, setting.BaseRotation)
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.SCALE Then
                point.X = point.X * setting.BaseScaleX
                point.Y = point.Y * setting.BaseScaleY
            End If
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.POSITION Then
                point.X = point.X + setting.BasePositionX
                point.Y = point.Y + setting.BasePositionY
            End If
            ' Writing back on every pass keeps Databuff1 current. The next pass continues from the
            ' local point.
            Databuff1.X1 = point.X
            Databuff1.Y1 = point.Y
        Next
    End Sub

    ''' <summary>
    ''' Same transform chain as SetBasePoint1, but for X2/Y2. Callers pass SCALE when X2/Y2 hold
    ''' sizes, such as ellipse semi-axes or text width and height, rather than a position.
    ''' </summary>
    Private Sub SetBasePoint2(type As BaseSettingType)
        Dim point As debug_m.DPoint = GetPoint(Databuff1.X2, Databuff1.Y2)
        For Each setting In Enumerable.Reverse(Me.BaseSettings)
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.ROTATION Then point = GetRotatePoint(point, setting.BaseRotation)
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.SCALE Then
                point.X = point.X * setting.BaseScaleX
                point.Y = point.Y * setting.BaseScaleY
            End If
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.POSITION Then
                point.X = point.X + setting.BasePositionX
                point.Y = point.Y + setting.BasePositionY
            End If
            Databuff1.X2 = point.X
            Databuff1.Y2 = point.Y
        Next
    End Sub

    ''' <summary>
    ''' Applies enclosing inserts to the angle field, innermost first. SCALE multiplies it by
    ''' ScaleX, for radii, and ROTATION adds degrees modulo 360. Example: text at 30 inside an
    ''' insert rotated 350 gives (30 + 350) Mod 360 = 20.
    ''' </summary>
    Private Sub SetBaseAngle(type As BaseSettingType)
        For Each setting In Enumerable.Reverse(Me.BaseSettings)
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.SCALE Then Databuff1.angle = Databuff1.angle * setting.BaseScaleX
            If type = BaseSettingType.ALL OrElse type = BaseSettingType.ROTATION Then Databuff1.angle = (Databuff1.angle + setting.BaseRotation) Mod 360
        Next
    End Sub

    ''' <summary>
    ''' Reflects an angle in degrees across the Y axis. Every branch equals 180 minus the angle,
    ''' brought into 0..360. Examples: 300 gives 240, 200 gives 340, 60 gives 120, and 0 gives 180.
    ''' </summary>
    Private Function GetReverseAngle(angle As Double) As Double
        Select Case angle
            Case Is >= 270
                Return 180 + (360 - angle)
            Case Is >= 180
                Return 360 - (angle - 180)
            Case Is > 90
                Return 90 - (angle - 90)
            Case Else
                Return 180 - angle
        End Select
    End Function

    ''' <summary>
    ''' Returns, in radians, the vector's direction turned a quarter turn counter-clockwise, as the
    ''' axis cases show: (1,0) gives π/2, (0,1) gives π, (-1,0) gives 3π/2, and (0,-1) gives 0.
    ''' GetArcCenterPoint uses it to point from the chord toward the center.
    ''' </summary>
    Private Function GetPointAngle(point As debug_m.DPoint) As Double
        If point.X = 0 Then
            If point.Y < 0 Then
                Return 0
            Else
                Return Math.PI
            End If
        ElseIf point.Y = 0 Then
            If point.X < 0 Then
                Return Math.PI * 3 / 2
            Else
                Return Math.PI / 2
            End If
        Else
            If point.X > 0 Then
                If point.Y > 0 Then
                    Return 1.570796326794895 + Math.Atan(point.Y / point.X)
                Else
                    Return 1.570796326794895 + Math.Atan(point.Y / point.X)
                End If
            Else
                If point.Y > 0 Then
                    Return 4.712388980384685 + Math.Atan(point.Y / point.X)
                Else
                    Return 4.712388980384685 + Math.Atan(point.Y / point.X)
                End If
            End If
        End If
    End Function

    Private Function GetPoint(pointX As Double, pointY As Double) As debug_m.DPoint
        Dim point As New debug_m.DPoint
        point.X = pointX
        point.Y = pointY
        Return point
    End Function

    Private Function GetPointLength(pointA As debug_m.DPoint, pointB As debug_m.DPoint) As Double
        Return Math.Sqrt((pointA.X - pointB.X) * (pointA.X - pointB.X) + (pointA.Y - pointB.Y) * (pointA.Y - pointB.Y))
    End Function

    ''' <summary>
    ''' Rotates counter-clockwise about the origin by an angle in degrees, using the standard 2D
    ''' rotation matrix.
    ''' </summary>
    Private Function GetRotatePoint(point As debug_m.DPoint, rotation As Double) As debug_m.DPoint
        Dim returnPoint As New debug_m.DPoint
        Dim radianAngle As Double = rotation * Math.PI / 180
        returnPoint.X = point.X * Math.Cos(radianAngle) - point.Y * Math.Sin(radianAngle)
        returnPoint.Y = point.X * Math.Sin(radianAngle) + point.Y * Math.Cos(radianAngle)
        Return returnPoint
    End Function

    ''' <summary>
    ''' True only when value is strictly greater than the tolerance. The tolerance is divided by
    ''' 25.4 when the current jele3 entry's Inchi_Read flag is set.
    ''' </summary>
    Private Function ChkLength(value As Double, length As Double) As Boolean
        If jele3(Eizumenid).Inchi_Read Then
            length /= 25.4
        End If
        If value > length Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same test as ChkLength, applied to the distance between two points. Equal points always
    ''' return False.
    ''' </summary>
    Private Function ChkPointDistance(pointA As debug_m.DPoint, pointB As debug_m.DPoint, distance As Double) As Boolean
        If jele3(Eizumenid).Inchi_Read Then
            distance /= 25.4
        End If
        If GetPointLength(pointA, pointB) > distance Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A quarter of the span, clamped between two fixed limits. Example: a 90 degree span gives
    ''' 22.5, which is clamped down to 2.8647889756541165.
    ''' </summary>
    Private Function GetSplinePointDistance(startAngle As Double, endAngle As Double) As Double
        Dim returnNum As Double = Math.Abs(endAngle - startAngle) / 4
        Select Case returnNum
            Case Is > 2.8647889756541165
                Return 2.8647889756541165
            Case Is < 0.2864788975654116
                Return 0.2864788975654116
            Case Else
                Return returnNum
        End Select
    End Function

    ''' <summary>
    ''' Point on the ellipse at a polar angle measured from the major axis. It converts that angle
    ''' to the parametric angle, uses the half-axes, rotates by rotation degrees and moves to the
    ''' center.
    ''' </summary>
    Private Function GetSplinePointEllipse(centerX As Double, centerY As Double, majorAxis As Double, minorAxis As Double, angle As Double, rotation As Double) As debug_m.DPoint
        Dim minorAngleRad As Double = GetMinorAngleRadian(angle, majorAxis, minorAxis)
        Dim returnPoint As New debug_m.DPoint
        returnPoint.X = majorAxis / 2 * Math.Cos(minorAngleRad)
        returnPoint.Y = minorAxis / 2 * Math.Sin(minorAngleRad)
        returnPoint = GetRotatePoint(returnPoint, rotation)
        returnPoint.X += centerX
        returnPoint.Y += centerY
        Return returnPoint
    End Function

    ''' <summary>
    ''' Converts a polar angle in degrees into the parametric angle t in radians, with tan t = tan θ
    ''' / (b/a), keeping θ's quadrant. Example: axes 4 and 2 at θ = 45 give tan t = 2, so t ≈ 63.4°,
    ''' and the point (0.894, 0.894) does lie at 45°.
    ''' </summary>
    Private Function GetMinorAngleRadian(angle As Double, majorAxis As Double, minorAxis As Double) As Double
        ' Multiples of 90 are returned directly, which avoids the undefined tangent at 90 and 270.
        If angle Mod 90 = 0 Then Return angle * Math.PI / 180
        Select Case angle
            Case Is > 270
                Return Math.PI * 2 - Math.Atan(Math.Tan(Math.Abs(360 - angle) * Math.PI / 180) / (minorAxis / majorAxis))
            Case Is > 180
                Return Math.PI + Math.Atan(Math.Tan(Math.Abs(angle - 180) * Math.PI / 180) / (minorAxis / majorAxis))
            Case Is > 90
                Return Math.PI - Math.Atan(Math.Tan(Math.Abs(180 - angle) * Math.PI / 180) / (minorAxis / majorAxis))
            Case Else
                Return Math.Atan(Math.Tan(angle * Math.PI / 180) / (minorAxis / majorAxis))
        End Select
    End Function

    ''' <summary>
    ''' Evaluates a Bezier curve at t as the sum of C(n,i)·(1-t)^(n-i)·t^i·P(i). Example: for 4
    ''' points at t = 0.5 the result is (P0 + 3P1 + 3P2 + P3) / 8.
    ''' </summary>
    Private Function GetSplinePointBinomial(controlPoints As List(Of debug_m.DPoint), t As Double) As debug_m.DPoint
        Dim returnPoint As New debug_m.DPoint
        Dim n As Integer = controlPoints.Count - 1
        Dim combination As Object = 0

        For i = 0 To controlPoints.Count - 1
            If i = 0 OrElse i = controlPoints.Count - 1 Then
                combination = 1
            Else
                ' Builds C(n,i) from C(n,i-1), so for n = 3 the sequence is 1, 3, 3, 1. The ends
                ' are set to 1 directly.
                combination = combination * (n - i + 1) / i
            End If
            ' VB's ^ gives 1 for 0^0, so t = 0 returns P0 and t = 1 returns the last point.
            returnPoint.X += combination * controlPoints(i).X * (1 - t) ^ (n - i) * t ^ i
            returnPoint.Y += combination * controlPoints(i).Y * (1 - t) ^ (n - i) * t ^ i
        Next

        Return returnPoint
    End Function

    ''' <summary>
    ''' Computes B-spline basis values by the Cox–de Boor recursion in place. It finds the knot span
    ''' that holds t, sets that entry to 1, and raises the degree one step at a time.
    ''' </summary>
    Private Function GetBernsteinBasis(degree As Integer, controlPointIndex As Integer, controlPoints As List(Of debug_m.DPoint), knots As List(Of Double), t As Double) As List(Of Double)
        Dim N As New List(Of Double)
        Dim l As Integer
        ' One slot per control point plus one spare, all 0, so that N(i + 1) below stays within
        ' range.
        For l = 0 To controlPoints.Count
            N.Add(0)
        Next
        l = 0
        ' Searches only the spans that can affect this control point window. The half-open test
        ' knots(i) < t ≤ knots(i+1) puts a t that equals a knot into the lower span.
        For i = controlPointIndex To controlPointIndex + degree
            If knots(i) < t AndAlso t <= knots(i + 1) Then
                N(i) = 1
                l = i
                Exit For
            End If
        Next
        ' Ascending i makes the in-place update valid, because N(i + 1) still holds the previous
        ' degree's value when N(i) reads it.
        For j = 1 To degree
            For i = l - degree To l
                Dim n0 As Double = 0
                ' Terms whose knot difference is zero are skipped, so 0/0 counts as 0.
                If Not knots(i) = knots(i + j) Then
                    n0 += ((t - knots(i)) / (knots(i + j) - knots(i))) * N(i)
                End If

                If Not knots(i + 1) = knots(i + j + 1) Then
                    n0 += ((knots(i + j + 1) - t) / (knots(i + j + 1) - knots(i + 1))) * N(i + 1)
                End If
                N(i) = n0
            Next
        Next
        Return N '順番通り
    End Function

    ''' <summary>
    ''' Sets Databuff1.uiLayerID. In mode 0 it uses layer names, with optional sorted layers for
    ''' dimensions and text. In mode 1 it maps the layer or entity color to a layer. Other modes
    ''' leave uiLayerID as it was. Text is detected from uiType, so callers set uiType 7 first.
    ''' </summary>
    Private Sub LayerAndColorRead(entity As netDxf.Entities.EntityObject)
        Dim getColorArgb As Integer = 0
        ' Mode 0: the names are looked up with GetLayerID, which gives -1 for an unknown layer.
        If INIFileData.DXF.DXFReadType = 0 Then
            'レイヤ指定の場合
            If IsDimention Then
                ' Inside a dimension, every record goes to the sorted dimension layer when this
                ' setting is 1. Dimension text never reaches the text check below.
                If Setup.FavSettings(20, 0).Value = 1 Then
                    'dimention_sorted
                    Databuff1.uiLayerID = GetLayerID("DIMENTION_sorted")
                    Exit Sub
                End If
            Else
                ' Text records go to the sorted text layer only outside dimensions, and only when
                ' setting 18 is 1.
                If Databuff1.uiType = 7 Then
                    If Setup.FavSettings(18, 0).Value = 1 Then
                        'text_sorted
                        Databuff1.uiLayerID = GetLayerID("TEXT_sorted")
                        Exit Sub
                    End If
                End If
            End If
            '通常読み込み
            If IsInsert Then
                ' Inside an insert, the insert's layer replaces the entity's own layer.
                Databuff1.uiLayerID = GetLayerID(InsertEntity.Layer.Name)
            Else
                Databuff1.uiLayerID = GetLayerID(entity.Layer.Name)
            End If
        ElseIf INIFileData.DXF.DXFReadType = 1 Then
            '色指定の場合
            If IsInsert Then
                ' Inside an insert, the entity's ByLayer flag decides between the insert's layer
                ' color and the insert's own color. The entity's own color values are not used.
                If entity.Color.IsByLayer Then
                    getColorArgb = GetARGBColor(255, InsertEntity.Layer.Color.R, InsertEntity.Layer.Color.G, InsertEntity.Layer.Color.B)
                Else
                    getColorArgb = GetARGBColor(255, InsertEntity.Color.R, InsertEntity.Color.G, InsertEntity.Color.B)
                End If
                ' The color is built as fully opaque ARGB from R, G and B and mapped to a layer by
                ' getLayerIDFromColor.
                Databuff1.uiLayerID = getLayerIDFromColor(getColorArgb)
            Else
                If entity.Color.IsByLayer Then
                    getColorArgb = GetARGBColor(255, entity.Layer.Color.R, entity.Layer.Color.G, entity.Layer.Color.B)
                Else
                    getColorArgb = GetARGBColor(255, entity.Color.R, entity.Color.G, entity.Color.B)
                End If
                Databuff1.uiLayerID = getLayerIDFromColor(getColorArgb)
            End If
        End If
    End Sub
End Class
