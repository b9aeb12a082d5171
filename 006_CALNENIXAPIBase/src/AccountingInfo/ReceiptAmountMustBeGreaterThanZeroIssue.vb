' Adds or clears an error-severity issue on a business object whose receipt amount is not greater
' than zero. Assert receives the caller's evaluated condition. It adds the issue when True and
' removes it by the key from GetKey when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class ReceiptAmountMustBeGreaterThanZeroIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The Receipt amount must be greater than Zero")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key does not contain the amount, so checking 0 and then -5 on the same object
            ' reuses one key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptAmountMustBeGreaterThanZeroIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ReceiptAmountMustBeGreaterThanZeroIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class


End Namespace
