' Describes an Error-level validation issue for an invalid membership subscription product. Its
' severity, caption and message are set as properties after the one-argument base constructor
' runs.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()> _
    Public Class InvalidMemberSubscriptionProduct
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Member Subscription Product"
            Me.Message = "The subscription product entered for membership subscriptions is not valid."
        End Sub

        ''' <summary>
        ''' No Assert exists here, so callers add the issue themselves and use this key to find or
        ''' remove it.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMemberSubscriptionProduct).FullName)
        End Function

    End Class
End Namespace
