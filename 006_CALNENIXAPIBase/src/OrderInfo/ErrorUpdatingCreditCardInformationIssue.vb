Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    ''' <summary>
    ''' Error raised when a line's credit card information could not be updated; the message says why
    ''' (e.g. the payment processor's answer).
    ''' </summary>
    <Serializable()> Public Class ErrorUpdatingCreditCardInformationIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, Message)
            Caption = "Error Updating Credit Card Information"
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUpdatingCreditCardInformationIssue).FullName)
        End Function

        ''' <summary>
        ''' True raises the issue with Message in place of an earlier one; False removes it.
        ''' </summary>
        Public Shared Sub Assert(ByVal BusinessObject As IBusinessObject, ByVal Expression As Boolean, ByVal Message As String)
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            If Expression Then BusinessObject.ValidationIssues.Add(New ErrorUpdatingCreditCardInformationIssue(BusinessObject, Message))
        End Sub

    End Class

End Namespace
