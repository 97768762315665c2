Option Strict Off
Option Explicit On

Friend Class TomboOption
    Inherits System.Windows.Forms.Form
End Class
