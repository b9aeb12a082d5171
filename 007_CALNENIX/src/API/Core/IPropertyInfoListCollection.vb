Imports Microsoft.VisualBasic
Imports System, System.Collections

Namespace API.Core
Public Interface IPropertyInfoListCollection
    Inherits Collections.ICollection

#Region " Method Specifications "

    ''' <summary>
    ''' Only Add and Remove are declared; items are reached through ICollection enumeration.
    ''' </summary>
    Function Add(ByVal Item As IPropertyInfoList) As Integer
    Sub Remove(ByVal Item As IPropertyInfoList)


#End Region

End Interface
End Namespace
