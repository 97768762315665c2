Option Strict Off
Option Explicit On
Partial Friend Class MemoryMove

    ''' <summary>
    ''' Stores the element the netDxf reader has put in Databuff1. That reader expands blocks and
    ''' inserts itself, so every entity goes straight into the drawing's memory, as ak does for the
    ''' built-in parser's entities.
    ''' </summary>
    Public Sub Send_Databuff_DXF()
        If Databuff1.Reserve Is Nothing Then Databuff1.Initialize()
        ak()
    End Sub

End Class
