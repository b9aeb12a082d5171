' Describes one charge transaction record as a flat set of settable fields. Most fields are
' strings; Amount, Taxamount, PostAmount and TotalAuth are Decimal, Batchnumber and Itemnumber are
' Long, and Action, Manual, Periodicpayment and TransIndicator are Integer. The record also
' inherits IAddTrace beside IBusinessObject, and, unlike its sibling record contracts here, it
' declares no audit or concurrency members of its own.
Namespace API.CreditCardInfo
  ''' <summary>
  ''' The members that the CreditCardPCChargeTransaction classes implement.
  ''' </summary>
  Public Interface ICreditCardPCChargeTransaction
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.Core.IAddTrace
    ''' <summary>
    ''' PccTransactionId is a String, and both ICreditCardReqAnswer and its read-only view expose a
    ''' member of the same name and type.
    ''' </summary>
    Property PccTransactionId() As String
    Property SettledFlag() As Boolean
    Property Ticket() As String
    ''' <summary>
    ''' Ddate is a Date, but Time, Transdate and Transtime are plain strings, so any code that
    ''' combines them into one moment has to convert the string parts itself.
    ''' </summary>
    Property Ddate() As Date
    Property Time() As String
    Property Station() As String
    Property Processor() As String
    Property Tid() As String
    Property Card() As String
    Property Issuer() As String
    Property Member() As String
    Property Expdate() As String
    Property Action() As Integer
    Property Manual() As Integer
    Property Retaci() As String
    Property Respcode() As String
    Property Downgrade() As String
    Property Transdate() As String
    Property Transtime() As String
    Property Encryptedcard() As String
    Property Periodicpayment() As Integer
    Property Batchnumber() As Long
    Property Itemnumber() As Long
    Property Cvv2Resp() As String
    Property Amount() As Decimal
    Property Reference() As String
    Property Zip() As String
    Property Street() As String
    Property Result() As String
    Property Auth() As String
    Property ResultReference() As String
    Property ResultAdd() As String
    Property Response() As String
    Property Cidnumber() As String
    Property Taxamount() As Decimal
    Property PostAmount() As Decimal
    Property TotalAuth() As Decimal
    Property Ind() As String
    Property Tranid() As String
    Property Valcode() As String
    Property Msi() As String
    Property Ret() As String
    Property Pem() As String
    Property TransIndicator() As Integer
    Property Reqaci() As String
  End Interface
End Namespace
