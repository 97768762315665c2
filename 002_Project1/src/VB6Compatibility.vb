' Lets the program call the Visual Basic 6 compatibility library's pixel, twip and unit
' conversions with its own ScaleMode enum. Each function casts the mode to the library's ScaleMode
' by integer value, passes the value through and returns the library's result unchanged.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module VB6Compatibility
	
	Public Function FromPixelsX(ByVal val As Double, ByVal mode As ScaleMode) As Double
		Dim result As Double = VB6.Support.FromPixelsX(val, CType(mode, VB6.ScaleMode))
		Return result
	End Function
	
	Public Function FromPixelsY(ByVal val As Double, ByVal mode As ScaleMode) As Double
		Dim result As Double = VB6.Support.FromPixelsY(val, CType(mode, VB6.ScaleMode))
		Return result
	End Function
	
	Public Function ToPixelsX(ByVal val As Double, ByVal mode As ScaleMode) As Double
		Dim result As Double = VB6.Support.ToPixelsX(val, CType(mode, VB6.ScaleMode))
		Return result
	End Function
	
	Public Function ToPixelsY(ByVal val As Double, ByVal mode As ScaleMode) As Double
		Dim result As Double = VB6.Support.ToPixelsY(val, CType(mode, VB6.ScaleMode))
		Return result
	End Function
	
	Public Function TwipsToPixelsX(ByVal val As Double) As Double
		Dim result As Double = VB6.Support.TwipsToPixelsX(val)
		Return result
	End Function
	
	Public Function TwipsToPixelsY(ByVal val As Double) As Double
		Dim result As Double = VB6.Support.TwipsToPixelsY(val)
		Return result
	End Function
	
	''' <summary>
	''' The wrappers convert by number, not by name, so these values have to stay equal to the
	''' library's own ScaleMode values (Millimeters is 6 in both).
	''' </summary>
	Public Enum ScaleMode As Integer
		Points = 2
		Characters = 4
		Inches = 5
		Millimeters = 6
		Centimeters = 7
		Himetric = 8
	End Enum
	
End Module
