' Describes an Error-level validation issue for invalid minimum and maximum schedule amounts,
' picking one of three messages from the InvalidAmount value passed in. It has no Assert, so
' callers add and remove it themselves and use GetKey to find it.
Imports System.Web.HttpUtility
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo

    <Serializable()> _
    Public Class InvalidScheduleAmountIssue
        Inherits IssueBase

        ''' <summary>
        ''' Members take the implicit values 0, 1 and 2 in declaration order.
        ''' </summary>
        Public Enum InvalidAmount
            MaxAmountMinAmountCannotBeZero
            MaxAmountCannotBeZero
            MaxAmountLessThanMinAmount
        End Enum

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ErrEnum As InvalidAmount)
            MyBase.New(BusinessObject)

            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Schedule Amount Issue"
            ' An integer cast to InvalidAmount outside 0 to 2 matches no Case, so Message keeps
            ' whatever the base constructor gave it.
            Select Case ErrEnum
                Case InvalidScheduleAmountIssue.InvalidAmount.MaxAmountCannotBeZero
                    Me.Message = "Maximum amount cannot be zero."
                Case InvalidScheduleAmountIssue.InvalidAmount.MaxAmountLessThanMinAmount
                    Me.Message = "Maximum amount cannot be less than minimum amount."
                Case InvalidScheduleAmountIssue.InvalidAmount.MaxAmountMinAmountCannotBeZero
                    Me.Message = "Maximum amount and minimum amount cannot be zero."
            End Select

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidScheduleAmountIssue).FullName)
        End Function
    End Class
End Namespace
