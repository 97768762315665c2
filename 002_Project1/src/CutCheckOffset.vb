Option Strict Off
Option Explicit On

Friend Class CutCheckOffset
    Inherits System.Windows.Forms.Form
End Class
