' Lets the user inspect and edit the element chain of the first selected record, SeekCatchdata(1):
' it draws direction marks on each element, collects clicked elements, and then reverses them,
' sets their cut flag, splits segments, rotates the chain's start or rewrites stored copies. Every
' drawing helper reads the shared Databuff1, so a caller first loads an element into it with
' GetEle or GetEle2. The caller may then reverse it there with ArcChange, an endpoint swap or a
' TextIndex toggle, and draws it in RGB(255,0,0) or RGB(255,255,255). A click runs Edit_point1,
' then PickMim, then CheckCatchAdress, which dispatches on EDrawObj.H_flag to the helpers that
' fill SetPointerEle, SetPointerElebuff and SetDirectionData. A confirmation in Edit_point1 or
' RetDown runs one of the Edit_Exe routines, and each of them, like a No answer, ends in
' Catch_Shokika, which clears the picks; DrawPointer must run before HoukouCheck and Edit_ExeH,
' since both index SetDirectionData in chain order.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices

Friend Class SetSinP
    ''' <summary>
    ''' Owned EditData helper: Constracta forwards its setup call to it, Catch_Shokika forwards its
    ''' reset to it, and Edit_ExeExp uses its SeekData_Memory check and its M_Hdc handle.
    ''' </summary>
    Private DataEdit As New EditData

    Private iEditType As Short
    ''' <summary>
    ''' Copies of elements gathered while H_flag is 15, each stored at index SetPointerEleCount.
    ''' Edit_Exe later reads entries 1..uiCount back over the chain, so the buffer must hold at
    ''' least as many entries as the record has elements. Slot 0 is the placeholder created in New.
    ''' </summary>
    Private SetPointerElebuff() As debug_m.DataElement
    ''' <summary>
    ''' Offset added to the loop index in Edit_Exe, which rotates which buffered copy lands on which
    ''' element. SetPointerIni sets it from SetPointerCount, and Edit_Exe zeroes it once the index
    ''' wraps.
    ''' </summary>
    Private NocutDatacount As Integer
    ''' <summary>
    ''' Element count of the first selected record, refreshed by PickMim, Catch_Shokika and
    ''' YajiRedraw. Edit_point1 compares SetPointerEleCount with it to tell whether every element
    ''' has been collected.
    ''' </summary>
    Private ShapeID As Short

    ''' <summary>
    ''' Set to 1 after each edit or cancel; this class itself never reads it.
    ''' </summary>
    Private YaRedraw As Short
    Private UiVCutTmp() As Short

    ''' <summary>
    ''' One entry per element of the first selected record, indexed 1..uiCount in chain order, with
    ''' slot 0 unused. DrawPointer fills it, HoukouCheck cycles CutDir by matching EleID, and
    ''' Edit_ExeH converts CutDir into UiVCut by index, so the chain order must not change between
    ''' these calls.
    ''' </summary>
    Private SetDirectionData() As DirectionData
    ''' <summary>
    ''' EleID is the element address used both for matching clicks and for writing back. bVCut
    ''' records whether IsVCutConditionFromLayerID accepted the element's layer. CutDir is a
    ''' four-state counter in which 0 and 1 become UiVCut 0 and 2 and 3 become UiVCut 1 in
    ''' Edit_ExeH.
    ''' </summary>
    Public Structure DirectionData
        Dim EleID As IntPtr
        Dim bVCut As Boolean
        Dim CutDir As Short
    End Structure

    ''' <summary>
    ''' Forwards setup to the owned EditData instance; none of this class's own state is touched.
    ''' </summary>
    Public Sub Constracta()
        DataEdit.Constracta()
    End Sub

    ''' <summary>
    ''' Reverses the arc in Databuff1 in place. It treats (X2,Y2) as the centre and (X1,Y1) as the
    ''' start, rotates the start by Angle degrees about the centre to reach the end point, makes
    ''' that the new start and negates Angle, so the same arc is traced backwards. Only the buffer
    ''' changes; callers that need the change kept write it back with SetEle.
    ''' </summary>
    Private Sub ArcChange()
        Dim iDat, jDat As Single
        Dim rpw1 As Double
        Dim rpw2 As Double

        Dim KX2, KY2 As Single
        Dim XWork, YWork As Single
        Dim WorkCir1 As Single

        iDat = 0
        jDat = 0
        rpw1 = 0
        rpw2 = 0
        WorkCir1 = 0
        KX2 = Databuff1.X2
        KY2 = Databuff1.Y2
        ' Offset of the start from the centre; its length fx is the radius, which the rotation
        ' keeps unchanged.
        iDat = Databuff1.X1 - KX2
        jDat = Databuff1.Y1 - KY2
        WorkCir1 = Databuff1.Angle * Math.PI / 180
        rpw1 = Draw_m.CreateRad(iDat, jDat)
        ' End-point angle. Example: centre (0,0), start (10,0), rpw1 = 0 and Angle 90 give rpw2 =
        ' π/2, so the new start becomes (0,10) and Angle becomes -90; a second call rotates (0,10)
        ' by -90° back to (10,0), so two calls restore the arc.
        rpw2 = rpw1 + WorkCir1
        Dim wCirX2 As Single
        wCirX2 = (rpw2 + (Math.PI / 2))
        Dim fx As Single
        fx = Math.Sqrt(iDat * iDat + jDat * jDat)
        XWork = fx * Math.Cos(rpw2) + Databuff1.X2
        YWork = fx * Math.Sin(rpw2) + Databuff1.Y2
        Databuff1.X1 = XWork
        Databuff1.Y1 = YWork
        ' Negating Angle after moving the start is what makes the arc cover the same points in the
        ' opposite sense; moving the start alone would describe a different arc.
        Databuff1.Angle = -Databuff1.Angle

    End Sub

    ''' <summary>
    ''' Acts on a picked element address according to EDrawObj.H_flag. Flag 15 appends a copy of the
    ''' element to SetPointerElebuff and flag 18 draws the start mark at it; both require
    ''' ChPointerEleCheck to accept the address. Flags 16 and 21 hand over to HoukouCheck and
    ''' DivisionCheck. Only the 15 and 18 branches can return True, so for 16 and 21 PickMim reports
    ''' False even though the pick was handled.
    ''' </summary>
    Private Function CheckCatchAdress(ByVal ChAdress As IntPtr) As Boolean

        If EDrawObj.H_flag = 15 Then
            If Draw_m.ChPointerEleCheck(ChAdress) Then
                debug_m.GetEle2(Databuff1, ChAdress)
                ' ReDim Preserve sizes the buffer to exactly SetPointerEleCount, so the copy goes
                ' into the last slot; this method does not change SetPointerEleCount itself.
                ReDim Preserve SetPointerElebuff(SetPointerEleCount)
                SetPointerElebuff(SetPointerEleCount) = Databuff1
                ' Mread4 runs after Databuff1 has been loaded, the same order DrawPointer and
                ' DrawStart use.
                Dataread2.Mread4(debug_m.Eizumenid, M_main.SsRitu)
                CheckCatchAdress = True
            End If
        ElseIf EDrawObj.H_flag = 16 Then
            HoukouCheck(ChAdress)
        ElseIf EDrawObj.H_flag = 21 Then
            DivisionCheck(ChAdress)

        ElseIf EDrawObj.H_flag = 18 Then
            If Draw_m.ChPointerEleCheck(ChAdress) Then
                debug_m.GetEle2(Databuff1, ChAdress)
                Dataread2.Mread4(debug_m.Eizumenid, M_main.SsRitu)
                ' DrawStart is called with Back left at 0, so the picked element is marked in
                ' RGB(255,0,0); Edit_ExeStart later moves this element to the front of the chain.
                DrawStart(ChAdress)
                CheckCatchAdress = True
            End If

        End If
    End Function

    ''' <summary>
    ''' Draws an arrowhead at the end of the arc held in Databuff1: two strokes of length 3*SsRitu
    ''' leave the end point along the tangent direction plus and minus a spread angle. On Error
    ''' Resume Next skips any failing statement, so a bad conversion or draw call does not stop the
    ''' caller's loop over elements.
    ''' </summary>
    Private Sub DpArc(ByVal Col As Integer)
        On Error Resume Next
        Dim iDat, jDat As Single
        Dim r As Double
        Dim rpw1 As Double
        Dim rpw2 As Double
        Dim KX1, KY1, KX2, KY2 As Single
        Dim XWork, YWork As Single
        Dim WorkCir1, WorkCir2, WorkCir3 As Single
        Dim nX3dg As Single, nY3dg As Single

        iDat = 0
        jDat = 0
        rpw1 = 0
        rpw2 = 0
        WorkCir1 = 0

        KX2 = Databuff1.X2
        KY2 = Databuff1.Y2

        '------------------------------工具位置と中心点の座標差KX1,KY1
        iDat = Databuff1.X1 - KX2
        jDat = Databuff1.Y1 - KY2
        '------------------------------

        WorkCir1 = Databuff1.Angle * Math.PI / 180       '中心角（ラジアン）
        ' Spread choice: with Angle > 0 the strokes point at rpw2+90°±135°, i.e. rpw2+225° and
        ' rpw2-45°; with Angle <= 0 they point at rpw2+135° and rpw2+45°. Both pairs lie back
        ' against the direction of travel at the end point, so the head faces the way the arc
        ' runs.
        If WorkCir1 > 0 Then
            WorkCir3 = 135 / 180 * Math.PI
        Else
            WorkCir3 = 45 / 180 * Math.PI
        End If
        ' rpw1 is used as the angle of the start offset; adding the central angle gives the end
        ' angle.
        rpw1 = Draw_m.CreateRad(iDat, jDat)    '始点のラジアン
        rpw2 = rpw1 + WorkCir1          '終点のラジアン
        Dim wCirX2 As Single
        wCirX2 = (rpw2 + (Math.PI / 2))

        Dim fx As Single
        fx = Math.Sqrt(iDat * iDat + jDat * jDat)

        ' End point of the arc: the start offset rotated by the full Angle about the centre
        ' (X2,Y2).
        XWork = fx * Math.Cos(rpw2) + Databuff1.X2
        YWork = fx * Math.Sin(rpw2) + Databuff1.Y2
        WorkCir2 = 0
        '----------------------------------------------------
        Dim dd As Single
        ' Stroke length in model units: 3 multiplied by SsRitu, which the conversions below divide
        ' back out before ToPixelsX.
        dd = 3 * M_main.SsRitu     '３ｍｍ書き込み
        nX3dg = dd * Math.Cos(wCirX2 + WorkCir3) + XWork '-----------------３°の補助線作成
        nY3dg = dd * Math.Sin(wCirX2 + WorkCir3) + YWork '-----------------３°の補助線作成
        ' WorkCir2 and WorkCir3 are reused here as the second stroke's x and y. WorkCir3 must
        ' still hold the spread angle when x is computed, and the next statement reads it once
        ' more before overwriting it with y; swapping the two statements would use a coordinate as
        ' an angle.
        WorkCir2 = dd * Math.Cos(wCirX2 - WorkCir3) + XWork
        WorkCir3 = dd * Math.Sin(wCirX2 - WorkCir3) + YWork
        ' Model-to-screen conversion used throughout the class: divide by SsRitu, add the drawing
        ' origin Kitenx/Kiteny from jele3 for the current drawing, convert millimetres to pixels,
        ' and subtract the y result from the client height so that larger model y appears higher
        ' on screen.
        nX3dg = ToPixelsX(nX3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        nY3dg = EDrawObj.ClientRectangle.Height - ToPixelsY(nY3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        WorkCir2 = ToPixelsX(WorkCir2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        WorkCir3 = EDrawObj.ClientRectangle.Height - ToPixelsY(WorkCir3 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)


        XWork = ToPixelsX(XWork / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        YWork = EDrawObj.ClientRectangle.Height - ToPixelsY(YWork / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        ' Each stroke builds a new Pen from the OLE colour Col; 255 equals RGB(255,0,0) and
        ' 16777215 equals RGB(255,255,255), the two values DrawStart builds.
        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col)), XWork, YWork, nX3dg, nY3dg)
        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col)), XWork, YWork, WorkCir2, WorkCir3)


    End Sub

    ''' <summary>
    ''' Draws direction marks on the segment in Databuff1 running from (X2,Y2) to (X1,Y1). First
    ''' comes a V of width-2 strokes with its tip at (X2,Y2) and its arms opening toward (X1,Y1) at
    ''' ±45°, each of length 3*SsRitu. The same V is then repeated at evenly spaced interior points.
    ''' Segments shorter than 2 after dividing by SsRitu get no mark at all.
    ''' </summary>
    Private Sub DPline(ByVal Col As Integer)
        Dim iCount As Integer
        Dim iSin, iCos As Single
        Dim ViewX, ViewY As Single
        Dim KX1, KY1, KX2, KY2, XIn, YIn, XOut, YOut As Single
        Dim nX3dgt, nY3dgt As Single
        Dim UtiCount, UtiCountOut As Integer
        Dim xi2, yj2, xk2, yl2 As Single
        Dim killCount As Integer
        Dim XWork, YWork As Single
        Dim UtiOutData, X1Data, Y1Data As Single

        ' 0.785398 radians is 45°, the half-opening of every V drawn here and in DpCircle.
        nX3dgt = 0.785398 '心線の角度(円弧の半分)

        '----------------------------------

        KX1 = Databuff1.X1 - Databuff1.X2
        KY1 = Databuff1.Y1 - Databuff1.Y2
        ' Early exit for very short segments, which also keeps ViewX from being computed for a
        ' zero-length offset.
        If Math.Sqrt(KX1 * KX1 + KY1 * KY1) / M_main.SsRitu < 2 Then
            Exit Sub
        Else
            ' ViewX is the direction from (X2,Y2) toward (X1,Y1); both arms are drawn at
            ' ViewX±45°.
            ViewX = Draw_m.CreateRad(KX1, KY1)
        End If

        '画面イメージ座標に展開
        Dim nX3dg, nY3dg As Single
        Dim nX3dg1 As Single
        Dim nY3dg1 As Single
        Dim WorkCir2, WorkCir3 As Single

        '----------------------------------------
        Dim dd As Single
        dd = 3 * M_main.SsRitu
        nX3dg = dd * Math.Cos(ViewX + nX3dgt) + Databuff1.X2   '（画面データー追加
        nY3dg = dd * Math.Sin(ViewX + nX3dgt) + Databuff1.Y2
        nX3dg1 = dd * Math.Cos(ViewX - nX3dgt) + Databuff1.X2
        nY3dg1 = dd * Math.Sin(ViewX - nX3dgt) + Databuff1.Y2

        '-------------------------------------------

        nX3dg = ToPixelsX(nX3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        nY3dg = EDrawObj.ClientRectangle.Height - ToPixelsY(nY3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)
        nX3dg1 = ToPixelsX(nX3dg1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        nY3dg1 = EDrawObj.ClientRectangle.Height - ToPixelsY(nY3dg1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        ' WorkCir2 and WorkCir3 here hold the screen position of (X2,Y2), the tip of the end V.
        WorkCir2 = ToPixelsX(Databuff1.X2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        WorkCir3 = EDrawObj.ClientRectangle.Height - ToPixelsY(Databuff1.Y2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), WorkCir2, WorkCir3, nX3dg, nY3dg)
        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), WorkCir2, WorkCir3, nX3dg1, nY3dg1)

        ' Interior spacing: UtiCount = CInt(length/12) in model units, and marks sit at fractions
        ' 1/UtiCount to (UtiCount-1)/UtiCount from (X2,Y2). Example: length 60 gives UtiCount 5
        ' and marks at 12, 24, 36 and 48; length 30 gives 2.5, which CInt rounds to even 2, so one
        ' mark at 15. Lengths below 18 give UtiCount 0 or 1, and the loop does not run.
        UtiCount = CInt(Math.Sqrt(KX1 * KX1 + KY1 * KY1) / 12)
        killCount = CInt(Math.Sqrt(KX1 * KX1 + KY1 * KY1) / 24)

#Region "フェルトカット"
        ' Only UiVCut values 0 and 1 draw interior marks; any other value leaves just the V at
        ' (X2,Y2).
        If Databuff1.UiVCut = 0 Then
            For UtiCountOut = 1 To UtiCount - 1
                ' XIn/YIn is the interior point at fraction UtiCountOut/UtiCount along the
                ' segment, measured from (X2,Y2).
                XIn = KX1 / UtiCount * UtiCountOut + Databuff1.X2
                YIn = KY1 / UtiCount * UtiCountOut + Databuff1.Y2

                '----------------------------------------
                '画面データーへ変換
                '-----------------------------------------

                '------------------------------------------------------
                Dim a As Single
                a = 3 * M_main.SsRitu
                xi2 = (a * System.Math.Cos(ViewX + nX3dgt) + XIn)
                yj2 = (a * System.Math.Sin(ViewX + nX3dgt) + YIn)

                xk2 = (a * System.Math.Cos(ViewX - nX3dgt) + XIn)
                yl2 = (a * System.Math.Sin(ViewX - nX3dgt) + YIn)

                '-------------------------------------------

                xi2 = ToPixelsX(xi2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                yj2 = EDrawObj.ClientRectangle.Height - ToPixelsY(yj2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)
                xk2 = ToPixelsX(xk2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                yl2 = EDrawObj.ClientRectangle.Height - ToPixelsY(yl2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

                nX3dg1 = ToPixelsX(XIn / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                nY3dg1 = EDrawObj.ClientRectangle.Height - ToPixelsY(YIn / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

                '----------------------------------------
                EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), nX3dg1, nY3dg1, xi2, yj2)
                EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), nX3dg1, nY3dg1, xk2, yl2)

            Next
#End Region
        ElseIf Databuff1.UiVCut = 1 Then
            ' In this branch every interior V draws its first arm in Col, but its second arm
            ' depends on the colour below.
            For UtiCountOut = 1 To UtiCount - 1
                XIn = KX1 / UtiCount * UtiCountOut + Databuff1.X2
                YIn = KY1 / UtiCount * UtiCountOut + Databuff1.Y2

                '----------------------------------------
                '画面データーへ変換
                '-----------------------------------------

                '------------------------------------------------------
                Dim a As Single
                a = 3 * M_main.SsRitu
                xi2 = (a * System.Math.Cos(ViewX + nX3dgt) + XIn)
                yj2 = (a * System.Math.Sin(ViewX + nX3dgt) + YIn)
                xk2 = (a * System.Math.Cos(ViewX - nX3dgt) + XIn)
                yl2 = (a * System.Math.Sin(ViewX - nX3dgt) + YIn)
                '-------------------------------------------

                xi2 = ToPixelsX(xi2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                yj2 = EDrawObj.ClientRectangle.Height - ToPixelsY(yj2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)
                xk2 = ToPixelsX(xk2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                yl2 = EDrawObj.ClientRectangle.Height - ToPixelsY(yl2 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

                nX3dg1 = ToPixelsX(XIn / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
                nY3dg1 = EDrawObj.ClientRectangle.Height - ToPixelsY(YIn / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

                '----------------------------------------
                EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), nX3dg1, nY3dg1, xi2, yj2)

                ' The second arm appears only for Col 16777215 (drawn in the same colour) or Col
                ' 255 (drawn in 16711680, which is RGB(0,0,255)), so a red pass shows two-coloured
                ' interior marks and any other Col leaves one arm per mark.
                If Col = 16777215 Then
                    EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col), 2), nX3dg1, nY3dg1, xk2, yl2)
                ElseIf Col = 255 Then
                    EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(16711680), 2), nX3dg1, nY3dg1, xk2, yl2)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Draws a circle 2 mm across centred on the midpoint of the segment in Databuff1. The -1 on x
    ''' and +1 on y, in millimetres before conversion, place the bounding box's top-left corner.
    ''' Example: a midpoint at 10 mm, 10 mm gives a corner at 9 mm, 11 mm, and after the y flip a 2
    ''' mm box centres on the midpoint. Both width and height use ToPixelsX.
    ''' </summary>
    Private Sub CenterPoint(ByVal Col As Integer)
        Dim iSin, iCos As Single
        Dim KX1, KY1 As Single
        Dim nX3dgt, nY3dgt As Single
        Dim ViewX, ViewY As Single
        Dim nx3dgtcenter, nY3dgtcenter As Single
        nx3dgtcenter = (Databuff1.X1 + Databuff1.X2) / 2
        nY3dgtcenter = (Databuff1.Y1 + Databuff1.Y2) / 2
        ViewX = ToPixelsX(nx3dgtcenter / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx - 1, ScaleMode.Millimeters)
        ViewY = EDrawObj.ClientRectangle.Height - ToPixelsY((nY3dgtcenter / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny + 1), ScaleMode.Millimeters)
        EDrawObjGraphic.DrawEllipse(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col)), ViewX, ViewY, CSng(ToPixelsX(2, ScaleMode.Millimeters)), CSng(ToPixelsX(2, ScaleMode.Millimeters)))

    End Sub

    ''' <summary>
    ''' Draws a single V at (X1, Y1+|Angle|) of the element in Databuff1, with arms at ViewX±45° and
    ''' length 3*SsRitu. TextIndex chooses the opening side: 0 opens the V toward +x, and any other
    ''' value opens it toward -x. Callers flip the mark by toggling TextIndex between 0 and 1.
    ''' </summary>
    Private Sub DpCircle(ByVal Col As Integer)

        Dim iSin, iCos As Single
        Dim KX1, KY1 As Single
        Dim nX3dgt, nY3dgt As Single
        Dim ViewX, ViewY As Single

        nX3dgt = 0.785398 '心線の角度(円弧の半分)
        '----------------------------------
        If Databuff1.TextIndex <> 0 Then
            ' ViewX of π turns both arms to 180°±45°, mirroring the V.
            ViewX = Math.PI
        Else
            ViewX = 0
        End If

        KX1 = Databuff1.X1
        ' The marked point sits |Angle| above (X1,Y1); the sign of Angle does not affect where it
        ' is drawn.
        KY1 = Databuff1.Y1 + Math.Abs(Databuff1.Angle)
        ' The 2-unit threshold from DPline, applied here to the distance of the marked point from
        ' the model origin; a point that close to the origin gets no mark.
        If Math.Sqrt(KX1 * KX1 + KY1 * KY1) / M_main.SsRitu < 2 Then
            Exit Sub
        End If

        '画面イメージ座標に展開
        Dim nX3dg, nY3dg As Single
        Dim nX3dg1 As Single
        Dim nY3dg1 As Single
        Dim WorkCir2, WorkCir3 As Single

        '----------------------------------------
        Dim dd As Single
        dd = 3 * M_main.SsRitu
        nX3dg = dd * System.Math.Cos(ViewX + nX3dgt) + KX1   '（画面データー追加
        nY3dg = dd * System.Math.Sin(ViewX + nX3dgt) + KY1
        nX3dg1 = dd * System.Math.Cos(ViewX - nX3dgt) + KX1
        nY3dg1 = dd * System.Math.Sin(ViewX - nX3dgt) + KY1

        '-------------------------------------------

        nX3dg = ToPixelsX(nX3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        nY3dg = EDrawObj.ClientRectangle.Height - ToPixelsY(nY3dg / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)
        nX3dg1 = ToPixelsX(nX3dg1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        nY3dg1 = EDrawObj.ClientRectangle.Height - ToPixelsY(nY3dg1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        WorkCir2 = ToPixelsX(KX1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kitenx, ScaleMode.Millimeters)
        WorkCir3 = EDrawObj.ClientRectangle.Height - ToPixelsY(KY1 / M_main.SsRitu + M_main.jele3(debug_m.Eizumenid).Kiteny, ScaleMode.Millimeters)

        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col)), WorkCir2, WorkCir3, nX3dg, nY3dg)
        EDrawObjGraphic.DrawLine(New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Col)), WorkCir2, WorkCir3, nX3dg1, nY3dg1)


    End Sub

    'マウスにより図形を動かすルーチン
    Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)


    End Sub
    'ポインダー及び切断開始ポイント（ワーキングポイント表示）
    Public Function DrawPointer() As Boolean

        ' Marks every element of the first selected record in RGB(255,0,0) and builds
        ' SetDirectionData in chain order. It returns False without drawing when the first
        ' element's layer is not output, and True after the walk. For segments (uiType 1) it
        ' stores the address, the layer's VCut condition and an initial CutDir of 2 or 0; entries
        ' for other types are left as they were.
        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0


        GetMim2(E_Mindata, SeekCatchdata(1))
        debug_m.GetEle2(Databuff1, debug_m.E_Mindata.Lpstart)
        ' The layer test uses the first element's uiLayerID only; the rest of the chain is assumed
        ' to share it for this check.
        If CheckLayerOutputFromLayerID(Databuff1.uiLayerID, debug_m.layerTableData(debug_m.Eizumenid)) = False Then Exit Function

        Dim iPoint As IntPtr
        Dim ibcount As Short
        iPoint = debug_m.E_Mindata.Lpstart
        ibcount = debug_m.E_Mindata.uiCount

        Dim i As Short
        ' Sized to uiCount so indexes 1..uiCount are valid; Preserve keeps earlier values, which
        ' matters because bVCut is not refreshed when the next check fails.
        ReDim Preserve SetDirectionData(ibcount)

        For i = 1 To ibcount
            debug_m.GetEle(Databuff1, iPoint, Marshal.SizeOf(GetType(DataElement)))
            Dataread2.Mread4(debug_m.Eizumenid, M_main.SsRitu)

            If Databuff1.uiType = 1 Then
                SetDirectionData(i).EleID = iPoint

                ' bVCut is only recomputed when CheckLayerDataExists returns 0; otherwise the
                ' entry keeps the value left from an earlier call, or False for a new slot.
                If CheckLayerDataExists(debug_m.Eizumenid) = 0 Then
                    If IsVCutConditionFromLayerID(debug_m.layerTableData(debug_m.Eizumenid), Databuff1.uiLayerID) = True Then
                        SetDirectionData(i).bVCut = True
                    Else
                        SetDirectionData(i).bVCut = False
                    End If
                End If
                ' A segment flagged UiVCut 1 on a layer that does not allow it is treated as 0.
                ' Only the buffer changes, so the stored element keeps its flag until Edit_ExeH
                ' writes CutDir back.
                If SetDirectionData(i).bVCut = False And Databuff1.UiVCut = 1 Then Databuff1.UiVCut = 0
                ' CutDir 2 for a VCut segment and 0 otherwise; HoukouCheck cycles from these
                ' starting states.
                If Databuff1.UiVCut = 1 Then
                    SetDirectionData(i).CutDir = 2
                Else
                    SetDirectionData(i).CutDir = 0
                End If
                DPline(255)
            ElseIf Databuff1.uiType = 2 Then
                DpArc(255)
            ElseIf Databuff1.uiType = 3 Then
                DpCircle(255)
            End If
            ' Walks by Lpafter, so uiCount must not exceed the real length of the chain.
            iPoint = Databuff1.Lpafter
        Next i

        DrawPointer = True

    End Function

    ''' <summary>
    ''' Draws the mark of one element of the first selected record: the element at Spoint, or the
    ''' first element when Spoint is IntPtr.Zero. Back = -1 draws in RGB(255,255,255) and any other
    ''' value in RGB(255,0,0). It returns without drawing when SeekCatchdata has fewer than two
    ''' slots, since slot 1 holds the record.
    ''' </summary>
    Public Sub DrawStart(ByVal Spoint As IntPtr, Optional ByRef Back As Short = 0)
        Dim Lpstart As IntPtr
        Dim Col As Integer

        If SeekCatchdata.Length < 2 Then Exit Sub
        GetMim2(E_Mindata, SeekCatchdata(1))
        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0
        ' IntPtr.Zero is the caller's way to ask for the chain's first element.
        If Spoint.Equals(IntPtr.Zero) Then
            Lpstart = E_Mindata.Lpstart
        Else
            Lpstart = Spoint
        End If
        If Back = -1 Then
            Col = RGB(255, 255, 255)
        Else
            Col = RGB(255, 0, 0)
        End If
        ' Mread4 is run after loading, before the type test picks the drawing helper.
        GetEle(Databuff1, Lpstart, Marshal.SizeOf(GetType(DataElement)))
        Dataread2.Mread4(debug_m.Eizumenid, M_main.SsRitu)
        If Databuff1.uiType = 1 Then
            DPline(Col)
        ElseIf Databuff1.uiType = 2 Then
            DpArc(Col)
        ElseIf Databuff1.uiType = 3 Then
            DpCircle(Col)
        End If
        Lpstart = Databuff1.Lpafter

    End Sub

    ''' <summary>
    ''' Handles a click while editing: PickMim converts the click and lets CheckCatchAdress act on
    ''' the hit. For flag 15, once the collected count equals the record's element count, the user
    ''' is asked to confirm; Yes applies the copies through Edit_Exe and No discards them through
    ''' Catch_Shokika. Flag 18 always asks, then rotates the start with Edit_ExeStart or cancels.
    ''' </summary>
    Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)

        Dim back As Short
        Dim Msgstr As String

        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0
        If PickMim(DownX, DownY, Shift) Then
            If EDrawObj.H_flag = 15 Then '―――方向切断点変更――――――――――――――――――――――
                ' ShapeID was just refreshed by PickMim, so this compares against the current
                ' element count; with fewer copies collected, the click only adds to the buffer.
                If SetPointerEleCount = ShapeID Then

                    Msgstr = My.Resources.str1160  '-----切断方向の変更がありません-----
                    back = MsgBox(Msgstr, MsgBoxStyle.YesNo)
                    ' Any answer other than Yes or No leaves the collected state untouched.
                    If back = MsgBoxResult.No Then
                        Catch_Shokika()
                        Exit Sub
                    ElseIf back = MsgBoxResult.Yes Then
                        Edit_Exe()
                        Exit Sub
                    End If
                End If
            ElseIf EDrawObj.H_flag = 16 Then '―――開始点変更――――――――――――――――――――
            ElseIf EDrawObj.H_flag = 17 Then '―――終点点変更――――――――――――――――――――
            ElseIf EDrawObj.H_flag = 18 Then
                Msgstr = My.Resources.str1161 '-----開始点の変更を行いますか-----
                back = MsgBox(Msgstr, MsgBoxStyle.YesNo)
                If back = MsgBoxResult.No Then
                    Catch_Shokika()
                    Exit Sub
                ElseIf back = MsgBoxResult.Yes Then
                    Edit_ExeStart()
                    Exit Sub
                End If

            End If

        End If

    End Sub

    Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)

    End Sub

    '---------------------------------------------------------------
    '機能：中止ルーチン
    '---------------------------------------------------------------
    Public Sub Catch_Shokika()
        ' Cancels or finishes an edit: it covers the marks drawn during picking, then clears
        ' SetPointerEle and asks DataEdit to reset. For flags 16 and 21 it redraws every element
        ' and every picked element in RGB(255,255,255); for other flags it redraws the start marks
        ' in that colour. When SeekCatchdata has fewer than two slots in the 16/21 case it returns
        ' before any reset.
        Dim i As Short

        If EDrawObj.H_flag = 16 Or EDrawObj.H_flag = 21 Then

            If SeekCatchdata.Length < 2 Then Exit Sub
            GetMim2(E_Mindata, SeekCatchdata(1))
            ShapeID = E_Mindata.uiCount
            Dim Lpoint As IntPtr
            Dim KX1, KY1 As Single
            Lpoint = E_Mindata.Lpstart

            ' First pass repaints each element's normal mark in RGB(255,255,255), with the centre
            ' circle added for flag 21.
            For i = 1 To ShapeID
                debug_m.GetEle2(Databuff1, Lpoint)
                If Databuff1.uiType = 1 Then
                    DPline(16777215)
                    If EDrawObj.H_flag = 21 Then
                        CenterPoint(16777215)
                    End If
                ElseIf Databuff1.uiType = 2 Then
                    DpArc(16777215)
                ElseIf Databuff1.uiType = 3 Then
                    DpCircle(16777215)
                End If
                Lpoint = Databuff1.Lpafter
            Next i

            ' Second pass repaints each picked element in its reversed form for flag 16, matching
            ' what HoukouCheck drew; cleared slots holding IntPtr.Zero are skipped. The reversal
            ' stays in Databuff1 and is never written back.
            For i = 1 To SetPointerEleCount
                If Not SetPointerEle(i).Equals(IntPtr.Zero) Then
                    debug_m.GetEle2(Databuff1, SetPointerEle(i))
                    If Databuff1.uiType = 1 Then
                        ' For flag 21 segments are repainted without swapping, and arcs and
                        ' circles are not repainted, since DivisionCheck only marks segments.
                        If EDrawObj.H_flag = 16 Then    '複数方向
                            KX1 = Databuff1.X1
                            KY1 = Databuff1.Y1
                            Databuff1.X1 = Databuff1.X2
                            Databuff1.Y1 = Databuff1.Y2
                            Databuff1.X2 = KX1
                            Databuff1.Y2 = KY1
                        End If
                        DPline(16777215)
                        If EDrawObj.H_flag = 21 Then
                            CenterPoint(16777215)
                        End If
                    ElseIf Databuff1.uiType = 2 Then
                        If EDrawObj.H_flag = 16 Then    '複数方向
                            ArcChange()
                            DpArc(16777215)
                        End If
                    ElseIf Databuff1.uiType = 3 Then
                        If EDrawObj.H_flag = 16 Then    '複数方向
                            If Databuff1.TextIndex <> 0 Then
                                Databuff1.TextIndex = 0
                            Else
                                Databuff1.TextIndex = 1
                            End If
                            DpCircle(16777215)
                        End If
                    End If
                End If
            Next i

        Else
            ' A single picked start lives in slot 1, so it is repainted along with the first
            ' element.
            If UBound(SetPointerEle) = 1 Then
                DrawStart(SetPointerEle(1), -1)
            End If
            DrawStart(IntPtr.Zero, -1)
        End If
        '-----------------------------------------
        YaRedraw = 1 '再描画フラグセット
        ' Reset for the next edit: the count goes to 0 and the array back to its placeholder slot
        ' 0, so SetPointerEle(1) is invalid until the next pick.
        SetPointerEleCount = 0
        ReDim Preserve SetPointerEle(0)
        DataEdit.Catch_Shokika()
    End Sub

    ''' <summary>
    ''' Writes the copies gathered in SetPointerElebuff over the elements of the first selected
    ''' record, keeping each stored element's own Lpafter and LpBefore so the chain links stay
    ''' intact while the contents change. UndoSet(2) runs first so the change can be undone, and
    ''' Catch_Shokika ends the edit.
    ''' </summary>
    Private Sub Edit_Exe()
        UndoLayerFlag = False
        Dim TrMsg As String

        Dim Kaisu, iMCount As Short
        Dim iPntAftData, ipntBefData As IntPtr
        Dim iSSPNoonCut As Integer

        UndoSet(2)

        iSSPNoonCut = 0
        GetMim2(E_Mindata, SeekCatchdata(1))
        iMCount = E_Mindata.uiCount
        Dim ipoint2 As IntPtr
        ipoint2 = E_Mindata.Lpstart

        For Kaisu = 1 To iMCount
            GetEle2(Databuff1, ipoint2)
            ' Buffer index with rotation. Example: 4 elements and NocutDatacount 2 give indexes 3
            ' and 4; reaching 4 zeroes both values, so the next elements take 1 and 2, and the
            ' elements receive copies 3, 4, 1, 2. With NocutDatacount 0 the indexes are 1, 2, 3,
            ' 4.
            If NocutDatacount Then
                iSSPNoonCut = Kaisu + NocutDatacount
            Else
                iSSPNoonCut = iSSPNoonCut + 1
            End If

            ' The links are read from the stored element before Databuff1 is replaced by the copy,
            ' whose own links may point elsewhere.
            iPntAftData = Databuff1.Lpafter
            ipntBefData = Databuff1.LpBefore
            Databuff1 = SetPointerElebuff(iSSPNoonCut)
            Databuff1.Lpafter = iPntAftData
            Databuff1.LpBefore = ipntBefData
            ' The walk continues from the saved Lpafter rather than the copy's, so the original
            ' chain order drives the loop.
            SetEle(ipoint2, Databuff1, Marshal.SizeOf(GetType(DataElement)))

            If iSSPNoonCut = iMCount Then
                iSSPNoonCut = 0
                NocutDatacount = 0
            End If
            ipoint2 = iPntAftData

        Next Kaisu
        Catch_Shokika()

    End Sub


    ''' <summary>
    ''' Applies the direction edits made with flag 16. It repaints all marks in RGB(255,255,255) and
    ''' writes each segment's UiVCut from its CutDir. It then reverses every picked element and
    ''' writes it back: segments by swapping endpoints, arcs by ArcChange, circles by toggling
    ''' TextIndex. The UiVCut pass runs before the reversal pass, so the reversal rereads each
    ''' segment with its new flag and both changes persist.
    ''' </summary>
    Private Sub Edit_ExeH()
        UndoLayerFlag = False
        Dim Kaisu, Kaisu2, iMCount As Short
        Dim ipoint2 As IntPtr
        Dim StrMSG As String
        Dim KX1, KY1 As Single
        UndoSet(2)
        GetMim2(E_Mindata, SeekCatchdata(1))
        iMCount = E_Mindata.uiCount
        ipoint2 = E_Mindata.Lpstart

        For Kaisu = 1 To iMCount
            GetEle2(Databuff1, ipoint2)
            If Databuff1.uiType = 1 Then
                DPline(16777215)
            ElseIf Databuff1.uiType = 2 Then
                DpArc(16777215)
            ElseIf Databuff1.uiType = 3 Then
                DpCircle(16777215)
            End If
            ipoint2 = Databuff1.Lpafter
        Next Kaisu

        ipoint2 = E_Mindata.Lpstart
        ' Kaisu indexes SetDirectionData in the same chain order DrawPointer used; a chain changed
        ' in between would pair the wrong entries.
        For Kaisu = 1 To iMCount
            GetEle2(Databuff1, ipoint2)
            If Databuff1.uiType = 1 Then
                ' CutDir 0 or 1 gives UiVCut 0 and 2 or 3 gives UiVCut 1; the write goes to the
                ' stored EleID, which in chain order matches ipoint2.
                If SetDirectionData(Kaisu).CutDir = 0 Then
                    Databuff1.UiVCut = 0
                ElseIf SetDirectionData(Kaisu).CutDir = 1 Then
                    Databuff1.UiVCut = 0
                ElseIf SetDirectionData(Kaisu).CutDir = 2 Then
                    Databuff1.UiVCut = 1
                ElseIf SetDirectionData(Kaisu).CutDir = 3 Then
                    Databuff1.UiVCut = 1
                End If
                SetEle(SetDirectionData(Kaisu).EleID, Databuff1, Marshal.SizeOf(GetType(DataElement)))
            End If
            ipoint2 = Databuff1.Lpafter
        Next Kaisu

        ' Cleared slots holding IntPtr.Zero are skipped, so elements the user toggled twice are
        ' not reversed.
        For Kaisu = 1 To SetPointerEleCount
            If Not SetPointerEle(Kaisu).Equals(IntPtr.Zero) Then
                GetEle2(Databuff1, SetPointerEle(Kaisu))
                If Databuff1.uiType = 1 Then
                    KX1 = Databuff1.X1
                    KY1 = Databuff1.Y1
                    '始点終点を変換
                    Databuff1.X1 = Databuff1.X2
                    Databuff1.Y1 = Databuff1.Y2
                    Databuff1.X2 = KX1
                    Databuff1.Y2 = KY1
                    DPline(16777215)
                    ' SetEle keeps the reversed geometry; without it only the screen would change.
                    SetEle(SetPointerEle(Kaisu), Databuff1, Marshal.SizeOf(GetType(DataElement)))
                ElseIf Databuff1.uiType = 2 Then
                    '円弧データ変換
                    ArcChange()
                    DpArc(16777215)
                    SetEle(SetPointerEle(Kaisu), Databuff1, Marshal.SizeOf(GetType(DataElement)))
                ElseIf Databuff1.uiType = 3 Then
                    If Databuff1.TextIndex <> 0 Then
                        Databuff1.TextIndex = 0
                    Else
                        Databuff1.TextIndex = 1
                    End If
                    DpCircle(16777215)
                    SetEle(SetPointerEle(Kaisu), Databuff1, Marshal.SizeOf(GetType(DataElement)))
                End If
            End If
        Next Kaisu

        YaRedraw = 1 '再描画フラグセット
        ' Zeroing the count here makes the picked-element pass in Catch_Shokika run no iterations.
        SetPointerEleCount = 0
        Catch_Shokika()
    End Sub

    ''' <summary>
    ''' Splits every picked segment in two and inserts the new piece after the original. The split
    ''' point is the midpoint unless DivisionCutFlag is set and the segment is longer than
    ''' DivisionCutValue. Both pieces end at the split point as X2, and the record's element count
    ''' grows by one per split and is written back with SetMim.
    ''' </summary>
    Private Sub Divide_Line()

        Dim KX1, KY1, PX, PY As Single
        Dim iRet As Single
        Dim Kaisu, iMCount As Short

        Dim stmem1Buff As DataElement
        stmem1Buff = New DataElement
        stmem1Buff.Initialize()

        UndoLayerFlag = False
        Dim ipoint2 As IntPtr
        Dim StrMSG As String

        UndoSet(2)

        GetMim2(E_Mindata, SeekCatchdata(1))
        iMCount = E_Mindata.uiCount
        ipoint2 = E_Mindata.Lpstart

        ' Covers the marks of all segments before the geometry changes, because the old marks
        ' could not be located afterwards.
        For Kaisu = 1 To iMCount
            GetEle2(Databuff1, ipoint2)
            If Databuff1.uiType = 1 Then
                DPline(16777215)
            End If
            ipoint2 = Databuff1.Lpafter
        Next Kaisu

        For Kaisu = 1 To SetPointerEleCount
            If Not SetPointerEle(Kaisu).Equals(IntPtr.Zero) Then
                GetEle2(Databuff1, SetPointerEle(Kaisu))
                If Databuff1.uiType = 1 Then
                    DPline(16777215)
                    CenterPoint(16777215)
                    If INIFileData.Other.DivisionCutFlag Then
                        KX1 = Databuff1.X1 - Databuff1.X2
                        KY1 = Databuff1.Y1 - Databuff1.Y2
                        iRet = Math.Sqrt((KX1 ^ 2) + (KY1 ^ 2))
                        ' Example: X1 = (100,0), X2 = (0,0) and DivisionCutValue 30 give length
                        ' 100 > 30, so K becomes (30,0) and P = (30,0), a point 30 from X2. A
                        ' value of 100 or more gives the midpoint (50,0).
                        If iRet <= INIFileData.Other.DivisionCutValue Then
                            PX = (Databuff1.X1 + Databuff1.X2) / 2
                            PY = (Databuff1.Y1 + Databuff1.Y2) / 2
                        Else
                            KX1 = INIFileData.Other.DivisionCutValue * KX1 / iRet
                            KY1 = INIFileData.Other.DivisionCutValue * KY1 / iRet
                            PX = (Databuff1.X2) + KX1
                            PY = (Databuff1.Y2) + KY1
                        End If
                    Else
                        PX = (Databuff1.X1 + Databuff1.X2) / 2
                        PY = (Databuff1.Y1 + Databuff1.Y2) / 2
                    End If
                    ' The new piece starts from a copy of the original, keeping its layer and
                    ' flags, and runs from the old X2 (now its X1) to P.
                    stmem1Buff = Databuff1
                    stmem1Buff.X2 = PX
                    stmem1Buff.Y2 = PY
                    stmem1Buff.X1 = Databuff1.X2
                    stmem1Buff.Y1 = Databuff1.Y2

                    ' The original keeps its X1 and now ends at P, so together the two pieces
                    ' cover the old span.
                    Databuff1.X2 = PX
                    Databuff1.Y2 = PY
                    SetEle(SetPointerEle(Kaisu), Databuff1, Marshal.SizeOf(GetType(DataElement)))
                    InsertElement(Etmemory(debug_m.Eizumenid), SetPointerEle(Kaisu), stmem1Buff)
                    ' Counted in the in-memory record only; the SetMim after the loop stores the
                    ' total.
                    E_Mindata.uiCount = E_Mindata.uiCount + 1
                End If
            End If
        Next Kaisu

        SetMim(SeekCatchdata(1), E_Mindata, Marshal.SizeOf(GetType(m_MinData)))

        YaRedraw = 1 '再描画フラグセット
        SetPointerEleCount = 0
        Catch_Shokika()

    End Sub

    ''' <summary>
    ''' Breaks every selected record into new records, then hooks them after the last record of the
    ''' group with uiGroupID 0 and deletes the selected originals. The new records point at the
    ''' existing elements rather than copies. Elements of types 6 and 5 form one record from an
    ''' opening type 6 through the closing type 6, type 7 is skipped, and any other type gets a
    ''' record of its own. Auto grouping is switched off during the work and restored on every exit.
    ''' </summary>
    Public Sub Edit_ExeExp()
        Dim i As Short
        Dim Kaisu As Short
        Dim Count As Integer
        Dim iMCount As Short
        Dim iPntAftData As IntPtr

        Dim iPntNOA, iPntBOC As IntPtr
        Dim iPntMIM As IntPtr
        Dim iRet As Boolean
        Dim iRectFind As Boolean
        Dim iELECount As Integer
        Dim iPntELETop As IntPtr
        Dim iFirstNOA As IntPtr
        Dim iFirstRect As Boolean = False
        Dim iFirstELETop As IntPtr
        Dim iNewELECount As Integer
        Dim TrMsg As String
        Dim iBounds As FloatRect
        Dim bRet As Boolean
        Dim iPntPrev2 As IntPtr
        Dim iPntLayerID As IntPtr
        Dim iLP As M_Layer
        Dim iGroup As M_GroupData
        Dim iAutoGroup2 As Byte

        Dim P4 As IntPtr
        Dim iMim As M_MinData

        Dim stmemBuff As M_MinData
        Dim stmem1Buff As DataElement
        Dim stmem2Buff As DataElement
        Dim iMimBuff As M_MinData
        Dim InsCount As Integer

        Count = 0
        UndoLayerFlag = False
        UndoSet(2)
        ' Stops before any change when DataEdit reports the selection cannot be processed; the
        ' auto-group flags are not yet touched at that point.
        If DataEdit.SeekData_Memory() = False Then Exit Sub

        '自動グループを０にしておかないとグループが作成されてしまう。
        If HPGLJIKKOU Then
            iAutoGroup2 = jele3(debug_m.Eizumenid).AutoGroup2
            jele3(debug_m.Eizumenid).AutoGroup2 = 0
        Else
            iAutoGroup2 = jele3(debug_m.Eizumenid).AutoGroup
            jele3(debug_m.Eizumenid).AutoGroup = 0
        End If

        stmem2Buff.Initialize()
        stmem1Buff.Initialize()
        iMimBuff.Initialize()

        InsCount = 0
        ' Slot 0 of SeekCatchdata is not a record; records are read from index 1.
        For Kaisu = 1 To UBound(SeekCatchdata)
            GetMim2(iMimBuff, SeekCatchdata(Kaisu))
            iMCount = iMimBuff.uiCount
            iPntAftData = iMimBuff.Lpstart
            '#########メモリーフル確認
            If Etmemory(debug_m.Eizumenid).Noa.Increment(iMCount * Marshal.SizeOf(GetType(DataElement)) * 2).CompareTo(Etmemory(debug_m.Eizumenid).Bom) > 0 Then

                ' Space check: it needs room for twice the record's element size beyond Noa before
                ' Bom. On shortage GerBage runs and the check repeats, and either outcome shows a
                ' message, cancels the picks, calls GerBageAfter with the saved Som, restores auto
                ' grouping and leaves, so a shortage never edits anything.
                iPntPrev2 = Etmemory(debug_m.Eizumenid).Som

                GerBage()
                If Etmemory(debug_m.Eizumenid).Noa.Increment(iMCount * Marshal.SizeOf(GetType(DataElement)) * 2).CompareTo(Etmemory(debug_m.Eizumenid).Bom) > 0 Then

                    TrMsg = My.Resources.str1080
                    'メモリー不足の為、データーをセーブして下さい。
                    MsgBox(TrMsg)
                Else

                    TrMsg = My.Resources.str1162
                    ' メモリー不足の為、これ以上データーの入力が出来ません。
                    MsgBox(TrMsg)

                End If
                SetPointerEleCount = 0
                Catch_Shokika()
                GerBageAfter(iPntPrev2)

                If HPGLJIKKOU Then
                    jele3(debug_m.Eizumenid).AutoGroup2 = iAutoGroup2
                Else
                    jele3(debug_m.Eizumenid).AutoGroup = iAutoGroup2
                End If
                Exit Sub
            End If


            iRet = False
            iFirstELETop = IntPtr.Zero
            iPntELETop = iPntAftData

            iPntNOA = Etmemory(debug_m.Eizumenid).Noa
            iPntBOC = Etmemory(debug_m.Eizumenid).Boc
            ' New records are laid out back to back from Noa: each takes sizeof(M_MinData) bytes,
            ' and iPntELETop is the address where the next one will go.
            iPntELETop = iPntNOA.Increment(Marshal.SizeOf(GetType(M_MinData)))

            iRectFind = False
            iELECount = 0
            For i = 1 To iMCount
                GetEle2(stmem1Buff, iPntAftData)
                ' The first type 6 opens a run and remembers its address; the second closes it,
                ' counting itself, and sets iRet so a record is emitted with iNewELECount
                ' elements. Example: 6, 5, 5, 6 gives one record of 4 elements starting at the
                ' first 6.
                If stmem1Buff.uiType = 6 Then
                    If iRectFind = False Then
                        iRectFind = True
                        iELECount = iELECount + 1

                        iFirstELETop = iPntAftData
                    Else
                        iRet = True
                        iELECount = iELECount + 1
                        iNewELECount = iELECount
                        iRectFind = False
                        iELECount = 0
                    End If
                ElseIf stmem1Buff.uiType = 5 Then

                    iELECount = iELECount + 1
                ElseIf stmem1Buff.uiType = 7 Then
                Else
                    ' Any type other than 5, 6 or 7 becomes a one-element record at once.
                    iRet = True
                    iNewELECount = 1
                    iFirstELETop = iPntAftData
                End If
                If iRet = True Then
                    stmemBuff.Initialize()
                    GetEle2(stmem2Buff, iFirstELETop)
                    ' Bounds for the new record come from its elements, starting at iFirstELETop
                    ' and spanning iNewELECount of them.
                    bRet = GetElementBound(iBounds, stmem2Buff, iNewELECount)
                    GetLayerPtrFromLayerID(iMimBuff.uiLayerID, debug_m.Eizumenid, iPntLayerID)
                    getLastMimPtrFromLayerPtr(iPntLayerID, debug_m.Eizumenid, iPntPrev2)
                    stmemBuff.Bounds = iBounds
                    stmemBuff.uiGroupID = 0
                    stmemBuff.uiLayerID = iMimBuff.uiLayerID
                    stmemBuff.uiCount = iNewELECount
                    stmemBuff.OrderChanged = iMimBuff.OrderChanged
                    stmemBuff.Reserve2 = iMimBuff.Reserve2
                    stmemBuff.Reserve(0) = iMimBuff.Reserve(0)
                    stmemBuff.Reserve(1) = iMimBuff.Reserve(1)
                    stmemBuff.Reserve(2) = iMimBuff.Reserve(2)
                    ' Lpstart points at the existing element, LpBefore at the previous new record
                    ' (Boc for the first), and Lpafter at the next slot, so consecutive new
                    ' records are chained in creation order.
                    stmemBuff.Lpstart = iFirstELETop
                    stmemBuff.LpBefore = iPntBOC
                    stmemBuff.Lpafter = iPntELETop

                    ' Per-layer chain: the new record is appended after the layer's current last
                    ' record, and the block below links that record forward to it.
                    stmemBuff.lpLayerPrev = iPntPrev2
                    stmemBuff.lpLayerNext = IntPtr.Zero

                    SetMim(iPntNOA, stmemBuff, Marshal.SizeOf(GetType(M_MinData)))
                    ' cID and the layer's dataCount rise once for each record created.
                    Etmemory(debug_m.Eizumenid).cID = Etmemory(debug_m.Eizumenid).cID + 1
                    GetLayerWrapper(iLP, iPntLayerID)
                    iLP.dataCount = iLP.dataCount + 1
                    SetLayerWrapper(iPntLayerID, iLP)
                    If Not iPntPrev2.Equals(IntPtr.Zero) Then
                        GetMim2(iMim, iPntPrev2)
                        iMim.lpLayerNext = iPntNOA
                        SetMimWrapper(iPntPrev2, iMim)

                    End If
                    ' iFirstNOA keeps the first new record so it can later be hooked onto the
                    ' group chain.
                    If InsCount = 0 Then
                        iFirstNOA = iPntNOA
                    End If
                    InsCount = InsCount + 1 ' 追加３／２３
                    ' Advance: this record becomes the previous one and the next slot becomes the
                    ' write position.
                    iPntBOC = iPntNOA
                    iPntNOA = iPntELETop
                    iPntELETop = iPntNOA.Increment(Marshal.SizeOf(GetType(M_MinData)))
                    iNewELECount = 0
                    iFirstELETop = IntPtr.Zero
                    iRet = False

                End If
                iPntAftData = stmem1Buff.Lpafter
            Next
            ' Noa and Boc move only when records were written for this source record, so later
            ' records and later allocations start after them.
            If iPntNOA <> Etmemory(debug_m.Eizumenid).Noa Then
                Etmemory(debug_m.Eizumenid).Noa = iPntNOA
                Etmemory(debug_m.Eizumenid).Boc = iPntBOC
            End If
        Next Kaisu
        '-----------------------------------------
        '-----------------------------------------
        '  3 / 23 グループが終わってない時の対処方法
        '  最後のミムのグループIDが０の時、グループ終了ミムが見つかっていない。
        '  全ミム検索開示

        If InsCount Then
            ' Finds the first group whose uiGroupID is 0 by walking Lpafter from Sog; the new
            ' records are appended to that group.
            P4 = Etmemory(debug_m.Eizumenid).Sog
            Do
                If P4.Equals(IntPtr.Zero) Then Exit Do
                GetGroup2(iGroup, P4)
                If iGroup.uiGroupID = 0 Then
                    Exit Do
                Else
                    P4 = iGroup.Lpafter
                End If
            Loop
            Dim piBuffStart = iGroup.Lpstart
            GetMim2(iMimBuff, piBuffStart)

            ' Walks uiCount-1 steps to the group's last record, stopping early if a Lpafter is
            ' IntPtr.Zero.
            For i = 1 To iGroup.uiCount - 1
                If IntPtr.Equals(iMimBuff.Lpafter, IntPtr.Zero) Then Exit For
                piBuffStart = iMimBuff.Lpafter
                GetMim2(iMimBuff, piBuffStart)
            Next
            ' Splices the new records in: the last old record points forward to the first new one,
            ' and the group count grows by InsCount.
            iMimBuff.Lpafter = iFirstNOA
            SetMim(piBuffStart, iMimBuff, Marshal.SizeOf(GetType(M_MinData)))
            iGroup.uiCount = iGroup.uiCount + InsCount
            SetGroup(P4, iGroup, Marshal.SizeOf(GetType(M_GroupData)))

            GetMim2(stmemBuff, iFirstNOA)
            stmemBuff.LpBefore = piBuffStart
            SetMim(iFirstNOA, stmemBuff, Marshal.SizeOf(GetType(M_MinData)))

            ' iPntBOC now holds the last new record, whose Lpafter is cleared so the chain ends
            ' there.
            GetMim2(stmemBuff, iPntBOC)
            stmemBuff.Lpafter = IntPtr.Zero
            SetMim(iPntBOC, stmemBuff, Marshal.SizeOf(GetType(M_MinData)))
            Dim nPara(0) As IntPtr
            ' The selected originals are unlinked from their layers before DeleteData removes
            ' them, since their elements now belong to the new records.
            deleteSelectDataSetLayerLink(debug_m.Eizumenid, SeekCatchdata, nPara)
            Dim idata As M_MinData
            Dim iLayerID As Short
            Dim iEleIndex As Short
            Dim ipData As IntPtr
            Dim ipPnt As IntPtr
            Dim iLayer As DataElement
            ipPnt = iFirstNOA

            ' Every element of each new record takes that record's uiLayerID, walking InsCount
            ' records from iFirstNOA.
            For iLayerID = 1 To InsCount
                GetMim2(idata, ipPnt)
                ipData = idata.Lpstart
                For iEleIndex = 1 To idata.uiCount
                    GetEle2(iLayer, ipData)
                    iLayer.uiLayerID = idata.uiLayerID
                    SetElementWrapper(ipData, iLayer)
                    ipData = iLayer.Lpafter
                Next
                ipPnt = idata.Lpafter
            Next

            DeleteData(Etmemory(debug_m.Eizumenid), DataEdit.M_Hdc, IntPtr.Zero, CShort(SeekCount), 0)
        End If
        '-----------------------------------------

        If HPGLJIKKOU Then
            jele3(debug_m.Eizumenid).AutoGroup2 = iAutoGroup2
        Else
            jele3(debug_m.Eizumenid).AutoGroup = iAutoGroup2
        End If
        Catch_Shokika()

    End Sub

    ''' <summary>
    ''' Makes the picked element SetPointerEle(1) the first element of the first selected record by
    ''' rotating element contents, not links. It first covers the start marks, switches off auto
    ''' grouping and runs the same space check and exit path as Edit_ExeExp. Example: elements A B C
    ''' D E with C picked are stored back as C D E A B at the five existing addresses.
    ''' </summary>
    Public Sub Edit_ExeStart()
        UndoLayerFlag = False
        Dim Kaisu, imcount, ss As Short
        Dim ipoint2, iNOA As IntPtr
        Dim iAutoGroup2 As Byte
        Dim EleBuff() As DataElement
        Dim iCount As Short
        Dim iPntAftData As IntPtr
        UndoSet(2)

        ' Covers the picked start mark and the current first element's mark before the contents
        ' move.
        If UBound(SetPointerEle) = 1 Then
            DrawStart(SetPointerEle(1), -1)
        End If
        DrawStart(IntPtr.Zero, -1)

        If HPGLJIKKOU Then
            iAutoGroup2 = jele3(debug_m.Eizumenid).AutoGroup2
            jele3(debug_m.Eizumenid).AutoGroup2 = 0
        Else
            iAutoGroup2 = jele3(debug_m.Eizumenid).AutoGroup
            jele3(debug_m.Eizumenid).AutoGroup = 0
        End If

        GetMim2(E_Mindata, SeekCatchdata(1))

        iCount = E_Mindata.uiCount
        ' EleBuff uses indexes 1..iCount; slot 0 stays empty.
        ReDim Preserve EleBuff(iCount)

        ipoint2 = E_Mindata.Lpstart
        iNOA = Etmemory(debug_m.Eizumenid).Noa
        If Etmemory(debug_m.Eizumenid).Noa.Increment(iCount * Marshal.SizeOf(GetType(DataElement)) * 2).CompareTo(Etmemory(debug_m.Eizumenid).Bom) > 0 Then
            Dim TrMsg As String, iPnt As IntPtr
            iPnt = Etmemory(debug_m.Eizumenid).Som
            GerBage()
            'ﾃﾞｰﾀをセーブして下さい
            If Etmemory(debug_m.Eizumenid).Noa.Increment(iCount * Marshal.SizeOf(GetType(DataElement)) * 2).CompareTo(Etmemory(debug_m.Eizumenid).Bom) > 0 Then

                TrMsg = My.Resources.str1080
                'メモリー不足の為、データーをセーブして下さい。
                MsgBox(TrMsg)
            Else
                'ﾒﾓﾘの余裕が足りません。
                TrMsg = My.Resources.str1163
                'メモリー不足の為、これ以上データーの入力が出来ません。
                MsgBox(TrMsg)

            End If

            SetPointerEleCount = 0
            Catch_Shokika()
            GerBageAfter(iPnt)
            If HPGLJIKKOU Then
                jele3(debug_m.Eizumenid).AutoGroup2 = iAutoGroup2
            Else
                jele3(debug_m.Eizumenid).AutoGroup = iAutoGroup2
            End If
            Exit Sub
        End If

        ss = 1
        ' Finds the picked element's position imcount; on exit ipoint2 still points at it, which
        ' the next loop relies on.
        For Kaisu = 1 To iCount
            If ipoint2.Equals(SetPointerEle(1)) Then
                imcount = Kaisu
                Exit For
            End If
            GetEle2(Databuff1, ipoint2)
            ipoint2 = Databuff1.Lpafter
        Next Kaisu
        ' Copies from the picked element to the end of the chain into EleBuff, then the elements
        ' before it follow.
        For Kaisu = imcount To iCount
            GetEle2(Databuff1, ipoint2)
            EleBuff(ss) = Databuff1
            ipoint2 = Databuff1.Lpafter
            ss = ss + 1
        Next Kaisu
        ipoint2 = E_Mindata.Lpstart
        For Kaisu = 1 To imcount - 1
            GetEle2(Databuff1, ipoint2)
            EleBuff(ss) = Databuff1
            ipoint2 = Databuff1.Lpafter
            ' A chain ending in IntPtr.Zero restarts at the first element, so the walk never reads
            ' a null address.
            If ipoint2.Equals(IntPtr.Zero) = True Then
                ipoint2 = E_Mindata.Lpstart
            End If
            ss = ss + 1
        Next Kaisu
        ipoint2 = E_Mindata.Lpstart
        ' Writes EleBuff back in address order, giving each slot its own existing links so the
        ' chain order of addresses is unchanged.
        For Kaisu = 1 To iCount
            GetEle2(Databuff1, ipoint2)
            EleBuff(Kaisu).Lpafter = Databuff1.Lpafter
            EleBuff(Kaisu).LpBefore = Databuff1.LpBefore
            SetEle(ipoint2, EleBuff(Kaisu), Marshal.SizeOf(GetType(DataElement)))
            ipoint2 = Databuff1.Lpafter
        Next Kaisu
        SetPointerEleCount = 0

        If HPGLJIKKOU Then
            jele3(debug_m.Eizumenid).AutoGroup2 = iAutoGroup2
        Else
            jele3(debug_m.Eizumenid).AutoGroup = iAutoGroup2
        End If
        Catch_Shokika()
    End Sub
    ''' <summary>
    ''' Handles a flag-16 click on an element. It first advances the element's CutDir: 0 to 1, 1 to
    ''' 2 when the layer allows VCut and to 0 otherwise, 2 to 3, and 3 to 0. It then toggles the
    ''' element in SetPointerEle, redrawing its mark reversed when picked and normal when released.
    ''' Starting from the 0 or 2 set by DrawPointer, and while the layer check returns 0, an odd
    ''' CutDir coincides with the element being picked.
    ''' </summary>
    Private Function HoukouCheck(ByVal HAdres As IntPtr) As Boolean

        Dim KX1, KY1 As Single
        Dim iPNTout, iPnt5 As Short
        Dim tmpUiVcut As Short

        ' The loop bound is uiCount from the last GetMim2, so SetDirectionData must have at least
        ' that many entries.
        For iCount As Short = 1 To E_Mindata.uiCount
            If HAdres.Equals(SetDirectionData(iCount).EleID) Then
                If SetDirectionData(iCount).CutDir = 0 Then
                    SetDirectionData(iCount).CutDir = 1

                    Databuff1.UiVCut = 0
                    tmpUiVcut = 0
                ElseIf SetDirectionData(iCount).CutDir = 1 Then

                    ' When CheckLayerDataExists is not 0, CutDir stays 1 and tmpUiVcut stays 0.
                    If CheckLayerDataExists(debug_m.Eizumenid) = 0 Then
                        If IsVCutConditionFromLayerID(debug_m.layerTableData(debug_m.Eizumenid), Databuff1.uiLayerID) = True Then
                            SetDirectionData(iCount).CutDir = 2
                            Databuff1.UiVCut = 1
                            tmpUiVcut = 1
                        Else
                            SetDirectionData(iCount).CutDir = 0
                            Databuff1.UiVCut = 0
                            tmpUiVcut = 0
                        End If
                    End If
                ElseIf SetDirectionData(iCount).CutDir = 2 Then
                    SetDirectionData(iCount).CutDir = 3
                    Databuff1.UiVCut = 1
                    tmpUiVcut = 1
                ElseIf SetDirectionData(iCount).CutDir = 3 Then
                    SetDirectionData(iCount).CutDir = 0
                    Databuff1.UiVCut = 0
                    tmpUiVcut = 0
                End If
            End If
        Next iCount

        ' Second pass over the picked slots: a match releases the element, an empty slot is
        ' remembered for reuse, and any other slot reloads the clicked element with its new flag.
        For Kaisu As Short = 1 To UBound(SetPointerEle)
            If HAdres.Equals(SetPointerEle(Kaisu)) Then
                If Databuff1.uiType = 1 Then
                    ' Release: draws the reversed mark in RGB(255,0,0), swaps back, draws the
                    ' normal mark in RGB(255,255,255), clears the slot and returns.
                    DPline(255)
                    KX1 = Databuff1.X1
                    KY1 = Databuff1.Y1

                    Databuff1.X1 = Databuff1.X2
                    Databuff1.Y1 = Databuff1.Y2
                    Databuff1.X2 = KX1
                    Databuff1.Y2 = KY1
                    DPline(16777215)

                    SetPointerEle(Kaisu) = IntPtr.Zero
                    Exit Function

                ElseIf Databuff1.uiType = 2 Then
                    DpArc(255)
                    ArcChange()
                    DpArc(16777215)
                    SetPointerEle(Kaisu) = IntPtr.Zero
                    Exit Function
                ElseIf Databuff1.uiType = 3 Then

                    DpCircle(255)
                    If Databuff1.TextIndex <> 0 Then
                        Databuff1.TextIndex = 0
                    Else
                        Databuff1.TextIndex = 1
                    End If
                    DpCircle(16777215)
                    SetPointerEle(Kaisu) = IntPtr.Zero
                    Exit Function
                End If
            ElseIf SetPointerEle(Kaisu).Equals(IntPtr.Zero) Then
                ' iPnt5 ends as the last empty slot seen; slot 0 is never visited, so 0 means
                ' none.
                iPnt5 = Kaisu '空きポイント
            Else
                GetEle2(Databuff1, HAdres)
                Databuff1.UiVCut = tmpUiVcut
                ' A clicked element whose layer is not output is neither picked nor drawn.
                If CheckLayerOutputFromLayerID(Databuff1.uiLayerID, debug_m.layerTableData(debug_m.Eizumenid)) = False Then Exit Function
            End If
        Next Kaisu

        ' A freed slot is reused before the array grows, so slots of released elements are
        ' refilled.
        If iPnt5 Then
            SetPointerEle(iPnt5) = HAdres
        Else
            SetPointerEleCount = UBound(SetPointerEle) + 1
            ReDim Preserve SetPointerEle(SetPointerEleCount)
            SetPointerEle(SetPointerEleCount) = HAdres
        End If
        ' New pick: draws the normal mark in RGB(255,255,255), reverses in Databuff1 only, then
        ' draws the reversed mark in RGB(255,0,0).
        If Databuff1.uiType = 1 Then
            DPline(16777215)
            KX1 = Databuff1.X1
            KY1 = Databuff1.Y1

            Databuff1.X1 = Databuff1.X2
            Databuff1.Y1 = Databuff1.Y2
            Databuff1.X2 = KX1
            Databuff1.Y2 = KY1
            DPline(255)
        ElseIf Databuff1.uiType = 2 Then
            DpArc(16777215)
            ArcChange()
            DpArc(255)
        ElseIf Databuff1.uiType = 3 Then

            DpCircle(16777215)
            If Databuff1.TextIndex <> 0 Then
                Databuff1.TextIndex = 0
            Else
                Databuff1.TextIndex = 1
            End If
            DpCircle(255)
        End If

    End Function


    ''' <summary>
    ''' Handles a flag-21 click: toggles a segment in SetPointerEle and marks its midpoint with
    ''' CenterPoint in RGB(255,0,0) while picked. A second click on a picked segment clears its
    ''' slot. Returns True unless it stops early on a match or on a layer that is not output.
    ''' </summary>
    Private Function DivisionCheck(ByVal HAdres As IntPtr) As Boolean

        Dim iPNTout, iPnt5 As Short
        iPnt5 = 0
        '１　直線上をクリックしたマークスポイントだったらついかこの対象にする

        For Kaisu As Short = 1 To UBound(SetPointerEle)
            ' Releasing draws the circle in RGB(255,0,0) and then in RGB(255,255,255) before
            ' clearing the slot.
            If HAdres.Equals(SetPointerEle(Kaisu)) Then
                If Databuff1.uiType = 1 Then
                    CenterPoint(255)
                    CenterPoint(16777215)
                    SetPointerEle(Kaisu) = IntPtr.Zero
                    Exit Function
                End If
            ElseIf SetPointerEle(Kaisu).Equals(IntPtr.Zero) Then
                iPnt5 = Kaisu '空きポイント
            Else
                GetEle2(Databuff1, HAdres)
                If CheckLayerOutputFromLayerID(Databuff1.uiLayerID, debug_m.layerTableData(debug_m.Eizumenid)) = False Then Exit Function
            End If
        Next Kaisu

        If iPnt5 Then
            SetPointerEle(iPnt5) = HAdres
        Else
            ' The array grows only for segments, but an empty slot is reused for any type.
            If Databuff1.uiType = 1 Then
                SetPointerEleCount = UBound(SetPointerEle) + 1
                ReDim Preserve SetPointerEle(SetPointerEleCount)
                SetPointerEle(SetPointerEleCount) = HAdres
            End If
        End If
        If Databuff1.uiType = 1 Then
            CenterPoint(16777215)
            CenterPoint(255)
        End If
        DivisionCheck = True
    End Function
    ''' <summary>
    ''' Converts a click into model coordinates and tests it against the bounds of the first
    ''' selected record. Only on a hit does it ask SMimSelect for an element and CheckCatchAdress to
    ''' act on it. Returns True only when CheckCatchAdress does, so flags 16 and 21 always return
    ''' False. ShapeID is refreshed on every call, hit or not.
    ''' </summary>
    Private Function PickMim(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short) As Boolean

        ' The click position is offset by the drawing origin and scaled by SsRitu; y is flipped
        ' against the client height in millimetres to match the model's upward y.
        SelDownx = (DownX - jele3(debug_m.Eizumenid).Kitenx) * M_main.SsRitu
        SelDowny = (FromPixelsY(CDbl(EDrawObj.ClientRectangle.Height), ScaleMode.Millimeters) - DownY - jele3(debug_m.Eizumenid).Kiteny) * M_main.SsRitu


        GetMim2(E_Mindata, SeekCatchdata(1))

        Dim x1, x2, y1, y2 As Single
        Dim KeepMembu As IntPtr

        'ミム水平バーのチェック
        x1 = E_Mindata.Bounds.rectLeft
        x2 = E_Mindata.Bounds.rectRight
        y1 = E_Mindata.Bounds.Top
        y2 = E_Mindata.Bounds.Bottom

        ShapeID = E_Mindata.uiCount

        ' A bounding box narrower than 0.01 is handled as vertical: x must lie within SelectGosa
        ' of the left edge and y strictly between Bottom and Top.
        If Math.Abs(x2 - x1) < 0.01 Then ' 通常の直立線の時
            If Math.Abs(SelDownx - x1) < SelectGosa Then
                If y1 > SelDowny And y2 < SelDowny Then
                    KeepMembu = SMimSelect(E_Mindata)
                    If Not KeepMembu.Equals(IntPtr.Zero) Then
                        If CheckCatchAdress(KeepMembu) = True Then
                            Return True
                        Else
                            '一度選択されたが、データーが無い。
                        End If
                    Else
                        '２度目のクリック
                    End If
                End If
            End If
        ElseIf Math.Abs(y1 - y2) < 0.01 Then '通常の水平線の時
            ' A box flatter than 0.01 is horizontal. Example: Left 10, Right 50, Top and Bottom 20
            ' and SelectGosa 1 accept a click at (30, 20.5) but reject x = 50, because the x test
            ' is strict.
            If Math.Abs(SelDowny - y2) < SelectGosa Then
                If x2 > SelDownx And SelDownx > x1 Then
                    KeepMembu = SMimSelect(E_Mindata)
                    If Not KeepMembu.Equals(IntPtr.Zero) Then
                        If CheckCatchAdress(KeepMembu) = True Then
                            Return True
                        Else
                            '一度選択されたが、データーが無い。
                        End If
                    Else
                        '２度目のクリック
                    End If

                End If
            End If
        Else    '斜めの場合
            ' Otherwise the box is enlarged by SelectGosa on each side and the click must fall
            ' inside.
            If x2 + SelectGosa > SelDownx And SelDownx > x1 - SelectGosa Then
                If y1 + SelectGosa > SelDowny And SelDowny > y2 - SelectGosa Then
                    KeepMembu = SMimSelect(E_Mindata)
                    If Not KeepMembu.Equals(IntPtr.Zero) Then

                        If CheckCatchAdress(KeepMembu) = True Then
                            Return True
                        Else
                            '一度選択されたが、データーが無い。
                        End If
                    Else
                        '２度目のクリック
                    End If
                Else
                End If
            Else
            End If

        End If
    End Function

    ''' <summary>
    ''' Confirmation for flags 16 and 21 after picking. For any flag other than 16 it first shows
    ''' DivideDialog modally and disposes it, then asks. Yes runs Edit_ExeH for 16 or Divide_Line
    ''' for 21, No cancels with Catch_Shokika, and Yes under any other flag changes nothing.
    ''' </summary>
    Public Sub RetDown()
        Dim back As Short
        Dim Msgstr As String
        If EDrawObj.H_flag = 16 Then
            Msgstr = My.Resources.str1164 'ポインター+変換ルートの実行を行いますか
        Else
            Msgstr = My.Resources.str1228
            DivideDialog.ShowDialog()
            DivideDialog.Dispose()
        End If


        back = MsgBox(Msgstr, MsgBoxStyle.YesNo)
        If back = MsgBoxResult.No Then
            Catch_Shokika()
            Exit Sub
        ElseIf back = MsgBoxResult.Yes Then
            If EDrawObj.H_flag = 16 Then '複数方向
                Edit_ExeH()
            ElseIf EDrawObj.H_flag = 21 Then '切断点
                Divide_Line()
            End If
        End If

    End Sub

    Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)
    End Sub

    ''' <summary>
    ''' Prepares the first selected record for flag-15 editing and sets NocutDatacount from
    ''' SetPointerCount for Edit_Exe. It returns 1 when the first element's layer is not output,
    ''' after running Mread1 once per element. Otherwise it returns 2 when a type 6 element is found
    ''' and 0 when none is. The search advances E_Mindata.Lpstart in the shared buffer but does not
    ''' store it.
    ''' </summary>
    Public Function SetPointerIni() As Short

        Dim Lp As IntPtr
        Dim ifirst As Short
        Dim Kaisu As Integer
        ifirst = 1

        GetMim2(E_Mindata, SeekCatchdata(1))
        GetEle2(Databuff1, E_Mindata.Lpstart)
        If CheckLayerOutputFromLayerID(Databuff1.uiLayerID, debug_m.layerTableData(debug_m.Eizumenid)) = False Then
            E_FirstAdress = E_Mindata.Lpstart
            For Kaisu = 1 To E_Mindata.uiCount
                Dataread2.Mread1(debug_m.Eizumenid, M_main.SsRitu)
            Next Kaisu
        Else
            For Kaisu = 1 To E_Mindata.uiCount
                GetEle2(Databuff1, E_Mindata.Lpstart)
                E_Mindata.Lpstart = Databuff1.Lpafter
                If Databuff1.uiType = 6 Then
                    ifirst = 2
                    Exit For
                End If
            Next Kaisu
            ' After a full loop without Exit For, Kaisu is uiCount+1. Example: uiCount 3 and no
            ' type 6 give Kaisu 4, so 0 is returned. A type 6 at the last element exits with Kaisu
            ' 3 and returns 2, and an empty record returns 0.
            If Kaisu - 1 = E_Mindata.uiCount Then
                ifirst = 0
            End If
        End If

        Lp = E_Mindata.Lpafter
        NocutDatacount = SetPointerCount

        Return ifirst
    End Function
    '//////////////////////////////////////////////////////////1119/////
    Public Sub YajiRedraw()
        ' Repaints the direction marks after a redraw: every element in RGB(255,0,0), then each
        ' picked element with its normal mark in RGB(255,255,255) and its reversed mark in
        ' RGB(255,0,0). This reproduces the picture HoukouCheck leaves for picked elements.
        Dim vCount As Short
        GetMim2(E_Mindata, SeekCatchdata(1))
        ShapeID = E_Mindata.uiCount
        Dim Lpoint As IntPtr
        Dim KX1, KY1 As Single
        Lpoint = E_Mindata.Lpstart

        For vCount = 1 To ShapeID
            GetEle2(Databuff1, Lpoint)
            If Databuff1.uiType = 1 Then
                DPline(255)
            ElseIf Databuff1.uiType = 2 Then
                DpArc(255)
            ElseIf Databuff1.uiType = 3 Then
                DpCircle(255)
            End If
            Lpoint = Databuff1.Lpafter
        Next vCount

        ' Slots cleared to IntPtr.Zero are skipped, so released elements keep their normal mark.
        For vCount = 1 To SetPointerEleCount
            If Not SetPointerEle(vCount).Equals(IntPtr.Zero) Then
                GetEle2(Databuff1, SetPointerEle(vCount))
                If Databuff1.uiType = 1 Then
                    DPline(16777215)
                    KX1 = Databuff1.X1
                    KY1 = Databuff1.Y1
                    Databuff1.X1 = Databuff1.X2
                    Databuff1.Y1 = Databuff1.Y2
                    Databuff1.X2 = KX1
                    Databuff1.Y2 = KY1
                    DPline(255)
                ElseIf Databuff1.uiType = 2 Then
                    DpArc(16777215)
                    ArcChange()
                    DpArc(255)
                ElseIf Databuff1.uiType = 3 Then

                    DpCircle(16777215)
                    If Databuff1.TextIndex <> 0 Then
                        Databuff1.TextIndex = 0
                    Else
                        Databuff1.TextIndex = 1
                    End If
                    DpCircle(255)
                End If
            End If
        Next vCount
    End Sub


    ''' <summary>
    ''' Starts with SetPointerEle and SetPointerElebuff holding only their placeholder slot 0 and a
    ''' count of 0, so the first pick lands in slot 1. It also clears EDrawObj.ECurrentOBJ and sets
    ''' SetPointerFlag to 1.
    ''' </summary>
    Public Sub New()
        ReDim SetPointerEle(0)
        SetPointerEleCount = 0
        ReDim SetPointerElebuff(0)
        EDrawObj.ECurrentOBJ = Nothing
        SetPointerFlag = 1
    End Sub

End Class
