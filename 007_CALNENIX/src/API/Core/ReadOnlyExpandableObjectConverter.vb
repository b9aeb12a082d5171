Imports System.ComponentModel

Namespace API.Core
  ''' <summary>
  ''' Expands an object in a property grid as ExpandableObjectConverter does, with its properties
  ''' shown read-only.
  ''' </summary>
  Public Class ReadOnlyExpandableObjectConverter
    Inherits ExpandableObjectConverter

    Public Overrides Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As Attribute) As PropertyDescriptorCollection
      Dim Properties As New List(Of PropertyDescriptor)
      For Each Item As PropertyDescriptor In MyBase.GetProperties(context, value, attributes)
        Properties.Add(TypeDescriptor.CreateProperty(Item.ComponentType, Item, ReadOnlyAttribute.Yes))
      Next
      Return New PropertyDescriptorCollection(Properties.ToArray(), True)
    End Function
  End Class
End Namespace
