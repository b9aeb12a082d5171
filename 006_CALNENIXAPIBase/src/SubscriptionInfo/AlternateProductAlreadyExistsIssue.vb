Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace SubscriptionInfo

    <Serializable()> _
    Public Class AlternateProductAlreadyExistsIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            ' No response is required; the user is told, not asked.
            Me.ResponseRequired = False
            Me.Caption = "Alternate Product Already Exists Issue"
            Me.Message = Message
        End Sub

        ''' <summary>
        ''' The key joins the object's Guid and this type's full name, so it identifies this issue
        ''' on one object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AlternateProductAlreadyExistsIssue).FullName)
        End Function

        ''' <summary>
        ''' Add an issue to the businessobject's IssueCollection if criteria is met.
        ''' </summary>
        ''' <param name="Expression">Boolean expresion which resolves to true if the criteria is met.</param>
        ''' <param name="UserMessageText">Message to be displayed to the user for the current language</param>
       
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, ByVal Message As String)
            If Expression Then ' Add the Issue
                BusinessObject.ValidationIssues.Add(New AlternateProductAlreadyExistsIssue(BusinessObject, Message))
            Else ' Remove any issue if it is already added. 
                Dim sKey As String = GetKey(BusinessObject)
                ' Contains is checked first, so clearing an issue that was never added does
                ' nothing.
                If BusinessObject.ValidationIssues.Contains(sKey) Then BusinessObject.ValidationIssues.Remove(sKey)
            End If
        End Sub


    End Class
End Namespace
