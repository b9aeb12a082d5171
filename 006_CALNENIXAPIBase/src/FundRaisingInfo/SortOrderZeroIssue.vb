' Adds or clears a fixed-message error issue saying a sort order cannot be 0. The check itself is
' done by the caller; Assert adds a new instance to the business object's ValidationIssues when
' told true and removes the GetKey entry when told false, doing nothing for a Nothing object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class SortOrderZeroIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Sort Order can not be 0.")

    End Sub

    ''' <summary>
    ''' There is one key per object per issue type: the Guid, then the full type name, each ending
    ''' in a colon.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(SortOrderZeroIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SortOrderZeroIssue).FullName)
        End If
    End Function
    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New SortOrderZeroIssue(BusinessObject))
        Else
            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
