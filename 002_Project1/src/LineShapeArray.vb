Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks

''' <summary>Control array of LineShape (see ShapeArray).</summary>
Friend Class LineShapeArray
	Inherits ShapeArray(Of LineShape)

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub
End Class
