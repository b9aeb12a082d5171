' Information-level issue raised when the advertising agency customer is not active. Assert adds a
' new issue when the expression is true. When it is false, Assert removes the entry whose key
' joins the object's Guid and this type's full name, leaving other issues on the object untouched.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class InvalidAgencyCustomerStatusIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, , , "Advertising Agency Customer must be ACTIVE.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The trailing segment is empty, so no property name is part of this key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyCustomerStatusIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAgencyCustomerStatusIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
