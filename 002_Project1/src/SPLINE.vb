' Fits a cubic spline through the knots in SplineIn, samples it into SplineOut, trims it by the
' cutter offset and turns the knots into plotter command text. SplineIn holds guide points at
' index 0 and one past the last knot, with the curve knots between them. Set_Spline fills
' SplineOut and SplineOutPoints, which the trim routines and SplineLength then read. The trims
' edit SplineIn in place before SplineCommandMake emits it and records the pen end in
' ErEndX/ErEndY.
Option Strict Off
Option Explicit On

Imports System.Math

Module Spline

    ''' <summary>
    ''' Arrays declared with these bounds hold indices 0 through the bound; an stops filling
    ''' SplineOut once m + wf reaches MAXOUT.
    ''' </summary>
    Const MAXIN As Short = 8192
    Const MAXOUT As Short = 30003
    ''' <summary>
    ''' Output samples per unit of chord length in an; a 10-unit chord gives 10 * 1.2 = 12 samples
    ''' before clamping.
    ''' </summary>
    Const FACT As Double = 1.2

    Structure ZAHYO
        Dim X As Single
        Dim Y As Single
    End Structure

    ''' <summary>
    ''' Right-hand side of the tangent system; after forward elimination row i reads u(i) + m3(i) *
    ''' u(i+1) = b(i).
    ''' </summary>
    Dim bx(MAXIN) As Single
    Dim by(MAXIN) As Single
    ''' <summary>
    ''' Solved tangent at each knot, as a multiple of the unit chord direction, filled by
    ''' back-substitution from the last knot down.
    ''' </summary>
    Dim ux(MAXIN) As Single
    Dim uy(MAXIN) As Single
    ''' <summary>
    ''' Unit direction of chord i, from knot i to knot i + 1, or zero for a zero-length chord.
    ''' </summary>
    Dim sx(MAXIN) As Single
    Dim sy(MAXIN) As Single
    ''' <summary>
    ''' Chord lengths; they parametrise each segment, so tangents are scaled by L(i) when sampled.
    ''' </summary>
    Dim L(MAXIN) As Single
    ''' <summary>
    ''' Band coefficients: m1 below the diagonal (1 / L(i) on interior rows), m2 on it, m3 above it.
    ''' </summary>
    Dim m1(MAXIN) As Single
    Dim m2(MAXIN) As Single
    Dim m3(MAXIN) As Single

    ''' <summary>
    ''' Index of the last curve knot as used by the trim and command routines; the end guide point
    ''' sits one above it.
    ''' </summary>
    Public SplinePointCounts As Integer
    ''' <summary>
    ''' Index of the last written sample, not a count, since an returns m - 1.
    ''' </summary>
    Public SplineOutPoints As Integer
    Public SplineIn(MAXIN) As ZAHYO
    Public SplineOut(MAXOUT) As ZAHYO

    ''' <summary>
    ''' A guide point equal to its end knot selects a free end by passing -1 as x; otherwise the
    ''' guide fixes the end direction. Returns False only when an reports output overflow.
    ''' </summary>
    Function Set_Spline(ByVal Knots As Short) As Boolean

        Dim i As Short
        Dim ssx As Single, ssy As Single, eex As Single, eey As Single
        ssx = SplineIn(0).X
        ssy = SplineIn(0).Y
        If (SplineIn(1).X = ssx) And (SplineIn(1).Y = ssy) Then
            ssx = -1
        End If
        eex = SplineIn(Knots + 1).X
        eey = SplineIn(Knots + 1).Y
        If (SplineIn(Knots).X = eex) And (SplineIn(Knots).Y = eey) Then
            eex = -1
        End If
        i = an(Knots, ssx, ssy, eex, eey)
        If i < 0 Then
            Set_Spline = False
            Exit Function
        End If
        SplineOutPoints = i
        Set_Spline = True
    End Function

    ''' <summary>
    ''' Solves a tridiagonal system for the knot tangents of a chord-length cubic spline, then
    ''' samples each segment as a cubic Hermite curve; nop is the last knot index and the result is
    ''' the last SplineOut index or -1.
    ''' </summary>
    Private Function an(ByVal nop As Short, ByVal ssx As Single, ByVal ssy As Single, ByVal eex As Single, ByVal eey As Single) As Short
        Dim i As Short, j As Short, wf As Short
        Dim m As Short
        Dim r As Single, k As Single, h As Single, v As Single, x As Single, y As Single, s As Single, p As Single

        For i = 1 To nop - 1
            sx(i) = SplineIn(i + 1).X - SplineIn(i).X
            sy(i) = SplineIn(i + 1).Y - SplineIn(i).Y
            ' The shift over the repeated knot changes SplineIn itself, since the array is
            ' module-level.
            If sx(i) = 0 And sy(i) = 0 Then  '同一点を削除
                For j = i + 1 To nop - 1
                    SplineIn(j) = SplineIn(j + 1)
                Next
                nop = nop - 1                 '詰まった分を減らす
                sx(i) = SplineIn(i + 1).X - SplineIn(i).X   '再計算
                sy(i) = SplineIn(i + 1).Y - SplineIn(i).Y
            End If
            L(i) = Sqrt(sx(i) * sx(i) + sy(i) * sy(i))
            If L(i) = 0 Then
                sx(i) = 0
                sy(i) = 0
            Else
                sx(i) = sx(i) / L(i): sy(i) = sy(i) / L(i)
            End If
        Next
        ' m2(1) = 1 means row 1 starts normalised for the elimination.
        m1(1) = 0: m2(1) = 1: m3(nop) = 0
        ' Fixed start: u(1) is the unit vector from the guide SplineIn(0) toward SplineIn(1), and
        ' m3(1) = 0 pins it.
        If ssx <> -1 Then         ' 1st tansetsu start
            x = SplineIn(1).X - ssx
            y = SplineIn(1).Y - ssy
            s = Sqrt(x * x + y * y)
            bx(1) = x / s: by(1) = y / s
            m3(1) = 0                    ' 1st tansetsu end
        Else
            ' Free start: 2u(1) + u(2) = 3s(1), halved to u(1) + 0.5u(2) = 1.5s(1) so the row
            ' starts normalised.
            bx(1) = sx(1) * 1.5: by(1) = sy(1) * 1.5
            m3(1) = 0.5
        End If
        ' Fixed end: unit vector from SplineIn(nop) toward the guide; m1(nop) = 0 makes the
        ' elimination skip this row, so u(nop) keeps it.
        If eex <> -1 Then             ' last tansetsu start
            x = eex - SplineIn(nop).X
            y = eey - SplineIn(nop).Y
            s = Sqrt(x * x + y * y)
            bx(nop) = x / s: by(nop) = y / s
            m1(nop) = 0: m2(nop) = 1     ' last tansetsu end       
        Else
            ' Free end: u(nop-1) + 2u(nop) = 3s(nop-1).
            bx(nop) = sx(nop - 1) * 3: by(nop) = sy(nop - 1) * 3
            m1(nop) = 1: m2(nop) = 2
        End If
        ' Interior rows: L(i)u(i-1) + 2(L(i-1)+L(i))u(i) + L(i-1)u(i+1) = 3(L(i-1)s(i) +
        ' L(i)s(i-1)); m1 keeps 1/L(i) so the row can be divided by L(i) later.
        For i = 2 To nop - 1
            If L(i) = 0 Then
                m1(i) = 0
            Else
                m1(i) = 1 / L(i)
            End If
            m2(i) = (L(i) + L(i - 1)) * 2
            m3(i) = L(i - 1)
            bx(i) = (L(i - 1) * sx(i) + L(i) * sx(i - 1)) * 3
            by(i) = (L(i - 1) * sy(i) + L(i) * sy(i - 1)) * 3
        Next
        ' Forward elimination: scale row i by m1(i), subtract normalised row i-1 and divide by the
        ' new diagonal s. Rows with m1 = 0 are left unchanged.
        For i = 2 To nop
            If m1(i) <> 0 Then
                s = m2(i) * m1(i) - m3(i - 1)
                m3(i) = m3(i) * m1(i) / s
                bx(i) = (bx(i) * m1(i) - bx(i - 1)) / s
                by(i) = (by(i) * m1(i) - by(i - 1)) / s
            End If
        Next
        ux(nop) = bx(nop)
        uy(nop) = by(nop)
        ' m3(nop) = 0, so u(nop) is just b(nop).
        For i = nop - 1 To 1 Step -1
            ux(i) = bx(i) - m3(i) * ux(i + 1)
            uy(i) = by(i) - m3(i) * uy(i + 1)
        Next
        m = 0
        For i = 1 To nop - 1
            ' Assigning to Short rounds rather than truncates: L = 10 gives 12, L = 1 gives 1 then
            ' 2 after clamping, L = 30 gives 36 then 21.
            wf = L(i) * FACT
            If nop = 3 Then
                ' With three knots each segment gets half as many samples again, e.g. 12 becomes
                ' 18.
                wf = Val(CStr(wf)) * 1.5
            End If
            If wf < 2 Then wf = 2
            If wf > 20 Then wf = 21
            If (m + wf) >= MAXOUT Then
                MsgBox("MAXOUT Error!")
                an = -1
                Exit Function
            End If
            ' Coefficients of P(p) = P(i) + L(i)(u(i)p + r p^2 + x p^3), with x = u(i) + u(i+1) -
            ' 2s(i) and r = 3s(i) - 2u(i) - u(i+1); at p = 1, u + r + x = s(i), so the segment
            ' ends at SplineIn(i + 1).
            x = ux(i + 1) + ux(i) - sx(i) - sx(i)
            y = uy(i + 1) + uy(i) - sy(i) - sy(i)
            r = sx(i) - x - ux(i)
            k = sy(i) - y - uy(i)
            h = SplineIn(i).X
            v = SplineIn(i).Y
            s = wf
            ' Samples p = 1/wf up to 1, so p = 0 is never written; SplineOut(0) is the first
            ' sample after SplineIn(1).
            For j = 1 To wf
                p = j / s      'set 0 to 1 
                SplineOut(m).X = h + (ux(i) + (r + x * p) * p) * p * L(i)
                SplineOut(m).Y = v + (uy(i) + (k + y * p) * p) * p * L(i)
                m = m + 1
            Next
        Next
        an = m - 1
    End Function


    ' Start Point adjust (material spline crossing value ) 27.10.95
    Sub SplineStartHosei()

        Dim i As Short, j As Short, dl As Single, sx As Single, sy As Single, L2 As Single
        Dim n As Short, Num As Short

        ' Walks SplineOut from index 0 summing sample distances until the total exceeds
        ' ErCutterOffset, counting knots from SplineIn(2) on that a sample matches exactly, then
        ' moves SplineIn(1) to the stopping sample and deletes the passed knots.
        If (EtDrawDataElement.uiType = 6) And (EbSplineValue = 1) Then
            i = 0 : j = 2 : n = 0 : L2 = 0
            Do
                i = i + 1
                sx = SplineOut(i).X - SplineOut(i - 1).X
                sy = SplineOut(i).Y - SplineOut(i - 1).Y
                dl = Sqrt(sx * sx + sy * sy)
                L2 = L2 + dl
                If (SplineOut(i).X = SplineIn(j).X) And (SplineOut(i).Y = SplineIn(j).Y) Then
                    j = j + 1
                    n = n + 1
                End If

            Loop Until L2 > ErCutterOffset
            SplineIn(1).X = SplineOut(i).X
            SplineIn(1).Y = SplineOut(i).Y
            If n <> 0 Then
                ' Shifting by n up to SplinePointCounts - n + 1 also moves the end guide; with 6
                ' knots and n = 2, indices 2..5 take 4..7.
                For Num = 2 To (SplinePointCounts - n + 1)
                    SplineIn(Num) = SplineIn(Num + n)
                Next
                SplinePointCounts = (SplinePointCounts - n)
            End If
        End If


    End Sub

    ' End Point adjust (material spline crossing value) 27.10.95
    Sub SplineEndHosei()

        Dim i As Short, j As Short, dl As Single, sx As Single, sy As Single, L2 As Single = 0
        Dim n As Short, Num As Short

        ' Walks back from the last sample until the total reaches ErCutterOffset; j starts one
        ' knot before the end because the last sample is the end knot.
        If (EtDrawDataElement.uiType = 6) And (EbSplineValue = 1) Then
            i = SplineOutPoints
            j = SplinePointCounts - 1
            Do
                i = i - 1
                sx = SplineOut(i + 1).X - SplineOut(i).X
                sy = SplineOut(i + 1).Y - SplineOut(i).Y
                dl = Sqrt(sx * sx + sy * sy)
                L2 = L2 + dl
                If (SplineOut(i).X = SplineIn(j).X) And (SplineOut(i).Y = SplineIn(j).Y) Then
                    j = j - 1
                    n = n + 1
                End If

            Loop Until L2 >= ErCutterOffset
            If n <> 0 Then
                ' Shifts knots down by one from j + 1; with n = 1 the old end knot lands on the
                ' new last index and is then overwritten by the stopping sample.
                For Num = j + 1 To (SplinePointCounts - 1)
                    SplineIn(Num) = SplineIn(Num + 1)
                Next
                SplinePointCounts = (SplinePointCounts - n)
            End If
            SplineIn(SplinePointCounts).X = SplineOut(i).X
            SplineIn(SplinePointCounts).Y = SplineOut(i).Y
        End If


    End Sub

    ' Spline Length  ( Input parameter : EtDrawDataElement(DrawCount) )  97.06.17
    Function SplineLength() As Single
        Dim sl As Single, dx As Single, dy As Single, dL As Single, i As Short

        ' Because an never writes p = 0, the stretch from SplineIn(1) to SplineOut(0) is outside
        ' the sum.
        sl = 0
        ' Sums the sampled polyline from index 0 onward.
        For i = 1 To SplineOutPoints
            dx = SplineOut(i).X - SplineOut(i - 1).X
            dy = SplineOut(i).Y - SplineOut(i - 1).Y
            dL = Sqrt(dx * dx + dy * dy)
            sl = sl + dL
        Next
        SplineLength = sl
    End Function

    ' Make Spline Command  ( Return Value EsComBuf, ErEndX, ErEndY)  96.11.29
    Sub SplineCommandMake()

        Dim i As Short, j As Short, CmdPara As Short
        Dim SplineCmd(20) As String
        Dim q As String

        EsComBuf = ""
        '=============== AI Mark Plot =======================
        If (SplinePointCounts > 2) Then
            If Sqrt((SplineIn(2).X - SplineIn(1).X) * (SplineIn(2).X - SplineIn(1).X) + (SplineIn(2).Y - SplineIn(1).Y) * (SplineIn(2).Y - SplineIn(1).Y)) * 0.025 < 0.1 Then
                EsComBuf = EsComBuf & "ZD0,1;"
            Else
                EsComBuf = EsComBuf & "ZD0,1;"
            End If
        End If
        '=======================================================================
        If (ErEndX = SplineIn(0).X) And (ErEndY = SplineIn(0).Y) Then
            ' Token 0 is copied as is; each later token is read as a three-character key plus
            ' literal text, so it must be at least three characters long for Right with Len - 3.
            GetToken(CFGFileData.Command.CONSPLINE, "%", SplineCmd, CmdPara)
            EsComBuf = EsComBuf & SplineCmd(0)
            For i = 1 To CmdPara - 1
                q = Left(SplineCmd(i), 3)
                Select Case q
                    Case "SX1"
                        ' Scaled by ErMultiple and rounded to one decimal: 12.345 * 40 = 493.8,
                        ' times 10 is 4938, divided back to 493.8; Str adds a leading space for
                        ' non-negative values.
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(1).X * ErMultiple * 10) / 10)
                    Case "SY1"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(1).Y * ErMultiple * 10) / 10)
                    Case "X01"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(0).X * ErMultiple * 10) / 10)
                    Case "Y01"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(0).Y * ErMultiple * 10) / 10)
                    Case Else
                End Select
                EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(SplineCmd(i), Len(SplineCmd(i)) - 3)
            Next
            EsComBuf = EsComBuf & ","
        Else
            GetToken(CFGFileData.Command.SPLINE, "%", SplineCmd, CmdPara)
            EsComBuf = EsComBuf & SplineCmd(0)
            For i = 1 To CmdPara - 1
                q = Left(SplineCmd(i), 3)
                Select Case q
                    Case "SX1"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(1).X * ErMultiple * 10) / 10)
                    Case "SY1"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(1).Y * ErMultiple * 10) / 10)
                    Case "X01"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(0).X * ErMultiple * 10) / 10)
                    Case "Y01"
                        EsComBuf = EsComBuf & Str(CInt(SplineIn(0).Y * ErMultiple * 10) / 10)
                    Case Else
                End Select
                EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(SplineCmd(i), Len(SplineCmd(i)) - 3)
            Next
        End If
        ' Only knots 2 to SplinePointCounts - 1 are listed as x,y pairs; the start knot appears
        ' only through template keys, and the last knot follows the loop with a closing semicolon.
        For i = 2 To (SplinePointCounts - 1)

            EsComBuf = EsComBuf & Str(CInt(SplineIn(i).X * ErMultiple * 10) / 10) & "," & Str(CInt(SplineIn(i).Y * ErMultiple * 10) / 10)

            ' Every 100th knot closes the command and opens a CONSPLINE one whose keys all refer
            ' to knot i.
            If i Mod 100 = 0 Then
                GetToken(CFGFileData.Command.CONSPLINE, "%", SplineCmd, CmdPara)
                EsComBuf = EsComBuf & ";" & SplineCmd(0)
                For j = 1 To CmdPara - 1
                    q = Left(SplineCmd(j), 3)
                    Select Case q
                        Case "SX1"
                            EsComBuf = EsComBuf & Str(CInt(SplineIn(i).X * ErMultiple * 10) / 10)
                        Case "SY1"
                            EsComBuf = EsComBuf & Str(CInt(SplineIn(i).Y * ErMultiple * 10) / 10)
                        Case "X01"
                            EsComBuf = EsComBuf & Str(CInt(SplineIn(i).X * ErMultiple * 10) / 10)
                        Case "Y01"
                            EsComBuf = EsComBuf & Str(CInt(SplineIn(i).Y * ErMultiple * 10) / 10)
                        Case Else
                    End Select
                    EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(SplineCmd(j), Len(SplineCmd(j)) - 3)
                Next
            End If
            EsComBuf = EsComBuf & ","
            ' Every third knot flushes the buffer to milling output, to nothing under the V-cut
            ' condition, or to PlotCtrl, whose False return ends the sub before ErEndX/ErEndY are
            ' set.
            If i Mod 3 = 0 Then
                If EfMillingModel And MillingCutCondisionOutput Then
                    Call PlotCtrlToMilling(EsComBuf)
                Else
                    If CFGFileData.Config.VCut And IsVCutToolResID(NowCondition(ElCounter).PenNo) And Not (EtDrawDataElement.uiType = 1) Then
                    Else
                            If Not PlotCtrl(EsComBuf) Then
                                Exit Sub
                            End If
                    End If
                End If
                EsComBuf = ""
            End If
        Next
        EsComBuf = EsComBuf & Str(CInt(SplineIn(SplinePointCounts).X * ErMultiple * 10) / 10) & "," & Str(CInt(SplineIn(SplinePointCounts).Y * ErMultiple * 10) / 10) & ";"
        If EfMillingModel And MillingCutCondisionOutput Then
            Call PlotCtrlToMilling(EsComBuf)
        Else
            If CFGFileData.Config.VCut And IsVCutToolResID(NowCondition(ElCounter).PenNo) And Not (EtDrawDataElement.uiType = 1) Then
            Else
                ' The PlotCtrl result for the final piece is not checked.
                Call PlotCtrl(EsComBuf)
            End If
        End If

        EsComBuf = ""
        ' The recorded end lets the next call compare against its SplineIn(0) to choose the
        ' continuation template.
        ErEndX = SplineIn(SplinePointCounts).X
        ErEndY = SplineIn(SplinePointCounts).Y
    End Sub

End Module
