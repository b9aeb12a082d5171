' Records or clears an Error-severity issue on a business object saying that another attachment
' table exists. The message is fixed, and the constructor passes an empty string and Nothing for
' the other base arguments.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace NotificationServiceInfo
<Serializable>
Public Class AnotherAttachmentTableExistsIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Another attachment table exists.Please delete or rename that.")

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnotherAttachmentTableExistsIssue).FullName)
    End Function

    ''' <summary>
    ''' When Expression is True a new issue is added; when it is False the entry under the GetKey
    ''' string is removed, so a caller can pass the result of its check every time.
    ''' </summary>
    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AnotherAttachmentTableExistsIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
