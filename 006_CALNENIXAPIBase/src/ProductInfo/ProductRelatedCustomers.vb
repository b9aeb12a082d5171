' Collection of a product's related customers that adds no behavior of its own; each of its four
' constructors only forwards to the generated base collection.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ProductInfo
<Serializable()>
Public Class ProductRelatedCustomers
  Inherits CALNENIX.API.Generated.ProductInfo.ProductRelatedCustomers

#Region " Constructors "

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

#End Region

End Class
End Namespace
