Option Strict Off
Option Explicit On

''' <summary>
''' The code calls ChDrive with the first letter of a path before each ChDir. Under Mono paths have
''' no drive letter (they start with "/"), and Microsoft.VisualBasic's ChDrive throws for that, so
''' this one (found before the imported Microsoft.VisualBasic member) passes only a drive letter on.
''' </summary>
Friend Module MonoDrive
    Public Sub ChDrive(ByVal Drive As String)
        If Drive <> "" AndAlso Char.IsLetter(Drive(0)) AndAlso IO.Path.DirectorySeparatorChar = "\"c Then
            Microsoft.VisualBasic.FileSystem.ChDrive(Drive)
        End If
    End Sub
End Module
