' Draws a LineShape whose BorderStyle is Dash with a custom dash pattern, anti-aliased; it does
' nothing for other styles.
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class DashLineShape
    Inherits LineShape
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If BorderStyle = Drawing2D.DashStyle.Dash Then
            Using pen As New Pen(BorderColor, BorderWidth)
                pen.DashStyle = Drawing2D.DashStyle.Custom
                ' Dash pattern lengths scale with pen width, so a BorderWidth of 2 gives 6-pixel
                ' dashes and 6-pixel gaps.
                pen.DashPattern = {3, 3}
                ' Saved so the shared Graphics gets its earlier smoothing mode back after the line
                ' is drawn.
                Dim _SmoothingMode = e.Graphics.SmoothingMode
                e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
                e.Graphics.DrawLine(pen, Me.X1, Me.Y1, Me.X2, Me.Y2)
                e.Graphics.SmoothingMode = _SmoothingMode
            End Using
        End If
    End Sub
End Class
