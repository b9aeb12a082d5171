' Reports as an error that a field's value has the wrong length, with caller-supplied text and a
' caption built from the field name. Assert adds or removes the issue under a key that includes
' the field, so several fields can be flagged independently.
Namespace CustomerInfo
<Serializable()>
Public Class InvalidLengthIssue

    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, FieldName As String, strMessage As String)
        MyBase.New(BusinessObject, FieldName)
        MyBase.Severity = Core.Validation.IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        ' Example: FieldName "City" gives the caption "Invalid City length". The message is the
        ' caller's text unchanged.
        MyBase.Caption = "Invalid " & FieldName & " length"
        MyBase.Message = strMessage
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal FieldName As String) As String
        ' The field name closes the key, as in ":City". Removing one field's issue leaves the
        ' others in place.
        Return $"{BusinessObject.Guid}:{GetType(InvalidLengthIssue).FullName}:{FieldName}"
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal FieldName As String, strMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidLengthIssue(BusinessObject, FieldName, strMessage))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, FieldName))
        End If
    End Sub

End Class
End Namespace
