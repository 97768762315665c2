Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.PowerPacks

''' <summary>
''' Control array of shapes as the VB6 upgrade left them (LineShapeArray, OvalShapeArray, RectangleShapeArray): the designer puts each shape in by its
''' index with SetIndex, the code reads it back by index.
''' </summary>
Friend Class ShapeArray(Of T As Shape)
	Inherits System.ComponentModel.Component
	Implements System.ComponentModel.ISupportInitialize

	Private ReadOnly shapes As New SortedList(Of Short, T)

	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		Container.Add(Me)
	End Sub

	Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
		shapes(Index) = o
	End Sub

	Default Public ReadOnly Property Item(ByVal Index As Short) As T
		Get
			Return shapes(Index)
		End Get
	End Property

	Public Function Count() As Short
		Return CShort(shapes.Count)
	End Function

	Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
	End Sub

	Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
	End Sub
End Class
