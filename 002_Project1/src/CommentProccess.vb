Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D

''' <summary>
''' Comment text (element type 7) sent to the plotter. The machines' [Command] templates have no
''' text command, so each comment line is drawn with the pen: the outlines of the comment font's
''' glyphs, flattened to straight strokes and sent with the MOVE, PENDOWN, LINE and PENUP templates.
''' The font stays open (EfFontFileOpen) until FontFileClose at the end of the output.
''' </summary>
Module CommentProccess
    Public EfFontFileOpen As Boolean
    Private CommentFont As FontFamily

    ''' <summary>
    ''' Plots DxfText(textIndex) for the element in EtDrawDataElement, already moved to output
    ''' coordinates: X1/Y1 the insertion point, X2 the character width, Y2 the height, angle the
    ''' text angle in degrees. As on the screen (Draw1), the line's top-left is Y2 above X1/Y1 along
    ''' the text's upward axis, and the width stretch is width * 2 / height.
    ''' </summary>
    Public Sub PlotComment(ByVal textIndex As Short)
        Dim ele As DataElement = EtDrawDataElement
        Dim text As String = DxfText(textIndex).McamText
        If text = "" Or ele.Y2 <= 0 Then Exit Sub

        If Not EfFontFileOpen Then
            CommentFont = New FontFamily(System.Drawing.Text.GenericFontFamilies.SansSerif)
            EfFontFileOpen = True
        End If

        Dim sx As Double = ele.X2 * 2 / ele.Y2
        Dim c As Double = Math.Cos(ele.angle * Math.PI / 180)
        Dim s As Double = Math.Sin(ele.angle * Math.PI / 180)

        Using path As New GraphicsPath()
            ' Built at em 100 and scaled to the height: libgdiplus rounds glyph points at small em sizes.
            path.AddString(text, CommentFont, FontStyle.Regular, 100, New PointF(0, 0), StringFormat.GenericTypographic)
            If path.PointCount = 0 Then Exit Sub
            path.Flatten(New Matrix(ele.Y2 / 100, 0, 0, ele.Y2 / 100, 0, 0), 0.02F)
            Dim pts() As PointF = path.PathPoints
            Dim types() As Byte = path.PathTypes
            Dim x(pts.Length - 1), y(pts.Length - 1) As Double
            Dim i, first As Integer
            ' Glyph space has Y downward from the top-left; the plotter's Y grows upward.
            For i = 0 To pts.Length - 1
                x(i) = ele.X1 - s * ele.Y2 + c * sx * pts(i).X + s * pts(i).Y
                y(i) = ele.Y1 + c * ele.Y2 + s * sx * pts(i).X - c * pts(i).Y
            Next
            For i = 0 To pts.Length - 1
                If (types(i) And PathPointType.PathTypeMask) = PathPointType.Start Then
                    If i > 0 AndAlso Not PlotCtrl(CFGFileData.Command.PENUP) Then Exit Sub
                    first = i
                    If Not PlotCtrl(FillTemplate(CFGFileData.Command.MOVE, x(i), y(i), 0, 0)) Then Exit Sub
                    If Not PlotCtrl(CFGFileData.Command.PENDOWN) Then Exit Sub
                Else
                    If Not PlotCtrl(FillTemplate(CFGFileData.Command.LINE, x(i - 1), y(i - 1), x(i), y(i))) Then Exit Sub
                End If
                ' Every glyph outline is closed; libgdiplus's Flatten keeps only some close flags.
                If i = pts.Length - 1 OrElse (types(i + 1) And PathPointType.PathTypeMask) = PathPointType.Start Then
                    If Not PlotCtrl(FillTemplate(CFGFileData.Command.LINE, x(i), y(i), x(first), y(first))) Then Exit Sub
                End If
            Next
            PlotCtrl(CFGFileData.Command.PENUP)
        End Using
    End Sub

    ''' <summary>
    ''' Fills a command template's %X01 %Y01 %X02 %Y02 with plotter units, rounded to 0.1 as the
    ''' other commands are.
    ''' </summary>
    Private Function FillTemplate(ByVal template As String, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As String
        Dim tok(20) As String
        Dim n, i As Short
        GetToken(template, "%", tok, n)
        FillTemplate = tok(0)
        For i = 1 To n - 1
            Select Case Left(tok(i), 3)
                Case "X01"
                    FillTemplate = FillTemplate & Str(CInt(x1 * ErMultiple * 10) / 10)
                Case "Y01"
                    FillTemplate = FillTemplate & Str(CInt(y1 * ErMultiple * 10) / 10)
                Case "X02"
                    FillTemplate = FillTemplate & Str(CInt(x2 * ErMultiple * 10) / 10)
                Case "Y02"
                    FillTemplate = FillTemplate & Str(CInt(y2 * ErMultiple * 10) / 10)
            End Select
            FillTemplate = FillTemplate & Mid(tok(i), 4)
        Next
    End Function

    Public Sub FontFileClose()
        If CommentFont IsNot Nothing Then CommentFont.Dispose()
        CommentFont = Nothing
        EfFontFileOpen = False
    End Sub
End Module
