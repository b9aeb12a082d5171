' Adds or clears an error-severity issue on a batch that still has unprocessed rapid donation
' receipts and so cannot be finalized. Assert takes the caller's evaluated condition. True adds
' the issue, and False removes it by the Guid-based key from GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AccountingInfo
    <Serializable()> _
    Public Class UnprocessedReceiptsExistinDetailAsync
        Inherits CALNENIX.API.Core.Validation.IssueBase


#Region " Constructors "
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "There are unprocessed rapid donation receipt(s) for this batch. Batch cannot be finalized.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Keyed by the batch's Guid and this type name only, so one entry stands for any
            ' number of unprocessed receipts.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UnprocessedReceiptsExistinDetailAsync).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New UnprocessedReceiptsExistinDetailAsync(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


#End Region

    End Class


End Namespace
