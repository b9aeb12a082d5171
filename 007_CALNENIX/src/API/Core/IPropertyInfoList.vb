' Declares a collection of IPropertyInfo metadata that can be looked up by position or by property
' name. A lookup by column name returns an IValuePropertyInfo instead. Add returns an Integer,
' ItemIndex maps a name or an item to its position, and Remove works by item or by name.
Imports Microsoft.VisualBasic
Imports System, System.Collections

Namespace API.Core
Public Interface IPropertyInfoList
    Inherits Collections.ICollection

#Region " Property Specifications "

    ReadOnly Property Column(ByVal ColumnName As String) As IValuePropertyInfo
    Default ReadOnly Property Item(ByVal Index As Integer) As IPropertyInfo
    Default ReadOnly Property Item(ByVal Name As String) As IPropertyInfo
    Property Schema() As ISchema

    ReadOnly Property ItemIndex(ByVal Name As String) As Integer
    ReadOnly Property ItemIndex(ByVal Item As IPropertyInfo) As Integer

#End Region

#Region " Method Specifications "

    Function Add(ByVal Item As IPropertyInfo) As Integer
    Sub Remove(ByVal Item As IPropertyInfo)
    Sub Remove(ByVal Name As String)
    Function Contains(ByVal Name As String) As Boolean

    ''' <summary>
    ''' Name checks come in three forms: Contains, ContainsProperty and ContainsColumn. The column
    ''' check pairs with the Column lookup, which uses a different key from Item by name.
    ''' </summary>
    Function ContainsProperty(ByVal Name As String) As Boolean
    Function ContainsColumn(ByVal ColumnName As String) As Boolean

#End Region

End Interface
End Namespace
