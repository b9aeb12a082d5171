' Declares one credit card BIN range record. LowerLimit and HigherLimit are held as strings rather
' than numbers, and the range code is offered both as an ICode and as a plain string. ActiveFlag
' is a settable Boolean, while the audit and concurrency members have getters only.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardBinRange classes implement.
  ''' </summary>
  Public Interface ICreditCardBinRange
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CreditCardBinRangeId() As Long
    Property BinRangeCode() As CALNENIX.API.Core.ICode
    Property BinRangeCodeString() As String
    Property LowerLimit() As String
    Property HigherLimit() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
