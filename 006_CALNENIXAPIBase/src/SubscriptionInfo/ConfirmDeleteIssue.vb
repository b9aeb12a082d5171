' Raises a Question-severity confirmation before a run of subscription issues is deleted, with Yes
' and No responses attached. Assert adds the issue to the object's ValidationIssues when its
' expression is true. Otherwise it removes whatever is stored under GetKey, which is built from
' the object's Guid and this type's full name, so adding and removing work on the same entry.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Public Class ConfirmDeleteIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase
    ''' <summary>
    ''' ConfirmDeleteIssue constructor
    ''' </summary>
    ''' <param name="BusinessObject">BusinessObject on which the Issue is generated</param>
    ''' <param name="sMessageText">Confirmation Message Text</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal sMessageText As String)
        MyBase.New(BusinessObject)
        Caption = "Delete Confirmation"
        Message = sMessageText
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Question

        ' The response text here and below is what the user sees: Yes confirms the deletion and No
        ' cancels it.
        Dim iResponse As New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.Yes, True, "Delete all issues")
        Me.Responses.Add(iResponse)

        iResponse = New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, True, "Cancel delete")
        Me.Responses.Add(iResponse)

    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConfirmDeleteIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal IssueNumber As Integer, ByVal Volume As Integer)
        Dim sMssg As String
        ' A Volume above zero switches to the volume wording. IssueNumber 5 with Volume 0 asks
        ' about issues from Issue 5, and with Volume 2 asks about volumes from Volume 2 Issue 5.
        If Expression Then
            'If there is a volume associated to the selected issue
            sMssg = String.Format("Are you sure you want delete all the Issues starting from Issue {0} ?", IssueNumber.ToString())

            'Provided the subscription IS a volumes subscriptions
            If Volume > 0 Then
                sMssg = String.Format("Are you sure you want delete all the Volumes starting from Volume {0} Issue {1} ?", Volume.ToString(), IssueNumber.ToString())
            End If

            BusinessObject.ValidationIssues.Add(New ConfirmDeleteIssue(BusinessObject, sMssg))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
