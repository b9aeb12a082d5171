' Records or clears an error-severity issue on a business object when a refund amount is larger
' than the available amount. The caller evaluates the condition itself and passes the result to
' Assert. True adds a new issue. False removes the existing one by the key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class AmountToBeRefundedIsGreaterthanAvailableAmountIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Refund amount should be less than or equal to the available amount.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Yields "<Guid>:<full type name>:", so the key belongs to one object and Remove
            ' clears only that object's copy of the issue.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AmountToBeRefundedIsGreaterthanAvailableAmountIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AmountToBeRefundedIsGreaterthanAvailableAmountIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
