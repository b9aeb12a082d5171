' Holds schemas in list order, with a case-insensitive index from each lower-cased name to its
' position. CollectionBase's completion hooks keep the index in step with the list when schemas
' are inserted, removed or cleared. Name lookups go through the index and then through the
' positional indexer.
Namespace API.Core

	''' <summary>
	''' Contains a list of schema definitions.
	''' </summary>
	<Serializable()> _
	Public Class SchemaCollection
		Inherits CollectionBase
		Implements ISchemaCollection

#Region "Private Variables"
		Dim _ixName As New SortedList
#End Region

		Default Public ReadOnly Property Item(ByVal Index As Integer) As ISchema Implements ISchemaCollection.Item
			Get
				' An index out of range returns Nothing instead of throwing.
				If Index >= 0 AndAlso Index < List.Count Then
					Return DirectCast(List(Index), ISchema)
				Else
					Return Nothing
				End If
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal Name As String) As ISchema Implements ISchemaCollection.Item
			Get
				' Names are lower-cased, so "Orders" and "ORDERS" find the same schema.
				Dim key As String = Name.ToLower
				If _ixName.Contains(key) Then
					Return Item(CInt(_ixName(key)))
				End If

				Return Nothing
			End Get
		End Property

		Public Function Contains(ByVal Name As String) As Boolean Implements ISchemaCollection.Contains
			Return _ixName.Contains(Name.ToLower)
		End Function


		Public Function Add(ByVal Item As ISchema) As Integer Implements ISchemaCollection.Add
			Return List.Add(Item)
		End Function

		Public Sub Remove(ByVal Item As ISchema) Implements ISchemaCollection.Remove
			List.Remove(Item)
		End Sub

		Protected Overrides Sub OnClearComplete()
			_ixName.Clear()
		End Sub

		''' <summary>
		''' When a name repeats, the index points at the most recently inserted schema with that
		''' name.
		''' </summary>
		Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
			Dim key As String = CType(value, ISchema).Name.ToLower
			If _ixName.Contains(key) Then
				_ixName(key) = index
			Else
				_ixName.Add(key, index)
			End If
		End Sub

		''' <summary>
		''' Removing index 1 from [a, b, c] drops b's key and moves c from 2 to 1. Any other schema
		''' still carrying the removed name then takes the key back.
		''' </summary>
		Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
			Dim key As String = CType(value, ISchema).Name.ToLower
			If _ixName.Contains(key) Then
				_ixName.Remove(key)
			End If
			' Schemas after the removed one move down one place.
			For i As Integer = 0 To _ixName.Count - 1
				If CInt(_ixName.GetByIndex(i)) > index Then
					_ixName.SetByIndex(i, CInt(_ixName.GetByIndex(i)) - 1)
				End If
			Next
			' A remaining schema with the same name keeps the key, the newest one first.
			For i As Integer = InnerList.Count - 1 To 0 Step -1
				If CType(InnerList(i), ISchema).Name.ToLower = key Then
					_ixName(key) = i
					Exit For
				End If
			Next
		End Sub
	End Class

End Namespace
