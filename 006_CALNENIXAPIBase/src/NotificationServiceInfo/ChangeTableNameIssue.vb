' Adds or clears an Error-severity issue telling the user that the current table name is
' ATTACHMENTS and must be deleted or renamed. Assert adds it to the object's ValidationIssues or
' removes it from them.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace NotificationServiceInfo
<Serializable>
Public Class ChangeTableNameIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)

        'The severity may also need to be set based on the current action
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing,  False, "Current TableName is <ATTACHMENTS>.Please delete or rename it.")

    End Sub

    ''' <summary>
    ''' The key is the object's Guid, a colon, this class's full type name and a trailing colon, so
    ''' each business object has one key for this issue.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangeTableNameIssue).FullName)
    End Function

    Public Overloads Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ChangeTableNameIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
