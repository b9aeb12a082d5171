' Raises or clears an Error-level validation issue for a record that names a Product while its
' Create CAC Order Line flag is false, with Assert toggling it on the owning business object from
' a single Boolean.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo

    <Serializable()> _
    Public Class CannotDefineProductIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Product cannot be specified if Create CAC Order Line Flag is False.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDefineProductIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' A true expression calls Add with a new instance each time, with no check for one
            ' already present.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotDefineProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
End Namespace
