' Describes, at information level, a relationship that could not be created for a named customer.
' The Message is kept in step with CustomerName, and GetKey is provided, but no Assert helper is,
' so callers add and remove this issue themselves.
Namespace CustomerInfo
<Serializable()>
Public Class CreateRelationshipIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Private _CustomerName As String

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, UniqueKey As String, ProductName As String)
        MyBase.New(BusinessObject)
        MyBase.Severity = Core.Validation.IssueSeverityEnum.Information
        MyBase.ResponseRequired = False
        MyBase.Caption = "Relationship could not be created"
        ' The third constructor argument becomes the customer name. It must be stored before the
        ' message is built, otherwise the message would end without the name.
        _CustomerName = ProductName
        MyBase.Message = "Relationship could not be created for customer " & CustomerName
    End Sub

    Public Property CustomerName As String
        Get
            Return _CustomerName
        End Get
        Set
            _CustomerName = Value
            ' Setting the name rebuilds Message. For example, assigning "Smith" yields
            ' "Relationship could not be created for customer Smith".
            MyBase.Message = "Relationship could not be created for customer " & CustomerName
        End Set
    End Property

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(CreateRelationshipIssue).FullName}:"
    End Function

End Class
End Namespace
