Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks

''' <summary>Control array of OvalShape (see ShapeArray).</summary>
Friend Class OvalShapeArray
	Inherits ShapeArray(Of OvalShape)

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub
End Class
