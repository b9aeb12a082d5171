' Asks the user a yes/no question about resetting the agency code, built on YesNoIssue. Assert
' adds the question when its expression is true and otherwise removes the entry under GetKey,
' built from the object's Guid and this type's full name.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Partial Public Class ResetAgencyCodeIssue
    Inherits CALNENIX.API.Core.Validation.YesNoIssue

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty)
        Message = "Do you want to reset the agency code?"
    End Sub


    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ResetAgencyCodeIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then  'Add the Issue
            BusinessObject.ValidationIssues.Add(New ResetAgencyCodeIssue(BusinessObject))
        Else    'Remove any issue if it is already added.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
