' Raises or clears an Error-level validation issue for two subscription benefits where the later
' one ends before the earlier one. Its key differs from InvalidBeginDateIssue's only through the
' type's full name, so the two issues get different keys for the same object.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidBeginDateIssue2
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "There are two subscription benefits, the later one having Effective End Date less than the ealier subscription benefit Effective End Date.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' For an object whose Guid prints as G, the key is G, a colon, this type's full name
            ' and a trailing colon.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBeginDateIssue2).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBeginDateIssue2(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
