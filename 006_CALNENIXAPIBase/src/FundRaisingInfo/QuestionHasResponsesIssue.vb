' Adds or clears a fixed-message error issue on a business object, stating that the question
' already has responses in a registration. Assert takes a condition the caller evaluated: true
' adds a new instance to ValidationIssues, and false removes the entry at GetKey's key. A Nothing
' object causes an early return.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace FundRaisingInfo
<Serializable()>
Public Class QuestionHasResponsesIssue
    Inherits IssueBase
    ''' <summary>
    ''' Constructor 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Question has been responded in one of the registrations.")

    End Sub

    ''' <summary>
    ''' The key format is Guid, colon, full type name, colon; an absent object leaves the Guid part
    ''' empty.
    ''' </summary>
    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(QuestionHasResponsesIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuestionHasResponsesIssue).FullName)
        End If
    End Function

    Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then

            '  there is an issue - add it
            BusinessObject.ValidationIssues.Add(New QuestionHasResponsesIssue(BusinessObject))

        Else

            '  no issue - remove it
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
