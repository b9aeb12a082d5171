' Adds or clears an Error-severity issue saying that only one test recipient record may exist per
' Organization and Organization Unit. Unlike the other issue classes here, it passes True as the
' fifth base argument. Assert adds the issue on True and removes it by GetKey on False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace NotificationServiceInfo
<Serializable>
Public Class TestNotificationRecipientExistIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "A single test recipient record can exist for one Organization and Organization Unit.")

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TestNotificationRecipientExistIssue).FullName)
    End Function

    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New TestNotificationRecipientExistIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
