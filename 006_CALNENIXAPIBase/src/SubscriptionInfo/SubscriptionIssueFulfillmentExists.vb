Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace SubscriptionInfo

    <Serializable()>
    Public Class SubscriptionIssueFulfillmentExists
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' The message is fixed and an Error, with no response required, so callers pass only the
        ''' object.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Subscription Issues have been fullifiled for product"
            Me.Message = "This subscription edition cannot be changed because Issues have already been fulfilled ."
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SubscriptionIssueFulfillmentExists).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            If Expression Then ' Add the Issue
                BusinessObject.ValidationIssues.Add(New SubscriptionIssueFulfillmentExists(BusinessObject))
            Else ' Remove any issue if it is already added. 
                Dim sKey As String = GetKey(BusinessObject)
                ' Contains is checked first, so clearing an issue that was never added does
                ' nothing.
                If BusinessObject.ValidationIssues.Contains(sKey) Then BusinessObject.ValidationIssues.Remove(sKey)
            End If
        End Sub


    End Class
End Namespace
