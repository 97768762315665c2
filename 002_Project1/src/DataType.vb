Option Strict Off
Option Explicit On

''' <summary>
''' Element kinds as stored in DataElement.uiType (1 line, 7 text).
''' </summary>
Public Enum DataType As Short
	dxfLine = 1
	dxfText = 7
End Enum
