' Turns drawing elements into plotter and milling output, and prepares the geometry that start/end
' correction and side offsetting need. PlotElementToMilling walks the current drawing's elements
' one by one and classifies each as pen, roller or minimum-radius. It loads the previous element
' into EtTemp2Element and the next into EtTempElement, then writes the element's command string to
' the milling file. The Set…HoseiCheckZahyo functions read those neighbour slots plus
' EtDrawDataElement and leave three points in ErTempX1..3/ErTempY1..3. HenshinLine and HenshinArc
' shift EtDrawDataElement in place by ErCurrentSayu, and the remaining routines send the cut-area
' command, sort the condition grid and load the cut condition names file.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks
Imports System.ComponentModel

Partial Module PlotModule

#Region "Spline コントロールデータ用"
#End Region


#Region "補正コントロールデータ用"
#End Region

    ''' <summary>
    ''' Fills TargetZahyo with the start and end point of an element: type 1 copies both stored
    ''' points, type 2 keeps X1,Y1 as start and derives the end by rotating it about X2,Y2. Returns
    ''' 0 on success and 1 for any other type, in which case TargetZahyo is left untouched.
    ''' </summary>
    Private Function GetElementZahyo(ByRef TargetElement As debug_m.DataElement, ByRef TargetZahyo As ElementZahyo) As Short
        Dim rRetCode As Short
        Dim X As Single
        Dim Y As Single
        Dim Dx As Single
        Dim Dy As Single
        Dim Etemp As New debug_m.DataElement

        Etemp.Initialize()
        rRetCode = 0

        Select Case TargetElement.uiType
            Case 1
                TargetZahyo.sx = TargetElement.X1
                TargetZahyo.sy = TargetElement.Y1
                TargetZahyo.Ex = TargetElement.X2
                TargetZahyo.Ey = TargetElement.Y2
            Case 2
                TargetZahyo.sx = TargetElement.X1
                TargetZahyo.sy = TargetElement.Y1
                ' Dx,Dy is the start point relative to the rotation centre X2,Y2; the constant
                ' converts the degree angle to radians.
                Dx = TargetElement.X1 - TargetElement.X2
                Dy = TargetElement.Y1 - TargetElement.Y2
                ' Standard 2D rotation, e.g. start (10,0), centre (0,0), angle 90 gives Dx=10,
                ' Dy=0, X=0, Y=10, so the end point is (0,10); a negative angle rotates the other
                ' way.
                X = Dx * Math.Cos(TargetElement.angle * 0.01745329273696439) -
                    Dy * Math.Sin(TargetElement.angle * 0.01745329273696439)
                Y = Dx * Math.Sin(TargetElement.angle * 0.01745329273696439) +
                    Dy * Math.Cos(TargetElement.angle * 0.01745329273696439)
                TargetZahyo.Ex = X + TargetElement.X2
                TargetZahyo.Ey = Y + TargetElement.Y2
            Case Else
                rRetCode = 1
        End Select

        GetElementZahyo = rRetCode
    End Function

    ''' <summary>
    ''' Builds a three-point corner around the end point of NowEle: ErTemp1 is a point leading into
    ''' the corner, ErTemp2 is NowEle's end and ErTemp3 is a point leading away. The neighbour that
    ''' touches NowEle's end, as chosen by CheckEndLocateID, decides which element and which end
    ''' supplies each point. Returns 0 when a touching neighbour was found and 1 otherwise, leaving
    ''' the ErTemp values unchanged.
    ''' </summary>
    Private Function SetEndHoseiCheckZahyo(ByRef NowEle As ElementZahyo, ByRef BeforeEle As ElementZahyo, ByRef NextEle As ElementZahyo) As Short
        Dim Etemp As New debug_m.DataElement
        Etemp.Initialize()

        SetEndHoseiCheckZahyo = 1
        ' Case 1: NowEle's end meets the next element's start; case 2: the next element's end;
        ' cases 3 and 4: the previous element's start or end.
        Select Case CheckEndLocateID(NowEle, BeforeEle, NextEle)
            Case 1
                ' For a type 6 element the point comes from the neighbouring element fetched
                ' through GetMimData and offset-corrected with OffsetHosei, not from the
                ' ElementZahyo values.
                If EtDrawDataElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X1
                    ErTempY1 = Etemp.Y1
                ElseIf EtDrawDataElement.uiType = 2 Then
                    ' For a type 2 element GetSessen is given two points and the element's X2,Y2,
                    ' and its result is read back from rTempX/rTempY, so this call must complete
                    ' before those globals are copied.
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.Ex,
                              NowEle.Ey,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = NowEle.sx
                    ErTempY1 = NowEle.sy
                End If

                ' The shared corner point is always NowEle's end, whichever case matched.
                ErTempX2 = NowEle.Ex
                ErTempY2 = NowEle.Ey

                ' The third point comes from the next element (EtTempElement); in case 1 its far
                ' end is Ex,Ey because its start is the shared point.
                If EtTempElement.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTempElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X2
                    ErTempY3 = Etemp.Y2
                ElseIf EtTempElement.uiType = 2 Then
                    ' Here GetSessen receives the same point twice (NextEle's start), together
                    ' with the next element's X2,Y2.
                    GetSessen(NextEle.sx,
                              NextEle.sy,
                              NextEle.sx,
                              NextEle.sy,
                              EtTempElement.X2,
                              EtTempElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NextEle.Ex
                    ErTempY3 = NextEle.Ey
                End If

                SetEndHoseiCheckZahyo = 0
            ' The next element is joined end-to-end, so its far point is its start (sx,sy) and the
            ' type 6 branch reads X1,Y1 via LpBefore instead.
            Case 2

                If EtDrawDataElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X1
                    ErTempY1 = Etemp.Y1
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.Ex,
                              NowEle.Ey,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = NowEle.sx
                    ErTempY1 = NowEle.sy
                End If

                ErTempX2 = NowEle.Ex
                ErTempY2 = NowEle.Ey

                If EtTempElement.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTempElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X1
                    ErTempY3 = Etemp.Y1
                ElseIf EtTempElement.uiType = 2 Then
                    GetSessen(NextEle.Ex,
                              NextEle.Ey,
                              NextEle.Ex,
                              NextEle.Ey,
                              EtTempElement.X2,
                              EtTempElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NextEle.sx
                    ErTempY3 = NextEle.sy
                End If

                SetEndHoseiCheckZahyo = 0
            ' The touching neighbour is the previous element (EtTemp2Element), so it supplies the
            ' first point and the current element's own start supplies the third.
            Case 3
                If EtTemp2Element.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTemp2Element.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X2
                    ErTempY1 = Etemp.Y2
                ElseIf EtTemp2Element.uiType = 2 Then
                    GetSessen(BeforeEle.Ex,
                              BeforeEle.Ey,
                              NowEle.Ex,
                              NowEle.Ey,
                              EtTemp2Element.X2,
                              EtTemp2Element.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = BeforeEle.Ex
                    ErTempY1 = BeforeEle.Ey
                End If

                ErTempX2 = NowEle.Ex
                ErTempY2 = NowEle.Ey

                If EtDrawDataElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X1
                    ErTempY3 = Etemp.Y1
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.Ex,
                              NowEle.Ey,
                              NowEle.Ex,
                              NowEle.Ey,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NowEle.sx
                    ErTempY3 = NowEle.sy
                End If

                SetEndHoseiCheckZahyo = 0
            ' As case 3, but the previous element's end touches, so its start (sx,sy) is the far
            ' point.
            Case 4
                If EtTemp2Element.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTemp2Element.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X1
                    ErTempY1 = Etemp.Y1
                ElseIf EtTemp2Element.uiType = 2 Then
                    GetSessen(BeforeEle.sx,
                             BeforeEle.sy,
                             NowEle.Ex,
                             NowEle.Ey,
                             EtTemp2Element.X2,
                             EtTemp2Element.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = BeforeEle.sx
                    ErTempY1 = BeforeEle.sy
                End If

                ErTempX2 = NowEle.Ex
                ErTempY2 = NowEle.Ey

                If EtDrawDataElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X1
                    ErTempY3 = Etemp.Y1
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.Ex,
                              NowEle.Ey,
                              NowEle.Ex,
                              NowEle.Ey,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NowEle.sx
                    ErTempY3 = NowEle.sy
                End If

                SetEndHoseiCheckZahyo = 0
        End Select
    End Function

    ''' <summary>
    ''' Mirror of SetEndHoseiCheckZahyo for NowEle's start point: ErTemp2 is NowEle's start, and
    ''' ErTemp1/ErTemp3 come from whichever neighbour CheckStartLocateID finds touching it and from
    ''' the current element's far end. Returns 0 when a neighbour matched and 1 otherwise.
    ''' </summary>
    Private Function SetStartHoseiCheckZahyo(ByRef NowEle As ElementZahyo, ByRef BeforeEle As ElementZahyo, ByRef NextEle As ElementZahyo) As Short
        Dim Etemp As New debug_m.DataElement
        Etemp.Initialize()

        SetStartHoseiCheckZahyo = 1
        ' Case 1: NowEle's start meets the previous element's end; case 2: its start; case 3: the
        ' next element's end; case 4: the next element's start.
        Select Case CheckStartLocateID(NowEle, BeforeEle, NextEle)
            Case 1
                If EtTemp2Element.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTemp2Element.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X1
                    ErTempY1 = Etemp.Y1
                ElseIf EtTemp2Element.uiType = 2 Then
                    GetSessen(BeforeEle.sx,
                             BeforeEle.sy,
                             NowEle.sx,
                             NowEle.sy,
                             EtTemp2Element.X2,
                             EtTemp2Element.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = BeforeEle.sx
                    ErTempY1 = BeforeEle.sy
                End If

                ErTempX2 = NowEle.sx
                ErTempY2 = NowEle.sy

                ' For type 6 the third point is taken via EtSplineStartElement's Lpafter, which
                ' PlotElementToMilling records when a spline run begins, so that assignment must
                ' happen before this runs.
                If EtDrawDataElement.uiType = 6 Then
                    debug_m.GetMimData(EtSplineStartElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X2
                    ErTempY3 = Etemp.Y2
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.sx,
                              NowEle.sy,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NowEle.Ex
                    ErTempY3 = NowEle.Ey
                End If

                SetStartHoseiCheckZahyo = 0
            Case 2
                If EtTemp2Element.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtTemp2Element.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X2
                    ErTempY1 = Etemp.Y2
                ElseIf EtTemp2Element.uiType = 2 Then
                    GetSessen(BeforeEle.Ex,
                             BeforeEle.Ey,
                             NowEle.sx,
                             NowEle.sy,
                             EtTemp2Element.X2,
                             EtTemp2Element.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = BeforeEle.Ex
                    ErTempY1 = BeforeEle.Ey
                End If

                ErTempX2 = NowEle.sx
                ErTempY2 = NowEle.sy

                If EtDrawDataElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtSplineStartElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X2
                    ErTempY3 = Etemp.Y2
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.sx,
                              NowEle.sy,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NowEle.Ex
                    ErTempY3 = NowEle.Ey
                End If

                SetStartHoseiCheckZahyo = 0
            ' The touching neighbour is the next element, so the current element's far end (Ex,Ey)
            ' becomes the first point and the next element supplies the third.
            Case 3
                If EtDrawDataElement.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X2
                    ErTempY1 = Etemp.Y2
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.Ex,
                              NowEle.Ey,
                              NowEle.sx,
                              NowEle.sy,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = NowEle.Ex
                    ErTempY1 = NowEle.Ey
                End If

                ErTempX2 = NowEle.sx
                ErTempY2 = NowEle.sy

                If EtTempElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtTempElement.LpBefore, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X1
                    ErTempY3 = Etemp.Y1
                ElseIf EtTempElement.uiType = 2 Then
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.sx,
                              NowEle.sy,
                              EtTempElement.X2,
                              EtTempElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NextEle.sx
                    ErTempY3 = NextEle.sy
                End If

                SetStartHoseiCheckZahyo = 0
            Case 4
                If EtDrawDataElement.uiType = 6 Then
                    'コマンドの後ろのエレメント位置でミラーがあるとき
                    debug_m.GetMimData(EtDrawDataElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX1 = Etemp.X2
                    ErTempY1 = Etemp.Y2
                ElseIf EtDrawDataElement.uiType = 2 Then
                    GetSessen(NowEle.Ex,
                              NowEle.Ey,
                              NowEle.sx,
                              NowEle.sy,
                              EtDrawDataElement.X2,
                              EtDrawDataElement.Y2)
                    ErTempX1 = rTempX
                    ErTempY1 = rTempY
                Else
                    ErTempX1 = NowEle.Ex
                    ErTempY1 = NowEle.Ey
                End If

                ErTempX2 = NowEle.sx
                ErTempY2 = NowEle.sy

                If EtTempElement.uiType = 6 Then
                    'コマンド位置でミラーがあるとき
                    debug_m.GetMimData(EtTempElement.Lpafter, Etemp)
                    OffsetHosei(Etemp)
                    ErTempX3 = Etemp.X2
                    ErTempY3 = Etemp.Y2
                ElseIf EtTempElement.uiType = 2 Then
                    GetSessen(NowEle.sx,
                              NowEle.sy,
                              NowEle.sx,
                              NowEle.sy,
                              EtTempElement.X2,
                              EtTempElement.Y2)
                    ErTempX3 = rTempX
                    ErTempY3 = rTempY
                Else
                    ErTempX3 = NextEle.Ex
                    ErTempY3 = NextEle.Ey
                End If

                SetStartHoseiCheckZahyo = 0
        End Select
    End Function

    ''' <summary>
    ''' Classifies where NowEle's start lies: 1 at the previous element's end, 2 at its start, 3 at
    ''' the next element's end, 4 at its start, 0 if none. Both axes must differ by less than
    ''' SamePointWidth, and the first match in that order wins.
    ''' </summary>
    Private Function CheckStartLocateID(ByRef NowEle As ElementZahyo, ByRef BeforeEle As ElementZahyo, ByRef NextEle As ElementZahyo) As Short
        CheckStartLocateID = 0

        If Math.Abs(NowEle.sx - BeforeEle.Ex) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.sy - BeforeEle.Ey) < INIFileData.Other.SamePointWidth Then
            CheckStartLocateID = 1
        ElseIf Math.Abs(NowEle.sx - BeforeEle.sx) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.sy - BeforeEle.sy) < INIFileData.Other.SamePointWidth Then
            CheckStartLocateID = 2
        ElseIf Math.Abs(NowEle.sx - NextEle.Ex) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.sy - NextEle.Ey) < INIFileData.Other.SamePointWidth Then
            CheckStartLocateID = 3
        ElseIf Math.Abs(NowEle.sx - NextEle.sx) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.sy - NextEle.sy) < INIFileData.Other.SamePointWidth Then
            CheckStartLocateID = 4
        End If
    End Function

    ''' <summary>
    ''' Same test for NowEle's end: 1 at the next element's start, 2 at its end, 3 at the previous
    ''' element's start, 4 at its end, 0 if none; the first match in that order wins.
    ''' </summary>
    Private Function CheckEndLocateID(ByRef NowEle As ElementZahyo, ByRef BeforeEle As ElementZahyo, ByRef NextEle As ElementZahyo) As Short
        CheckEndLocateID = 0

        If Math.Abs(NowEle.Ex - NextEle.sx) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.Ey - NextEle.sy) < INIFileData.Other.SamePointWidth Then
            CheckEndLocateID = 1
        ElseIf Math.Abs(NowEle.Ex - NextEle.Ex) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.Ey - NextEle.Ey) < INIFileData.Other.SamePointWidth Then
            CheckEndLocateID = 2
        ElseIf Math.Abs(NowEle.Ex - BeforeEle.sx) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.Ey - BeforeEle.sy) < INIFileData.Other.SamePointWidth Then
            CheckEndLocateID = 3
        ElseIf Math.Abs(NowEle.Ex - BeforeEle.Ex) < INIFileData.Other.SamePointWidth And
                    Math.Abs(NowEle.Ey - BeforeEle.Ey) < INIFileData.Other.SamePointWidth Then
            CheckEndLocateID = 4
        End If
    End Function

    Public Sub CutterIn()

        Dim strBuf(20) As String

    End Sub

    ''' <summary>
    ''' Builds the cut-area command from the CUTAREA template and sends it with PlotCtrl through
    ''' EsComBuf.
    ''' </summary>
    Public Sub sendCutAreaCmd()
        Dim i As Integer
        Dim sngCutWidth As Single
        Dim sngCutHeight As Single
        Dim cnt As Short
        Dim strBuf(20) As String
        Dim buf As Single
        '描画範囲設定送信
        If jele3(CInt(Eizumenid)).WK_Flag Then
            sngCutWidth = jele3(CInt(Eizumenid)).WK_HL
            sngCutHeight = jele3(CInt(Eizumenid)).WK_VR
        Else
            sngCutWidth = INIFileData.Plotter.UserWidth
            sngCutHeight = INIFileData.Plotter.UserHeight
        End If
        ' Plotter names starting with "cfs" get one unit added to each dimension before scaling.
        If Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then
            sngCutWidth = sngCutWidth + 1
            sngCutHeight = sngCutHeight + 1
        End If

        ' The template is split on "%"; every piece after the first starts with a three-character
        ' code that is replaced (X01 by width, Y01 by height) or dropped.
        GetToken(CFGFileData.Command.CUTAREA, "%", strBuf, cnt)

        ' The text before the first "%" is copied unchanged.
        EsComBuf = strBuf(0)

        For i = 1 To cnt - 1

            Select Case Left(strBuf(i), 3)

                Case "X01"
                    ' Int rounds down after scaling by ErMultiple.
                    EsComBuf = EsComBuf & Int(sngCutWidth * ErMultiple)
                Case "Y01"
                    EsComBuf = EsComBuf & Int(sngCutHeight * ErMultiple)
            End Select
            ' The first three characters are cut from every piece, including pieces with an
            ' unknown code. For example, with pieces "IW0,0,", "X01,", "Y01;", width 300, height
            ' 200 and ErMultiple 40, the result is "IW0,0,12000,8000;".
            EsComBuf = EsComBuf & Right(strBuf(i), Len(strBuf(i)) - 3)
        Next i

        PlotCtrl(EsComBuf)


    End Sub

    ''' <summary>
    ''' Moves the current line sideways by ErCurrentSayu, shifting both end points by the same
    ''' vector. A positive value moves it to the right of the start-to-end direction (with Y up) and
    ''' a negative value to the left.
    ''' </summary>
    Private Sub HenshinLine()
        Dim aElX As Single
        Dim aElY As Single
        Dim aEbX As Single
        Dim aEbY As Single
        Dim L As Single
        Dim aXX As Single
        Dim dx As Single
        Dim dy As Single
        ' The direction vector from start to end.
        aElX = EtDrawDataElement.X2 - EtDrawDataElement.X1
        aElY = EtDrawDataElement.Y2 - EtDrawDataElement.Y1
        '回転させて判定
        aEbX = CSng(aElX * Math.Cos(1.570796325) - aElY * Math.Sin(1.570796325))
        aEbY = CSng(aElX * Math.Sin(1.570796325) + aElY * Math.Cos(1.570796325))
        L = CSng(Math.Sqrt(aEbX * aEbX + aEbY * aEbY))

        ' A zero-length line has no direction and is left unchanged.
        If L = 0 Then Exit Sub
        ' Scaling each component by (L+|offset|)/L and subtracting the original gives
        ' |component|·|offset|/L, i.e. the unit normal's magnitudes times the offset distance.
        aXX = L + Math.Abs(ErCurrentSayu)
        'ラインのみ座標修正
        dx = Math.Abs(aEbX) * aXX / L
        dy = Math.Abs(aEbY) * aXX / L
        dx = dx - Math.Abs(aEbX)
        dy = dy - Math.Abs(aEbY)

        ' Near-axis lines (either component within SamePointWidth) get a pure X or Y shift of
        ' exactly ErCurrentSayu; the vertical test is checked first, so a line small on both axes
        ' is treated as vertical.
        If Math.Abs(aElX) <= INIFileData.Other.SamePointWidth Or Math.Abs(aElY) <= INIFileData.Other.SamePointWidth Then '正規化不能
            If Math.Abs(aElX) <= INIFileData.Other.SamePointWidth Then
                If aElY < 0 Then
                    dx = -ErCurrentSayu
                    dy = 0.0#
                Else
                    ' An upward line with a positive offset shifts +X; a rightward line shifts -Y.
                    dx = ErCurrentSayu
                    dy = 0.0#
                End If
            Else
                If aElX < 0 Then
                    dx = 0.0#
                    dy = ErCurrentSayu
                Else
                    dx = 0.0#
                    dy = -ErCurrentSayu
                End If
            End If
        Else

            ' The sign flips per quadrant put the shift on the right for a positive offset. For
            ' example, (0,0)-(3,4) with offset 5 gives L=5, magnitudes 4 and 3, and the shift
            ' (4,-3): a distance of 5 to the right.
            If aElX < 0 Then
                If aElY < 0 Then
                    If ErCurrentSayu > 0 Then
                        dx = -dx
                    Else
                        dy = -dy
                    End If

                Else
                    If ErCurrentSayu < 0 Then

                        dx = -dx
                        dy = -dy
                    End If

                End If
            Else
                If aElY < 0 Then
                    If ErCurrentSayu > 0 Then

                        dx = -dx
                        dy = -dy
                    End If

                Else

                    If ErCurrentSayu > 0 Then
                        dy = -dy

                    Else
                        dx = -dx
                    End If

                End If

            End If
        End If

        EtDrawDataElement.X1 = EtDrawDataElement.X1 + dx
        EtDrawDataElement.Y1 = EtDrawDataElement.Y1 + dy
        EtDrawDataElement.X2 = EtDrawDataElement.X2 + dx
        EtDrawDataElement.Y2 = EtDrawDataElement.Y2 + dy
    End Sub

    ''' <summary>
    ''' Moves only the arc's start point X1,Y1 radially by |ErCurrentSayu|, keeping the centre
    ''' X2,Y2. For a nonzero angle the point moves outward when ErCurrentSayu and the angle share a
    ''' sign, and inward when they differ.
    ''' </summary>
    Private Sub HenshinArc()
        Dim aElX As Single
        Dim aElY As Single
        Dim aEtX As Single
        Dim aEtY As Single
        Dim L As Single
        Dim aXX As Single

        ' The radius vector from the centre to the start point; L is the radius.
        aElX = EtDrawDataElement.X1 - EtDrawDataElement.X2
        aElY = EtDrawDataElement.Y1 - EtDrawDataElement.Y2
        L = CSng(Math.Sqrt(aElX * aElX + aElY * aElY))

        ' A zero radius leaves the arc unchanged.
        If L = 0 Then Exit Sub
        aXX = L + Math.Abs(ErCurrentSayu)

        ' Same scaling as HenshinLine, giving radial components of |offset| along the radius
        ' direction.
        aEtX = Math.Abs(aElX) * aXX / L
        aEtY = Math.Abs(aElY) * aXX / L
        aEtX = aEtX - Math.Abs(aElX)
        aEtY = aEtY - Math.Abs(aElY)

        ' A start point almost directly above, below, left or right of the centre gets a pure Y or
        ' X shift of ErCurrentSayu, signed by side and angle.
        If Math.Abs(aElX) <= INIFileData.Other.SamePointWidth Or Math.Abs(aElY) <= INIFileData.Other.SamePointWidth Then '正規化不能
            If Math.Abs(aElX) <= INIFileData.Other.SamePointWidth Then
                If aElY < 0 Then
                    If EtDrawDataElement.angle > 0 Then
                        aEtX = 0.0#
                        aEtY = -ErCurrentSayu
                    Else
                        aEtX = 0.0#
                        aEtY = ErCurrentSayu
                    End If

                Else

                    If EtDrawDataElement.angle > 0 Then
                        aEtX = 0.0#
                        aEtY = ErCurrentSayu
                    Else
                        aEtX = 0.0#
                        aEtY = -ErCurrentSayu
                    End If

                End If
            Else
                If aElX < 0 Then
                    If EtDrawDataElement.angle > 0 Then
                        aEtX = -ErCurrentSayu
                        aEtY = 0.0#
                    Else
                        aEtX = ErCurrentSayu
                        aEtY = 0.0#
                    End If

                Else
                    If EtDrawDataElement.angle > 0 Then
                        aEtX = ErCurrentSayu
                        aEtY = 0.0#
                    Else
                        aEtX = -ErCurrentSayu
                        aEtY = 0.0#
                    End If

                End If
            End If

        Else

            ' The sign choices per quadrant make the shift point along the radius. For example,
            ' centre (0,0), start (3,4), offset 1 and angle 90 give components 0.6 and 0.8, moving
            ' the start to (3.6,4.8) with radius 6.
            If aElX < 0 Then
                If aElY < 0 Then
                    If ErCurrentSayu > 0 Then
                        If EtDrawDataElement.angle > 0 Then
                            aEtX = -aEtX
                            aEtY = -aEtY
                        End If
                    Else
                        If EtDrawDataElement.angle < 0 Then
                            aEtX = -aEtX
                            aEtY = -aEtY
                        End If
                    End If
                Else
                    If ErCurrentSayu > 0 Then
                        If EtDrawDataElement.angle > 0 Then
                            aEtX = -aEtX

                        Else
                            aEtY = -aEtY

                        End If

                    Else

                        If EtDrawDataElement.angle < 0 Then
                            aEtX = -aEtX

                        Else
                            aEtY = -aEtY

                        End If

                    End If

                End If
            Else
                If aElY < 0 Then
                    If ErCurrentSayu > 0 Then
                        If EtDrawDataElement.angle < 0 Then
                            aEtX = -aEtX

                        Else
                            aEtY = -aEtY

                        End If

                    Else

                        If EtDrawDataElement.angle > 0 Then
                            aEtX = -aEtX

                        Else
                            aEtY = -aEtY

                        End If

                    End If
                Else
                    If ErCurrentSayu > 0 Then
                        If EtDrawDataElement.angle < 0 Then
                            aEtX = -aEtX
                            aEtY = -aEtY
                        End If
                    Else
                        If EtDrawDataElement.angle > 0 Then
                            aEtX = -aEtX
                            aEtY = -aEtY
                        End If
                    End If
                End If
            End If
        End If
        ' Only the start point changes; the end of a type 2 element is derived from it by
        ' rotation, as in GetElementZahyo.
        EtDrawDataElement.X1 = EtDrawDataElement.X1 + aEtX
        EtDrawDataElement.Y1 = EtDrawDataElement.Y1 + aEtY
    End Sub


    ''' <summary>
    ''' Sorts the condition grid in descending order of the CONDNO column.
    ''' </summary>
    Public Sub JokenSort()

        'ソート
        If Type.GetType("Mono.Runtime") IsNot Nothing Then CondSet.grdCondSet.Sort(New CondSet.CondSetDescendingComparer) : Exit Sub
        ' Detecting Mono by looking for the "Mono.Runtime" type is a common idiom; under Mono the
        ' line above sorts with a custom comparer and exits before this column sort.
        CondSet.grdCondSet.Sort(CondSet.grdCondSet.Columns(CondSet.grdCondSet_CONDNO_Column.Index), System.ComponentModel.ListSortDirection.Descending)
    End Sub


#Region "エレメント出力（マシニングプロット用）"
    ''' <summary>
    ''' Writes every element of the current drawing to the milling plot file. It returns False as
    ''' soon as a write fails and True otherwise, including when the user cancels.
    ''' </summary>
    Public Function PlotElementToMilling() As Boolean
        EtDrawDataDiviCheckFlag = False
        Dim i As Short
        Dim EleNo As Short
        ' Each pass loads the next element into EtDrawDataElement through GetElementData and
        ' offset-corrects it before any checks.
        For EleNo = 1 To EtDrawDataHeader.uiCount
            GetElementData()
            OffsetHosei(EtDrawDataElement)
            ' Masking with &HE keeps flag bits 1 to 3; the value 12 marks a roller element, any
            ' other nonzero value a pen element.
            Dim cmcnt As Short = CShort(EtDrawDataElement.Uiflag And &HE)
            ' Elements on layers not set for output skip classification and writing, but still
            ' reach DoEvents and the cancel check.
            If LayerDataEdit.CheckLayerOutputFromLayerID(EtDrawDataElement.uiLayerID, layerTableData(CInt(Eizumenid))) Then
                EfMimR = False
                EfNowPen = False
                EfNowRoller = False
                ' Without explicit flag bits, CheckOffset selects pen handling, and otherwise
                ' CheckMinR or CheckMinArc marks the element as minimum-radius; EfAllPen bypasses
                ' all of this.
                If EfAllPen = False Then
                    If cmcnt > 0 Then
                        If cmcnt = 12 Then
                            EfNowRoller = True
                        Else
                            EfNowPen = True
                        End If

                    Else
                        If CheckOffset() Then
                            EfNowPen = True
                        Else
                            If CheckMinR() Then
                                EfMimR = True

                            Else
                                If CheckMinArc() Then
                                    EfMimR = True
                                End If
                            End If
                        End If
                    End If
                End If
                If EtDrawDataHeader.uiCount <> 1 And EfNowPen = False And EfMimR = False Then
                    ' A type 6 element with EbSplineValue 0 starts a new spline run at count 1,
                    ' and later type 5/6 elements extend it.
                    If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then
                        SpEleCounter = 1
                    ElseIf EtDrawDataElement.uiType = 6 Or EtDrawDataElement.uiType = 5 Then
                        SpEleCounter = CShort(SpEleCounter + 1)
                    End If

                    ' Neighbour loading is skipped when the spline counter equals the element
                    ' count.
                    If EtDrawDataHeader.uiCount <> SpEleCounter And EfNowPen = False And EfMimR = False Then
                        If EleNo = 1 Then
                            If EtDrawDataElement.uiType <> 5 Then
                                If EtDrawDataElement.uiType = 6 And EbSplineValue = 1 Then
                                Else
                                    ' For the first element the previous one is found by following
                                    ' Lpafter uiCount-1 times. With 5 elements, the first call
                                    ' plus three loop passes take four steps, reaching element 5,
                                    ' so the contour wraps around.
                                    GetMimData(EtDrawDataElement.Lpafter, EtTemp2Element)
                                    For i = 1 To EtDrawDataHeader.uiCount - 2
                                        GetMimData(EtTemp2Element.Lpafter, EtTemp2Element)
                                    Next i
                                    OffsetHosei(EtTemp2Element)
                                End If
                            End If
                            ' The start of a spline run is kept in EtSplineStartElement for
                            ' SetStartHoseiCheckZahyo's type 6 branch.
                            If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then EtSplineStartElement = EtDrawDataElement

                        Else
                            If EtDrawDataElement.uiType <> 5 Then
                                If EtDrawDataElement.uiType = 6 And EbSplineValue = 1 Then
                                Else
                                    GetMimData(EtDrawDataElement.LpBefore, EtTemp2Element)
                                    OffsetHosei(EtTemp2Element)
                                End If
                            End If

                            If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then EtSplineStartElement = EtDrawDataElement
                        End If
                        ' The last element takes the first element (Lpstart) as its next
                        ' neighbour; other elements take the one at ElDataAdr.
                        If EleNo = EtDrawDataHeader.uiCount Then
                            GetMimData(EtDrawDataHeader.Lpstart, EtTempElement)
                            OffsetHosei(EtTempElement)

                        Else
                            GetMimData(ElDataAdr, EtTempElement)
                            OffsetHosei(EtTempElement)

                        End If
                    End If
                End If

                If EtDrawDataElement.uiType = 5 Or EtDrawDataElement.uiType = 6 Then
                    SplineValueSet()
                End If

                If EtDrawDataHeader.uiCount <> 1 Then
                    If EfAllPen = False And EfNowPen = False Then
                        ' Start/end correction runs only for multi-element drawings, for elements
                        ' not drawn with the pen, and when the spline counter differs from the
                        ' count, matching the conditions under which the neighbours were loaded.
                        If EtDrawDataHeader.uiCount <> SpEleCounter Then StartEndHosei()
                    End If
                End If

                ' Type 5 elements and a type 6 element that opens a run (EbSplineValue 0) produce
                ' no output here.
                If EtDrawDataElement.uiType <> 5 Then
                    If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then
                    Else
                        ' On a retry, roller elements are skipped unless IsRetryRoller is set.
                        If EfReTry = True And EfNowRoller = True And IsRetryRoller = False Then

                        Else
                            MakePlotString()

                            If EsComBuf <> "" Then
                                If PlotCtrlToMilling(EsComBuf) = False Then
                                    Return False '失敗
                                End If
                            End If
                            ' When MakePlotString raises the division flag, a second string from
                            ' MakePlotStringDivi is written and the flag is cleared for the next
                            ' element.
                            If EtDrawDataDiviCheckFlag = True Then
                                MakePlotStringDivi()
                                If EsComBuf <> "" Then
                                    If PlotCtrlToMilling(EsComBuf) = False Then
                                        Return False  '失敗
                                    End If
                                End If
                                EtDrawDataDiviCheckFlag = False
                            End If
                        End If
                    End If
                End If
            End If
            ' DoEvents lets the UI run so that EfPlotCancel can be set; the cancel stops the loop
            ' after the current element.
            System.Windows.Forms.Application.DoEvents()
            If EfPlotCancel = True Then Exit For
        Next EleNo
        Return True     '成功
    End Function

    ''' <summary>
    ''' Writes one line to the already open milling file ElMgPltFile and returns True. An empty
    ''' buffer writes nothing and also returns True; any error shows a message with the error text
    ''' and the buffer, then returns False.
    ''' </summary>
    Public Function PlotCtrlToMilling(ByRef sWriteBuff As String) As Boolean
        'プロット制御
        On Error GoTo PlotCtrlToMilling_Error
        If sWriteBuff = "" Then
            PlotCtrlToMilling = True
            Exit Function
        End If

        PrintLine(MillingPlotModule.ElMgPltFile, sWriteBuff)

        PlotCtrlToMilling = True
        Exit Function
