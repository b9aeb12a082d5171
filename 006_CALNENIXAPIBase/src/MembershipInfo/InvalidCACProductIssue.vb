' Raises or clears an Error-level validation issue when a chosen CAC product's associate class
' differs from that of the Dues Schedule Associate record, or when the product has expired. Both
' conditions share one issue and one key, so the message can't tell the user which check failed.
' The caller decides the Boolean passed to Assert.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo

    <Serializable()> _
    Public Class InvalidCACProductIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid CAC Product selected. The Associate class of the Product must match the Associate Class of the Dues Schedule Associate record, additionally the Product must not be expired.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCACProductIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCACProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
