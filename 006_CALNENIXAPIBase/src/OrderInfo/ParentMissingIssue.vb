' Builds a forbidden issue, needing no response, stating that parent information is missing for a
' product.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

  <Serializable()>
  Public Class ParentMissingIssue
    Inherits IssueBase

    Private _ProductName As String

    Public Sub New(BusinessObject As IBusinessObject, ProductName As String)
      MyBase.New(BusinessObject)
      Severity = IssueSeverityEnum.Forbidden
      ResponseRequired = False
      Caption = "Parent  Missing Issue"
      Message = "Parent information not available for " & ProductName
    End Sub

    Public Overloads Shared Function GetKey(BusinessObject As IBusinessObject) As String
      ' The key has an empty last segment; the object must not be Nothing, because Guid is read
      ' without a check.
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ParentMissingIssue).FullName)
    End Function

    ''' <summary>
    ''' The constructor does not store its ProductName here, so the getter returns Nothing until
    ''' this setter runs; the setter also rebuilds Message.
    ''' </summary>
    Public Property ProductName As String
      Get
        Return _ProductName
      End Get
      Set(value As String)
        _ProductName = value
        Message = "Parent information not available for " & ProductName
      End Set
    End Property

  End Class

End Namespace
