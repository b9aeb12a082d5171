' Carries an error about a volunteer quantity that cannot be updated, with the wording supplied by
' the caller. Assert adds the issue with that text or removes it by key.
Namespace CustomerInfo
<Serializable()>
Public Class CannotUpdateVoluteerQuantityIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, strMsg As String)

        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, , False, strMsg)

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key leaves out the message, so a false Assert clears the issue whatever text it
        ' carried. A single object can hold only one of these issues at a time under this key.
        Return $"{BusinessObject.Guid}:{GetType(CannotUpdateVoluteerQuantityIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, strMsg As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotUpdateVoluteerQuantityIssue(BusinessObject, strMsg))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
