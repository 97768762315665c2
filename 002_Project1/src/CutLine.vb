Option Strict Off
Option Explicit On

''' <summary>
''' Declares no members; everything it has comes from the Form base.
''' </summary>
Friend Class CutLine
    Inherits System.Windows.Forms.Form
End Class
