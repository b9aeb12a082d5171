' Contract for one bill customer's balance row in a reporting job, with a total base balance, five
' numbered base balances, audit fields and detail lines.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the Far610Master classes implement.
  ''' </summary>
  Public Interface IFar610Master
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Far610MasterId() As Long
    Property ReportingJobId() As Long
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property BaseBalanceAmount() As Decimal
    ''' <summary>
    ''' BaseBalance1 through BaseBalance5 are independent settable Decimals; nothing in this
    ''' contract ties their sum to BaseBalanceAmount.
    ''' </summary>
    Property BaseBalance1() As Decimal
    Property BaseBalance2() As Decimal
    Property BaseBalance3() As Decimal
    Property BaseBalance4() As Decimal
    Property BaseBalance5() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details is a read-only IFar610Details collection of this master's lines.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IFar610Details
  End Interface
End Namespace
