' Paints a filled triangle arrow on a button, chosen by UpDownKind and UpDownOrientation. During
' OnPaint the caption is saved, blanked so the base paint shows no text, and then restored. The
' _painting flag keeps that swap from raising TextChanged.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class UpDownButton
    Inherits Button
    ''' <summary>
    ''' The properties convert between these string fields and the enums.
    ''' </summary>
    Private _UpDownKind, _UpDownOrientation As String
    ''' <summary>
    ''' True only inside OnPaint, while the caption is swapped out.
    ''' </summary>
    Private _painting As Boolean
    ' While painting, the caption is only blanked and restored, so the change is not announced.
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        If Not _painting Then MyBase.OnTextChanged(e)
    End Sub
    Public Property UpDownKind() As UpDownButton.Kind
        Get
            Return _UpDownKind
        End Get
        Set(ByVal value As UpDownButton.Kind)
            _UpDownKind = value
        End Set
    End Property
    Public Property UpDownOrientation() As UpDownButton.Orientation
        Get
            Return _UpDownOrientation
        End Get
        Set(ByVal value As UpDownButton.Orientation)
            _UpDownOrientation = value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim points As PointF() = Nothing
        Dim savedText = Me.Text
        _painting = True

        If UpDownKind = UpDownButton.Kind.Up Then
            If UpDownOrientation = UpDownButton.Orientation.Horizontal Then
                ' Points are fractions of the size, so the arrow points right; on a 40x20 button
                ' they are (12,6), (12,13) and (26,10).
                points = {
                    New PointF(Me.Width * 0.3, Me.Height * 0.3),
                    New PointF(Me.Width * 0.3, Me.Height * 0.65),
                    New PointF(Me.Width * 0.65, Me.Height * 0.5)
                    }
            Else
                ' The apex is at the top centre, so the arrow points up.
                points = {
                    New PointF(Me.Width * 0.3, Me.Height * 0.65),
                    New PointF(Me.Width * 0.65, Me.Height * 0.65),
                    New PointF(Me.Width * 0.5, Me.Height * 0.3)
                    }
            End If
            Me.Text = ""
        ElseIf UpDownKind = UpDownButton.Kind.Down Then
            If UpDownOrientation = UpDownButton.Orientation.Horizontal Then
                ' This mirrors the horizontal Up triangle, so the arrow points left.
                points = {
                    New PointF(Me.Width * 0.65, Me.Height * 0.3),
                    New PointF(Me.Width * 0.65, Me.Height * 0.65),
                    New PointF(Me.Width * 0.3, Me.Height * 0.5)
                    }
            Else
                ' The apex is at the bottom centre, so the arrow points down.
                points = {
                    New PointF(Me.Width * 0.3, Me.Height * 0.3),
                    New PointF(Me.Width * 0.65, Me.Height * 0.3),
                    New PointF(Me.Width * 0.5, Me.Height * 0.65)
                    }
            End If
            Me.Text = ""
        End If

        Using brush As New SolidBrush(Me.ForeColor)
            ' The base paint draws the button first, so the arrow lands on top of it.
            MyBase.OnPaint(e)
            ' If neither Kind matches, points stays Nothing and the caption is never blanked.
            If Not IsNothing(points) Then
                e.Graphics.FillPolygon(brush, points)
            End If
        End Using
        Me.Text = savedText
        _painting = False
    End Sub
    Public Enum Kind
        Up
        Down
    End Enum
    Public Enum Orientation
        Vertical
        Horizontal
    End Enum
End Class
