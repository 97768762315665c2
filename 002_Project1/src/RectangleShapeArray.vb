Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks

''' <summary>Control array of RectangleShape (see ShapeArray).</summary>
Friend Class RectangleShapeArray
	Inherits ShapeArray(Of RectangleShape)

	''' <summary>
	''' The container takes this component in, so it is disposed together with the form's other
	''' components.
	''' </summary>
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New(Container)
	End Sub
End Class
