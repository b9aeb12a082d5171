' Carries an information-level note about deleting an address, with the text supplied by the
' caller. Assert adds the note with that text when its condition is true and removes it by key
' when it is false.
Namespace CustomerInfo
<Serializable()>
Public Class DeleteAddressIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, strMessage As String)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, , False, strMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key leaves out the message, so an object holds a single note of this type, and any
        ' false Assert clears it.
        Return $"{BusinessObject.Guid}:{GetType(DeleteAddressIssue).FullName}:"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, strMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DeleteAddressIssue(BusinessObject, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
