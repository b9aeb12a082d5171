' Adds or clears an error-severity issue on a collection when no Direct/Deferred accounting batch
' is open for receipt entry. The issue carries no business object and is keyed by a fixed name, so
' one key serves every collection.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo

    <Serializable()> _
    Public Class BatchHasToBeOpenForReceiptEntry
        Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "
        Public Sub New()
            ' Passes no business object and the fixed name BATCH_NOT_OPEN_FOR_RECEIPT_ENTRY.
            ' GetKey repeats the same name.
            MyBase.New(Nothing, "BATCH_NOT_OPEN_FOR_RECEIPT_ENTRY", IssueSeverityEnum.Error, Nothing, False, "A Direct/Deferred Accounting Batch has to be open for entering receipts")
        End Sub

        Public Shared Function GetKey() As String
            ' Builds ":" + full type name + ":BATCH_NOT_OPEN_FOR_RECEIPT_ENTRY". The leading colon
            ' stands where an object's Guid would go, and the name must match the constructor's
            ' for Remove to find the issue.
            Return String.Format(":{0}:{1}", GetType(BatchHasToBeOpenForReceiptEntry).FullName, "BATCH_NOT_OPEN_FOR_RECEIPT_ENTRY")
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If Expression Then
                BusinessObjectCollection.ValidationIssues.Add(New BatchHasToBeOpenForReceiptEntry())
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey())
            End If
        End Sub

#End Region
    End Class
End Namespace
