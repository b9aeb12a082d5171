' Asks whether an expired subscription or membership order line should be renewed, offering Yes as
' the default and No as the other answer. Assert adds a fresh question when Expression is true and
' removes the entry under the object's key when it is false. A Nothing object is ignored. The key
' has no UniqueKey part, so every such question on one object shares it.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
    ''' <summary>
    ''' Asks whether an expired subscription or membership order should be renewed.
    ''' </summary>
    <Serializable()>
    Public Class OrderLineExpiredConfirmationIssue : Inherits IssueBase

        ''' <summary>
        ''' Scratch holder used while building the responses; once the constructor finishes, it
        ''' refers to the No response.
        ''' </summary>
        Private _IssueResponse As IssueResponse

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Question
            ResponseRequired = True
            Caption = "Expired order renwal confirmation"

            ' Only an order detail whose Subsystem is exactly "SUB" gets the subscription wording;
            ' other subsystems, and objects that are not order details, get the membership
            ' wording.
            If TypeOf (BusinessObject) Is IOrderDetail AndAlso CType(BusinessObject, IOrderDetail).Subsystem = "SUB" Then
                Message = "Subscription has expired. Do you wish to renew this order?"
            Else
                Message = "Membership has expired. Do you wish to renew this order?"
            End If

            If TypeOf (BusinessObject) Is IOrderDetail Then
                ' Reference is set to the order line number only for order details and is left to
                ' the base otherwise.
                Reference = CType(BusinessObject, IOrderDetail).OrderLineNumber
            End If

            '//Create the Possible Responses
            _IssueResponse = New IssueResponse(StandardResponseEnum.Yes, Nothing, "Renew expired order.")
            Me.Responses.Add(_IssueResponse)
            ' Yes is made the default before No is added, so an unanswered question falls back to
            ' renewing.
            Me.Responses.DefaultResponse = _IssueResponse

            _IssueResponse = New IssueResponse(StandardResponseEnum.No, Nothing, "Do not renew expired order.")
            Me.Responses.Add(_IssueResponse)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                ' Guid g gives "g:<full type name>:" with an empty last part.
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderLineExpiredConfirmationIssue).FullName)
            Else
                Return String.Empty
            End If
        End Function

        Public Shared Sub Assert(Expression As Boolean, BusinessObject As IBusinessObject)
            ' A Nothing object makes Assert do nothing, since both branches read it.
            If BusinessObject IsNot Nothing Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New OrderLineExpiredConfirmationIssue(BusinessObject))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub

    End Class
End Namespace
