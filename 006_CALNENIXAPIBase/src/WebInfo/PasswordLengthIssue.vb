' A warning-level validation issue about the password being taken from the last name. Assert adds
' a new issue when the expression is True and otherwise removes the one stored under GetKey, so
' repeated calls follow the current state.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace WebInfo
<Serializable()> _
Public Class PasswordLengthIssue
    Inherits IssueBase


    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Password will be first 30 characters of the Last name provided.")
    End Sub

    ''' <summary>
    ''' Builds the key "guid:type full name:", one per business object, which Assert uses for
    ''' removal.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid.ToString(), GetType(PasswordLengthIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)

        If Expression Then
            BusinessObject.ValidationIssues.Add(New PasswordLengthIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(PasswordLengthIssue.GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
