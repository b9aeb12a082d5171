Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLSystemAccount classes implement.
  ''' </summary>
  Public Interface IGLSystemAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property PayableAccountString() As String
    ReadOnly Property UnappliedReceiptAccountString() As String
    ReadOnly Property UnearnedIncomeAccountString() As String
  End Interface
End Namespace
