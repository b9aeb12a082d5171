' Plain ordered collection of property info lists, with no lookup by name. Item returns Nothing
' for an out-of-range position instead of throwing. Remove passes straight to the underlying list,
' without the Contains check that PropertyInfoList.Remove makes.
Imports System.Collections

Namespace API.Core

    <Serializable()> _
    Public Class PropertyInfoListCollection
        Inherits CollectionBase
        Implements IPropertyInfoListCollection

        Public Sub New()
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Integer) As IPropertyInfoList Implements IPropertyInfoListCollection.Item
            Get
                If Index >= 0 AndAlso Index < List.Count Then
                    Return CType(List.Item(Index), IPropertyInfoList)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Function Add(ByVal Item As IPropertyInfoList) As Integer Implements IPropertyInfoListCollection.Add
            Return List.Add(Item)
        End Function

        Public Sub Remove(ByVal Item As IPropertyInfoList) Implements IPropertyInfoListCollection.Remove
            List.Remove(Item)
        End Sub

    End Class

End Namespace
