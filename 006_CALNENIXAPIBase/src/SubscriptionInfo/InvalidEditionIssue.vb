Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace SubscriptionInfo

    <Serializable()>
    Public Class InvalidEditionIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' The message is fixed: Print, Digital or both must be selected. The issue is an Error and
        ''' needs no response.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Edition Issue"
            Me.Message = "Subscription edition is not specified. either Print Edition or Digital Edition or Both has to be selected."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEditionIssue).FullName)
        End Function

        ''' <summary>
        ''' Add an issue to the businessobject's IssueCollection if criteria is met.
        ''' </summary>
        ''' <param name="Expression">Boolean expresion which resolves to true if the criteria is met.</param>
        ''' <param name="UserMessageText">Message to be displayed to the user for the current language</param>
       
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            If Expression Then ' Add the Issue
                BusinessObject.ValidationIssues.Add(New InvalidEditionIssue(BusinessObject))
            Else ' Remove any issue if it is already added. 
                Dim sKey As String = GetKey(BusinessObject)
                ' Contains is checked first, so clearing an issue that was never added does
                ' nothing.
                If BusinessObject.ValidationIssues.Contains(sKey) Then BusinessObject.ValidationIssues.Remove(sKey)
            End If
        End Sub


    End Class
End Namespace
