Option Strict Off
Option Explicit On

Friend Class CGOption
    Inherits System.Windows.Forms.Form
End Class
