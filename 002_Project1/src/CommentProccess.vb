Option Strict Off
Option Explicit On

Module CommentProccess
    Public EfFontFileOpen As Boolean

    Public Sub PlotComment(ByVal textIndex As Short)
    End Sub

    Public Sub FontFileClose()
        EfFontFileOpen = False
    End Sub
End Module
