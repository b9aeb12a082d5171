' Defines a typed collection of IPropertyInfoList items, adding add, remove and read-by-position
' access to the plain ICollection members.
Imports Microsoft.VisualBasic
Imports System, System.Collections

Namespace API.Core
Public Interface IPropertyInfoListCollection
    Inherits Collections.ICollection

#Region " Method Specifications "

    ''' <summary>
    ''' Add and Remove, and Item by position.
    ''' </summary>
    Function Add(ByVal Item As IPropertyInfoList) As Integer
    Sub Remove(ByVal Item As IPropertyInfoList)
    ''' <summary>
    ''' The indexer is read-only, so through this interface items change only via Add and Remove.
    ''' </summary>
    Default ReadOnly Property Item(ByVal Index As Integer) As IPropertyInfoList


#End Region

End Interface
End Namespace
