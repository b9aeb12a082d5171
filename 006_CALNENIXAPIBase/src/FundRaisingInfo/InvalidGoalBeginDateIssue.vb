' Reports an invalid goal begin or end date as an error issue on a business object, with both
' dates sharing this one type and key. Assert adds the issue when the caller's condition is true
' and removes it, located by GetKey, when the condition is false.
Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo

''' <summary>
''' "Invalid Goal Begin or Goal End Date."
''' </summary>    
<Serializable()> _
Public Class InvalidGoalBeginDateIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Goal Begin or Goal End Date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(InvalidGoalBeginDateIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidGoalBeginDateIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' A caller that checks the begin and end dates separately must combine the results before
    ''' calling, since a false from the second check would remove an issue the first one raised.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject IsNot Nothing Then
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidGoalBeginDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End If
    End Sub
End Class

End Namespace
