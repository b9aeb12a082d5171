' Adds or clears an error-severity issue on a batch being posted or marked for posting when its
' amounts and calculated amounts differ. Assert receives the comparison result from the caller. It
' adds the issue when True and removes it by the Guid-based key when False.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class BatchToBePostedHasUnequalAmountsIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Batch to be Posted/Marked for Posting has unequal Amounts and Calculated Amounts.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key does not include the amounts, so a later Assert(False, batch) clears the
            ' issue no matter which values caused it.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchToBePostedHasUnequalAmountsIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BatchToBePostedHasUnequalAmountsIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
