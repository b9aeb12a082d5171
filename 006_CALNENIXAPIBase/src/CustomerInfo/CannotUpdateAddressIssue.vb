' Raises or clears an Error issue saying an address cannot be edited while uninvoiced orders refer
' to it. Assert chooses which from the expression the caller passes.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class CannotUpdateAddressIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, "Address cannot be edited. Uninvoiced orders exist referring this address.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no object, the Guid part of the key is empty, which gives ":<full type name>:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(CannotUpdateAddressIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotUpdateAddressIssue).FullName)
        End If
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object ends the call with no change. Otherwise True adds a fresh issue, and
        ' False removes the entry stored under GetKey.
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotUpdateAddressIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(CannotUpdateAddressIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