PlotCtrlToMilling_Error:
        PlotCtrlToMilling = False
        MsgBox(My.Resources.str1190 & Err.Description & vbCrLf & My.Resources.str1191 & sWriteBuff, MsgBoxStyle.Critical, My.Resources.str1188)
    End Function


    ''' <summary>
    ''' Fills grdCutConditionName from the comma-separated cut condition names file in the series
    ''' folder under EsMyDocFolder, changing the current drive and directory so that the file name
    ''' resolves there.
    ''' </summary>
    Sub grdCutConditionNameLoad()
        Dim cnt As Short
        On Error GoTo L0
        ' ChDir does not change drives, so the drive letter from EsMyDocFolder is selected first.
        ChDrive(Left(EsMyDocFolder, 1))

        Dim i As Short
        Dim r As Short
        Dim S As String
        Dim strBuf() As String
        Dim ColCnt As Short

        ' Errors up to the header read jump to L0, which closes file 1.
        ChDir(EsMyDocFolder & "\" & CFGFileData.Config.SeriesName)

        CondSet.grdCutConditionName.Rows.Clear()
        CondSet.grdCutConditionName.Rows.Insert(0)
        CondSet.grdCutConditionName.Rows.Clear()

        ColCnt = CondSet.grdCutConditionName.Columns.Count

        ' One slot per grid column plus one; each row takes exactly ColCnt fields.
        ReDim strBuf(ColCnt)

        ' File number 1 is fixed, so it must not already be open elsewhere when this runs.
        FileOpen(1, CutConditionNameFileName, OpenMode.Input)
        ' The first line is read and discarded as a header.
        S = LineInput(1)
        ' From here on errors are no longer caught locally and go to the caller.
        On Error GoTo 0
        Do Until EOF(1)
            'ファイル読込
            S = LineInput(1)
            GetToken(S, ",", strBuf, cnt)
            CondSet.grdCutConditionName.Rows.Add()
            r = CondSet.grdCutConditionName.Rows.Count - 1
            For i = 0 To ColCnt - 1

                ' Empty fields are shown as "0" in the grid.
                If strBuf(i) = "" Then
                    strBuf(i) = "0"

                End If
                CondSet.grdCutConditionName.Item(i, r).Value = strBuf(i)
            Next
        Loop

L0:
        FileClose(1)
    End Sub

#End Region


End Module
