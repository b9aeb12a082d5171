' Defines an Error-severity issue for a table order that is out of sequence. There is no Assert
' helper here, so GetKey is the way to find or remove the issue in a ValidationIssues collection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace NotificationServiceInfo
<Serializable()>
Public Class InvalidTableOrderIssue
    Inherits IssueBase

    ''' <summary>
    ''' Unlike the sibling issues, this one passes a short title before the message text.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Table Order Issue", "Invalid Table Order entered. Table Order is out of sequence.")

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidTableOrderIssue).FullName)
    End Function

End Class
End Namespace
