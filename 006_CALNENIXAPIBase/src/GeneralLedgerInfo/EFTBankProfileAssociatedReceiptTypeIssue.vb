' Error-level validation issue telling the user that a receipt type is tied to an EFT bank profile
' and must be changed there first. GLCashAccount's DebitAccount setter asserts it when the
' organization unit's EFT info list holds an entry for the receipt type code. Assert adds an
' instance when true and removes the entry under GetKey otherwise.
Imports CALNENIX.API.Core

Namespace GeneralLedgerInfo
''' <summary>
''' Exposing issue if the receipt type is associated with an EFT bank profile
''' </summary>
<Serializable()>
Public Class EFTBankProfileAssociatedReceiptTypeIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByRef BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "This Receipt type is associated with the EFT bank profile. Please change the receipt type for the EFT bank profile first.")
    End Sub

    ''' <summary>
    ''' The same Guid-plus-type-name text must be used with both Contains and Remove.
    ''' </summary>
    Public Shared Function GetKey(ByRef BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Base.GeneralLedgerInfo.EFTBankProfileAssociatedReceiptTypeIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New Base.GeneralLedgerInfo.EFTBankProfileAssociatedReceiptTypeIssue(BusinessObject))
        Else
            'This should be an exact one to match.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class
End Namespace
