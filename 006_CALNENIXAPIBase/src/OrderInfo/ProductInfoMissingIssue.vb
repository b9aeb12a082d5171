' Builds a forbidden issue, needing no response, naming which piece of information is missing for
' a product.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

  <Serializable()>
  Public Class ProductInfoMissingIssue
    Inherits IssueBase

    Private _ProductName As String
    Private _MissingObjectName As String

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, MissingObjectName As String, ProductName As String)
      ' The missing object's name goes to the base constructor and also forms the last segment of
      ' GetKey, so each missing kind on one object has its own key.
      MyBase.New(BusinessObject, MissingObjectName)
      Severity = IssueSeverityEnum.Forbidden
      ResponseRequired = False
      Caption = "Missing Product Information Issue"
      Message = MissingObjectName & " Information not available for " & ProductName
      _ProductName = ProductName
    End Sub

    Public Shared Shadows Function GetKey(BusinessObject As IBusinessObject, MissingObjectName As String) As String
      ' Key example: "{Guid}:CALNENIX.API.Base.OrderInfo.ProductInfoMissingIssue:Price" for a
      ' MissingObjectName of "Price".
      Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ProductInfoMissingIssue).FullName, MissingObjectName)
    End Function
  End Class

End Namespace
