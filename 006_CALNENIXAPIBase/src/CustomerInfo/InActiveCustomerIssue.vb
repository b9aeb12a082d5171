' Flags as an error that the customer a business object refers to is not active, and can tie that
' error to a named property. The shorter Assert forwards with the name "Customer". The
' two-argument Assert adds or removes the issue under a key ending in that property name, so
' different properties on one object hold separate issues.
Namespace CustomerInfo
<Serializable()>
Public Class InActiveCustomerIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' The shown Assert overloads never use this constructor, which leaves the property name
        ' empty.
        MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, "Customer status is not active.")

    End Sub

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String)
        ' Example: PropertyName "Customer" gives the message "Customer status is not active." and
        ' ties the issue to that property.
        MyBase.New(BusinessObject, PropertyName, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, $"{PropertyName} status is not active.")

    End Sub


    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Ends in an empty segment, matching issues stored under an empty property name.
        Return $"{BusinessObject.Guid}:{GetType(InActiveCustomerIssue).FullName}:"
    End Function

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String) As String
        ' Example: for PropertyName "SponsorId" the key ends in ":SponsorId", which is what the
        ' two-argument Assert removes.
        Return $"{BusinessObject.Guid}:{GetType(InActiveCustomerIssue).FullName}:{PropertyName}"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' A plain boolean call therefore uses "Customer" as the property, in both the message and
        ' the key.
        Assert(Expression, BusinessObject, "Customer")
    End Sub

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, PropertyName As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InActiveCustomerIssue(BusinessObject, PropertyName))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
        End If
    End Sub
End Class
End Namespace
