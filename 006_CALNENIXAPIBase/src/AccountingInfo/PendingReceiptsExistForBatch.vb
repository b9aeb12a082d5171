' Adds or clears an error-severity issue on a batch that still has pending receipts and so cannot
' be posted. Assert takes the caller's evaluated condition. True adds the issue, and False removes
' it by the Guid-based key.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class PendingReceiptsExistForBatch
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Pending receipts exist for this batch. Batch cannot be posted.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key does not count the pending receipts, so one entry per batch covers any
            ' number of them.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PendingReceiptsExistForBatch).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New PendingReceiptsExistForBatch(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
