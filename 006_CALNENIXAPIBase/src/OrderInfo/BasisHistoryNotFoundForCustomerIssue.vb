' Raises or clears a warning on a business object when no basis history exists for a customer.
' Assert is the entry point: a true expression adds a new issue, and a false one removes whatever
' is stored under GetKey's key. The message embeds the customer name and is rebuilt whenever
' CustomerName is assigned.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable()> Public Class BasisHistoryNotFoundForCustomerIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal CustomerName As String)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Basis history not found for customer Issue"
        Message = "Basis history not available for " & CustomerName & ". Define basis for this customer and then add the product."
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Nothing follows the last colon, so every customer on the same object yields the same key
        ' string.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BasisHistoryNotFoundForCustomerIssue).FullName)
    End Function

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal CustomerName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BasisHistoryNotFoundForCustomerIssue(BusinessObject, CustomerName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

    Private _CustomerName As String
    Public Property CustomerName() As String
        Get
            Return _CustomerName
        End Get
        Set(value As String)
            ' The constructor fills Message but not this field, so the getter returns Nothing
            ' until the property is set.
            _CustomerName = value
            Message = "Basis history not available for " & CustomerName & ". Define basis for this customer and then add the product."
        End Set
    End Property

    Private _ScheduleDetailsNotFound As Boolean

End Class
End Namespace
