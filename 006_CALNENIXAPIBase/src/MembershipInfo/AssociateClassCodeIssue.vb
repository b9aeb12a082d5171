' Raises or clears an Error-level validation issue on a business object whose Associate Class Code
' is set for a product that isn't type CAC or has no Membership Associates record. Assert adds the
' issue when its expression is true and otherwise removes it by the key from GetKey.
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo

    <Serializable()> _
    Public Class AssociateClassCodeIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Associate Class Code can only be set for Products with Product Type Code 'CAC' and there is no corresponding record for the product in Membership Associates table.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' BusinessObject must not be Nothing, since its Guid is read directly.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AssociateClassCodeIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AssociateClassCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
