' Checks a batch detail's debit account against the general ledger cash accounts set up for its
' receipt type. Assert takes the cached cash accounts for the detail's OrgId and OrgUnitId, looks
' for one with the same receipt type code and debit account, and clears the issue on a match or
' adds it, with the code in the message, otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports System.Linq
Namespace AccountingInfo
<Serializable()> _
Public Class InvalidDebitAccountCashIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IARBatchDetail, ByVal strReceiptTypeCode As String)
        MyBase.New(BusinessObject, String.Empty, IssueSeverityEnum.Error, Nothing, False, "Receipt type " & strReceiptTypeCode & " has incorrect debit account. Please select the correct debit account")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IARBatchDetail) As String
        Return String.Format("{0}:{1}:", CType(BusinessObject, IBusinessObject).Guid, GetType(InvalidDebitAccountCashIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal BusinessObject As IARBatchDetail)
        Dim bFound As Boolean = False
        ' With no receipt type code, no lookup happens and the issue is added, with a blank code
        ' in its message.
        If Not String.IsNullOrEmpty(BusinessObject.ReceiptTypeCodeString) Then
            Dim collApplicationCashAccounts As API.GeneralLedgerInfo.IGLCashAccounts = CachedApplicationData.ApplicationDataCache.GLCashAccounts(CType(BusinessObject, IBusinessObject).BusinessContext.OrgId, CType(BusinessObject, IBusinessObject).BusinessContext.OrgUnitId)
            Dim objMatchingCashAccounts = From cashAccount As API.GeneralLedgerInfo.IGLCashAccount In collApplicationCashAccounts
                                          Where (cashAccount.ReceiptTypeCodeString = BusinessObject.ReceiptTypeCodeString AndAlso cashAccount.DebitAccountString = BusinessObject.DebitAccount)
                                          Select cashAccount
            ' SingleOrDefault gives Nothing when no account matches and throws
            ' InvalidOperationException when two or more match, so each receipt type and debit
            ' account pair must be unique in the cached list.
            If objMatchingCashAccounts.SingleOrDefault Is Nothing = False Then
                bFound = True
            End If
        End If
        If bFound = True Then
            CType(BusinessObject, IBusinessObject).ValidationIssues.Remove(GetKey(BusinessObject))
        Else
            CType(BusinessObject, IBusinessObject).ValidationIssues.Add(New InvalidDebitAccountCashIssue(BusinessObject, BusinessObject.ReceiptTypeCodeString))
        End If

    End Sub

End Class
End Namespace
