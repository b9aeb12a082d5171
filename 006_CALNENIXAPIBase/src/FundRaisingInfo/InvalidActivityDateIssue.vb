' Raises or clears the error that an activity date is earlier than the appeal begin date, keyed by
' business object and issue type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class InvalidActivityDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Activity Date must be greater than or equal to Appeal Begin Date.")
    End Sub

    ''' <summary>
    ''' The key is the object's Guid, a colon, this type's full name and a trailing colon, and
    ''' Assert removes the issue by this key.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Concat(String.Empty, ":", GetType(InvalidActivityDateIssue).FullName, ":")
        End If
        Return String.Concat(BusinessObject.Guid, ":", GetType(InvalidActivityDateIssue).FullName, ":")
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        ' A Nothing object makes Assert do nothing. Otherwise True adds a new issue to the
        ' object's own ValidationIssues, and False removes it by key.
        If BusinessObject Is Nothing Then Exit Sub

        If Expression = True Then
            BusinessObject.ValidationIssues.Add(New InvalidActivityDateIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub


End Class
End Namespace
