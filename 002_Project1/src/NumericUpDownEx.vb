''' <summary>
''' NumericUpDown that ignores the mouse wheel, so scrolling never changes it.
''' </summary>
Public Class NumericUpDownEx
    Inherits NumericUpDown

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' do nothing
    End Sub

End Class
