' Presents one credit card request-and-answer record as typed properties over values held by the
' BusinessObject base. Nearly every property passes its own name as a string key to the base
' Getter and converts the returned Object with CType. Because of that, the key, the property name,
' the interface member and the entry in the sort list must stay spelled alike. Seven text
' properties return Friend fields instead, and four properties also write back through Setter.
' Five constructors forward straight to the base, and the shared PropertyDescriptors method
' supplies the bindable properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace CreditCardInfo
''' <summary>
''' Serializable lets the runtime formatter persist instances, and the SerializationInfo constructor
''' further down is the matching entry point when an object is read back.
''' </summary>
<Serializable()> _
<Description("Credit Card Req Answer View")> Public Class CreditCardReqAnswerView
  Inherits BusinessObject
  Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView


  ''' <summary>
  ''' Creates a detached object: unlike the other overloads it hands the base no container, row or
  ''' schema.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Equivalent to calling New(Container, Nothing): the object joins the collection with no DataRow
  ''' behind it.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Passes the owning collection and a DataRow straight to the base; none of the five overloads
  ''' adds logic of its own to construction.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Forwarded unchanged; this is the only overload that gives the base a schema rather than a
  ''' container.
  ''' </summary>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Has the signature .NET serialization looks for when it rebuilds a custom-serialized object, so
  ''' it must keep exactly these parameter types; the stream contents are left to the base to read.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub


  ''' <summary>
  ''' Reports CreditCardReqAnswerViewList as the collection type for this object; because it is an
  ''' override, callers can ask the object for its list type instead of naming the list class
  ''' themselves.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(CreditCardReqAnswerViewList)
    End Get
  End Property


#Region " Properties and Methods "


  ''' <summary>
  ''' Every data property below follows the same pattern: Getter is asked for the value under a key
  ''' equal to the property name, and CType converts the Object to the declared type. For Long, a
  ''' Nothing converts to 0, while a value that cannot convert, such as DBNull.Value, raises
  ''' InvalidCastException.
  ''' </summary>
  Public overridable  ReadOnly Property CreditCardReqAnswerId() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CreditCardReqAnswerId
    Get
      Return CType (Getter("CreditCardReqAnswerId"), Long)
    End Get
  End Property

  ''' <summary>
  ''' For String properties CType of Nothing stays Nothing rather than becoming an empty string, so
  ''' callers should test with String.IsNullOrEmpty instead of comparing to String.Empty.
  ''' </summary>
  Public overridable  ReadOnly Property OrganizationId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OrganizationId
    Get
      Return CType (Getter("OrganizationId"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property OrganizationUnitId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OrganizationUnitId
    Get
      Return CType (Getter("OrganizationUnitId"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property Requester() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Requester
    Get
      Return CType (Getter("Requester"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property MasterCustomerId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.MasterCustomerId
    Get
      Return CType (Getter("MasterCustomerId"), String)
    End Get
  End Property

  ''' <summary>
  ''' Declared Integer rather than Long, so a stored numeric value above 2,147,483,647 makes CType
  ''' throw OverflowException instead of returning.
  ''' </summary>
  Public overridable  ReadOnly Property SubCustomerId() As Integer _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.SubCustomerId
    Get
      Return CType (Getter("SubCustomerId"), Integer)
    End Get
  End Property

  Public overridable  ReadOnly Property Address1() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Address1
    Get
      Return CType (Getter("Address1"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property PostalCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PostalCode
    Get
      Return CType (Getter("PostalCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property Batch() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Batch
    Get
      Return CType (Getter("Batch"), String)
    End Get
  End Property

  ''' <summary>
  ''' ReceiptNumber and VoucherNumber come back as Long; VoucherNumberString further down is a
  ''' separate Friend-backed text value, not a conversion of this one.
  ''' </summary>
  Public overridable  ReadOnly Property ReceiptNumber() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReceiptNumber
    Get
      Return CType (Getter("ReceiptNumber"), Long)
    End Get
  End Property

  Public overridable  ReadOnly Property VoucherNumber() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.VoucherNumber
    Get
      Return CType (Getter("VoucherNumber"), Long)
    End Get
  End Property

  Public overridable  ReadOnly Property CCAcctNumber() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCAcctNumber
    Get
      Return CType (Getter("CCAcctNumber"), String)
    End Get
  End Property

  ''' <summary>
  ''' For DateTime properties a Nothing from Getter becomes DateTime.MinValue (1 January of year 1),
  ''' so an unset date cannot be told apart from that value through this property.
  ''' </summary>
  Public overridable  ReadOnly Property CCExpirationDate() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCExpirationDate
    Get
      Return CType (Getter("CCExpirationDate"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property CurrencyCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CurrencyCode
    Get
      Return CType (Getter("CurrencyCode"), String)
    End Get
  End Property

  ''' <summary>
  ''' Amounts use Decimal; a Nothing converts to 0, so a missing amount reads as zero rather than
  ''' failing.
  ''' </summary>
  Public overridable  ReadOnly Property ActualAmount() As Decimal _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ActualAmount
    Get
      Return CType (Getter("ActualAmount"), Decimal)
    End Get
  End Property

  ''' <summary>
  ''' Read under its own key, independently of ActualAmount and CurrencyCode; no currency conversion
  ''' between the two amounts happens in this class.
  ''' </summary>
  Public overridable  ReadOnly Property BaseAmount() As Decimal _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.BaseAmount
    Get
      Return CType (Getter("BaseAmount"), Decimal)
    End Get
  End Property

  Public overridable  ReadOnly Property MerchantId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.MerchantId
    Get
      Return CType (Getter("MerchantId"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property Application() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Application
    Get
      Return CType (Getter("Application"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property Comments() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Comments
    Get
      Return CType (Getter("Comments"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ReqTimestamp() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReqTimestamp
    Get
      ' Request and answer times are separate keys and no elapsed time is computed here. If either
      ' one was unset it reads as DateTime.MinValue, so a difference taken by a caller could span
      ' about two thousand years.
      Return CType (Getter("ReqTimestamp"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property AnswerTimestamp() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AnswerTimestamp
    Get
      Return CType (Getter("AnswerTimestamp"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property ReqStatusDate() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReqStatusDate
    Get
      Return CType (Getter("ReqStatusDate"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property LogMessage() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.LogMessage
    Get
      Return CType (Getter("LogMessage"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property RejectReason() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.RejectReason
    Get
      Return CType (Getter("RejectReason"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCAuthorization() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCAuthorization
    Get
      Return CType (Getter("CCAuthorization"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property AuthReference() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AuthReference
    Get
      Return CType (Getter("AuthReference"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property SettlementNumber() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.SettlementNumber
    Get
      Return CType (Getter("SettlementNumber"), Long)
    End Get
  End Property

  ''' <summary>
  ''' Boolean flags convert by Visual Basic rules: a numeric 0 gives False, any other number gives
  ''' True, and Nothing gives False.
  ''' </summary>
  Public overridable  ReadOnly Property IcvFileMovedFlag() As Boolean _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.IcvFileMovedFlag
    Get
      Return CType (Getter("IcvFileMovedFlag"), Boolean)
    End Get
  End Property

  Public overridable  ReadOnly Property PccTransactionId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PccTransactionId
    Get
      Return CType (Getter("PccTransactionId"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ItemNumber() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ItemNumber
    Get
      Return CType (Getter("ItemNumber"), Long)
    End Get
  End Property

  ''' <summary>
  ''' Kept apart from ReceiptNumber. A 0 here may mean either a stored zero or a Nothing from
  ''' Getter, because both convert to 0.
  ''' </summary>
  Public overridable  ReadOnly Property OriginalReceiptNumber() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalReceiptNumber
    Get
      Return CType (Getter("OriginalReceiptNumber"), Long)
    End Get
  End Property

  ''' <summary>
  ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so nothing in this
  ''' class can change the audit values or the concurrency counter.
  ''' </summary>
  Public overridable  ReadOnly Property AddedBy() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AddedBy
    Get
      Return CType (Getter("AddedBy"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property AddedOn() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AddedOn
    Get
      Return CType (Getter("AddedOn"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property ChangedBy() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ChangedBy
    Get
      Return CType (Getter("ChangedBy"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ChangedOn() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ChangedOn
    Get
      Return CType (Getter("ChangedOn"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property ConcurrencyId() As Long _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ConcurrencyId
    Get
      Return CType (Getter("ConcurrencyId"), Long)
    End Get
  End Property

  Public overridable  ReadOnly Property DeferredCCAuthExpDate() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.DeferredCCAuthExpDate
    Get
      Return CType (Getter("DeferredCCAuthExpDate"), System.DateTime)
    End Get
  End Property

  ''' <summary>
  ''' ApprovedFlag is the Boolean read through Getter. The Approved property further down is a
  ''' separate String held in a Friend field, so the two can disagree if only one of them is filled.
  ''' </summary>
  Public overridable  ReadOnly Property ApprovedFlag() As Boolean _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ApprovedFlag
    Get
      Return CType (Getter("ApprovedFlag"), Boolean)
    End Get
  End Property

  Public overridable  ReadOnly Property OriginalAuthReference() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalAuthReference
    Get
      Return CType (Getter("OriginalAuthReference"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ReqTypeCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReqTypeCode
    Get
      Return CType (Getter("ReqTypeCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ReqStatusCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReqStatusCode
    Get
      Return CType (Getter("ReqStatusCode"), String)
    End Get
  End Property
  ''' <summary>
  ''' CCName, the address fields and the contact fields that follow are plain String lookups.
  ''' CityStateZip below is not assembled from City, State and PostalCode here but returned from its
  ''' own field.
  ''' </summary>
  Public overridable  ReadOnly Property CCName() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCName
    Get
      Return CType (Getter("CCName"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property City() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.City
    Get
      Return CType (Getter("City"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property State() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.State
    Get
      Return CType (Getter("State"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CountryCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CountryCode
    Get
      Return CType (Getter("CountryCode"), String)
    End Get
  End Property

  ''' <summary>
  ''' CountryDescription is itself read through Getter, whereas SourceCountryDescription further
  ''' down comes from a Friend field; the two description properties are filled by different routes.
  ''' </summary>
  Public overridable  ReadOnly Property CountryDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CountryDescription
    Get
      Return CType (Getter("CountryDescription"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property FirstName() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.FirstName
    Get
      Return CType (Getter("FirstName"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property LastName() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.LastName
    Get
      Return CType (Getter("LastName"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property HomePhone() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.HomePhone
    Get
      Return CType (Getter("HomePhone"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property EmailAddress() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.EmailAddress
    Get
      Return CType (Getter("EmailAddress"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CustomerIpAddress() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CustomerIpAddress
    Get
      Return CType (Getter("CustomerIpAddress"), String)
    End Get
  End Property

  ''' <summary>
  ''' A separate key from CCAcctNumber; no masking or truncation of the full account number takes
  ''' place in this class.
  ''' </summary>
  Public overridable  ReadOnly Property PartialCCAccountNumber() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PartialCCAccountNumber
    Get
      Return CType (Getter("PartialCCAccountNumber"), String)
    End Get
  End Property

  ''' <summary>
  ''' The Integer value comes by key. CCIssuerNumberString is a separate Friend field, so this
  ''' number and its text form are not kept in step here.
  ''' </summary>
  Public overridable  ReadOnly Property CCIssuerNumber() As Integer _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCIssuerNumber
    Get
      Return CType (Getter("CCIssuerNumber"), Integer)
    End Get
  End Property

  Public overridable  ReadOnly Property PaymentHandler() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PaymentHandler
    Get
      Return CType (Getter("PaymentHandler"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCStartDate() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCStartDate
    Get
      Return CType (Getter("CCStartDate"), System.DateTime)
    End Get
  End Property
  ''' <summary>
  ''' This result code and the response and error codes that follow are returned as stored text; the
  ''' class interprets none of them.
  ''' </summary>
  Public overridable  ReadOnly Property AVSResult() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AVSResult
    Get
      Return CType (Getter("AVSResult"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CvvResult() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CvvResult
    Get
      Return CType (Getter("CvvResult"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ErrorCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ErrorCode
    Get
      Return CType (Getter("ErrorCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property RequestToken() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.RequestToken
    Get
      Return CType (Getter("RequestToken"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property OriginalRequestToken() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalRequestToken
    Get
      Return CType (Getter("OriginalRequestToken"), String)
    End Get
  End Property

  ''' <summary>
  ''' ReqTypeCode and OriginalReqTypeCode are plain strings, whereas ReceiptTypeCode further down is
  ''' cast to ICode; only that one is returned as a code object.
  ''' </summary>
  Public overridable  ReadOnly Property OriginalReqTypeCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalReqTypeCode
    Get
      Return CType (Getter("OriginalReqTypeCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ProcessorResponseCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ProcessorResponseCode
    Get
      Return CType (Getter("ProcessorResponseCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ProcessorResponseMessage() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ProcessorResponseMessage
    Get
      Return CType (Getter("ProcessorResponseMessage"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ResponseCode() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ResponseCode
    Get
      Return CType (Getter("ResponseCode"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ResponseMessage() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ResponseMessage
    Get
      Return CType (Getter("ResponseMessage"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property ZipResult() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ZipResult
    Get
      Return CType (Getter("ZipResult"), String)
    End Get
  End Property
  Public overridable  ReadOnly Property CCBillingDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCBillingDescription
    Get
      Return CType (Getter("CCBillingDescription"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCPhoneBillingDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCPhoneBillingDescription
    Get
      Return CType (Getter("CCPhoneBillingDescription"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCURLBillingDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCURLBillingDescription
    Get
      Return CType (Getter("CCURLBillingDescription"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCCityBillingDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCCityBillingDescription
    Get
      Return CType (Getter("CCCityBillingDescription"), String)
    End Get
  End Property
  ''' <summary>
  ''' The key string is spelled exactly like the property and the interface member, and the same
  ''' spelling appears in the sort list of PropertyDescriptors. All four must change together, or
  ''' the lookup and the ordering drift apart.
  ''' </summary>
  Public overridable  ReadOnly Property OriginalAcutalAmount() As Decimal _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalAcutalAmount
    Get
      Return CType (Getter("OriginalAcutalAmount"), Decimal)
    End Get
  End Property

  Public overridable  ReadOnly Property CardType() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CardType
    Get
      Return CType (Getter("CardType"), String)
    End Get
  End Property

  ''' <summary>
  ''' The New... properties are read under their own keys and are independent of CCAcctNumber,
  ''' CCExpirationDate, RequestToken and CardType; nothing here copies values from one set to the
  ''' other.
  ''' </summary>
  Public overridable  ReadOnly Property NewCCAcctNumber() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.NewCCAcctNumber
    Get
      Return CType (Getter("NewCCAcctNumber"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property NewCCExpirationDate() As System.DateTime _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.NewCCExpirationDate
    Get
      Return CType (Getter("NewCCExpirationDate"), System.DateTime)
    End Get
  End Property

  Public overridable  ReadOnly Property NewRequestToken() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.NewRequestToken
    Get
      Return CType (Getter("NewRequestToken"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property NewCardType() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.NewCardType
    Get
      Return CType (Getter("NewCardType"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property PrepaidCardFlag() As Boolean _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PrepaidCardFlag
    Get
      Return CType (Getter("PrepaidCardFlag"), Boolean)
    End Get
  End Property

  Public overridable  ReadOnly Property AffluenceIndicator() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AffluenceIndicator
    Get
      Return CType (Getter("AffluenceIndicator"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CardHolderType() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CardHolderType
    Get
      Return CType (Getter("CardHolderType"), String)
    End Get
  End Property

  ''' <summary>
  ''' SourceCountry is read by key, while its description partner just below is field-backed.
  ''' </summary>
  Public overridable  ReadOnly Property SourceCountry() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.SourceCountry
    Get
      Return CType (Getter("SourceCountry"), String)
    End Get
  End Property

  ''' <summary>
  ''' Friend fields like this one back properties that have no Getter key. Only code in the same
  ''' assembly can assign them, and this class never does, so the property returns String.Empty
  ''' until that happens.
  ''' </summary>
  Friend _SourceCountryDescription As String = String.Empty
  Public overridable  ReadOnly Property SourceCountryDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.SourceCountryDescription
    Get
      Return _SourceCountryDescription
    End Get
  End Property

  Public overridable  ReadOnly Property HasMatchingReceiptFlag() As Boolean _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.HasMatchingReceiptFlag
    Get
      Return CType (Getter("HasMatchingReceiptFlag"), Boolean)
    End Get
  End Property

  ''' <summary>
  ''' Starts as String.Empty; the value is not computed from City, State or PostalCode anywhere in
  ''' this class.
  ''' </summary>
  Friend _CityStateZip As String = String.Empty
  Public overridable  ReadOnly Property CityStateZip() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CityStateZip
    Get
      Return _CityStateZip
    End Get
  End Property

  ''' <summary>
  ''' Getter must hold an object implementing ICode for this key, because CType to an interface
  ''' throws InvalidCastException for any other non-Nothing object.
  ''' </summary>
  Public overridable  ReadOnly Property ReceiptTypeCode() As ICode _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.ReceiptTypeCode
    Get
      Return CType (Getter("ReceiptTypeCode"), ICode)
    End Get
  End Property

  ''' <summary>
  ''' Reads the same key with a second argument of True and expects a String, where the one-argument
  ''' form yields an ICode. Unlike its neighbours it is not Overridable, implements no interface
  ''' member and has no entry in the sort list.
  ''' </summary>
  Public ReadOnly Property ReceiptTypeCodeString() As String
    Get
      Return CType (Getter("ReceiptTypeCode", True), String)
    End Get
  End Property

  ''' <summary>
  ''' Casts to the ICustomer interface, so a stored object of another type throws
  ''' InvalidCastException. The customer's ids are also exposed as the plain MasterCustomerId and
  ''' SubCustomerId keys.
  ''' </summary>
  Public overridable  ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Customer
    Get
      Return CType (Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
    End Get
  End Property

  ''' <summary>
  ''' Unlike the other Friend string fields this one has no initializer, so Approved returns
  ''' Nothing, not String.Empty, until it is assigned.
  ''' </summary>
  Friend _Approved As String
  Public overridable  ReadOnly Property Approved() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.Approved
    Get
      Return _Approved
    End Get
  End Property

  ''' <summary>
  ''' Holds the text form apart from the Integer CCIssuerNumber. For example, an issuer number of 5
  ''' leaves this field at String.Empty unless assembly code sets it to "5".
  ''' </summary>
  Friend _CCIssuerNumberString As String = String.Empty
  Public overridable  ReadOnly Property CCIssuerNumberString() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCIssuerNumberString
    Get
      Return _CCIssuerNumberString
    End Get
  End Property

  ''' <summary>
  ''' Same arrangement for VoucherNumber: the Long value and this text are stored separately and can
  ''' differ.
  ''' </summary>
  Friend _VoucherNumberString As String = String.Empty
  Public overridable  ReadOnly Property VoucherNumberString() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.VoucherNumberString
    Get
      Return _VoucherNumberString
    End Get
  End Property

  ''' <summary>
  ''' Start digits and end digits are read under two independent keys; nothing here checks them
  ''' against CCAcctNumber or PartialCCAccountNumber.
  ''' </summary>
  Public overridable  ReadOnly Property CCReferenceStartDigits() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCReferenceStartDigits
    Get
      Return CType (Getter("CCReferenceStartDigits"), String)
    End Get
  End Property

  Public overridable  ReadOnly Property CCReferenceEndDigits() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CCReferenceEndDigits
    Get
      Return CType (Getter("CCReferenceEndDigits"), String)
    End Get
  End Property

  ''' <summary>
  ''' Pairs with AffluenceIndicator by name only: the indicator comes from Getter and the
  ''' description from this field, which stays String.Empty until set within the assembly.
  ''' </summary>
  Friend _AffluenceDescription As String = String.Empty
  Public overridable  ReadOnly Property AffluenceDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.AffluenceDescription
    Get
      Return _AffluenceDescription
    End Get
  End Property

  ''' <summary>
  ''' The same split applies to CardHolderType and this description; note the different
  ''' capitalisation of "holder" in the two member names.
  ''' </summary>
  Friend _CardholderTypeDescription As String = String.Empty
  Public overridable  ReadOnly Property CardholderTypeDescription() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.CardholderTypeDescription
    Get
      Return _CardholderTypeDescription
    End Get
  End Property

  ''' <summary>
  ''' This is one of only four read-write properties. Setter is passed the same key that Getter
  ''' reads, so the two sides of the property address one stored value.
  ''' </summary>
  Public overridable  Property PaypalPayorId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PaypalPayorId
    Get
      Return CType (Getter("PaypalPayorId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("PaypalPayorId", Value)
    End Set
  End Property

  Public overridable  Property PaypalToken() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PaypalToken
    Get
      Return CType (Getter("PaypalToken"), String)
    End Get
    Set(ByVal Value As String)
      Setter("PaypalToken", Value)
    End Set
  End Property

  Public overridable  Property PaypalTransactionId() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.PaypalTransactionId
    Get
      Return CType (Getter("PaypalTransactionId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("PaypalTransactionId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Writable, unlike CCAcctNumber and NewCCAcctNumber, which have getters only.
  ''' </summary>
  Public overridable  Property OriginalCCAcctNumber() As String _
    Implements CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView.OriginalCCAcctNumber
    Get
      Return CType (Getter("OriginalCCAcctNumber"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OriginalCCAcctNumber", Value)
    End Set
  End Property


#End Region


  #Region " Property Descriptors "

  ''' <summary>
  ''' Shared, so it needs no instance. It asks App.TypeCache for the properties of the API type
  ''' mapped from ICreditCardReqAnswerView, filtered by a Bindable(True) attribute, and then
  ''' reorders them using a fixed list of names.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Dim Attributes(0) declares one element at index 0, so exactly one attribute is passed as the
    ' filter.
    Dim Attributes(0) As Attribute
    Attributes(0) = New BindableAttribute(True)
    Dim coll As PropertyDescriptorCollection = _
      App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.CreditCardInfo.ICreditCardReqAnswerView)), Attributes)
    ' Sort the properties in a fixed order and return.
    Dim SortedProperties(87) As String
    ' SortedProperties(87) holds 88 names, at indices 0 to 87. Adding a property to the order
    ' means raising that bound and filling the next index; an index left unassigned stays Nothing.
    SortedProperties(0) = "CreditCardReqAnswerId"
    SortedProperties(1) = "OrganizationId"
    SortedProperties(2) = "OrganizationUnitId"
    SortedProperties(3) = "Requester"
    SortedProperties(4) = "MasterCustomerId"
    SortedProperties(5) = "SubCustomerId"
    SortedProperties(6) = "Address1"
    SortedProperties(7) = "PostalCode"
    SortedProperties(8) = "Batch"
    SortedProperties(9) = "ReceiptNumber"
    SortedProperties(10) = "VoucherNumber"
    SortedProperties(11) = "CCAcctNumber"
    SortedProperties(12) = "CCExpirationDate"
    SortedProperties(13) = "CurrencyCode"
    SortedProperties(14) = "ActualAmount"
    SortedProperties(15) = "BaseAmount"
    SortedProperties(16) = "MerchantId"
    SortedProperties(17) = "Application"
    SortedProperties(18) = "Comments"
    SortedProperties(19) = "ReqTimestamp"
    SortedProperties(20) = "AnswerTimestamp"
    SortedProperties(21) = "ReqStatusDate"
    SortedProperties(22) = "LogMessage"
    SortedProperties(23) = "RejectReason"
    SortedProperties(24) = "CCAuthorization"
    SortedProperties(25) = "AuthReference"
    SortedProperties(26) = "SettlementNumber"
    SortedProperties(27) = "IcvFileMovedFlag"
    SortedProperties(28) = "PccTransactionId"
    SortedProperties(29) = "ItemNumber"
    SortedProperties(30) = "OriginalReceiptNumber"
    SortedProperties(31) = "AddedBy"
    SortedProperties(32) = "AddedOn"
    SortedProperties(33) = "ChangedBy"
    SortedProperties(34) = "ChangedOn"
    SortedProperties(35) = "ConcurrencyId"
    SortedProperties(36) = "DeferredCCAuthExpDate"
    SortedProperties(37) = "ApprovedFlag"
    SortedProperties(38) = "OriginalAuthReference"
    SortedProperties(39) = "ReqTypeCode"
    SortedProperties(40) = "ReqStatusCode"
    SortedProperties(41) = "CCName"
    SortedProperties(42) = "City"
    SortedProperties(43) = "State"
    SortedProperties(44) = "CountryCode"
    SortedProperties(45) = "CountryDescription"
    SortedProperties(46) = "FirstName"
    SortedProperties(47) = "LastName"
    SortedProperties(48) = "HomePhone"
    SortedProperties(49) = "EmailAddress"
    SortedProperties(50) = "CustomerIpAddress"
    SortedProperties(51) = "PartialCCAccountNumber"
    SortedProperties(52) = "CCIssuerNumber"
    SortedProperties(53) = "PaymentHandler"
    SortedProperties(54) = "CCStartDate"
    SortedProperties(55) = "AVSResult"
    SortedProperties(56) = "CvvResult"
    SortedProperties(57) = "ErrorCode"
    SortedProperties(58) = "RequestToken"
    SortedProperties(59) = "OriginalRequestToken"
    SortedProperties(60) = "OriginalReqTypeCode"
    SortedProperties(61) = "ProcessorResponseCode"
    SortedProperties(62) = "ProcessorResponseMessage"
    SortedProperties(63) = "ResponseCode"
    SortedProperties(64) = "ResponseMessage"
    SortedProperties(65) = "ZipResult"
    SortedProperties(66) = "CCBillingDescription"
    SortedProperties(67) = "CCPhoneBillingDescription"
    SortedProperties(68) = "CCURLBillingDescription"
    SortedProperties(69) = "CCCityBillingDescription"
    SortedProperties(70) = "OriginalAcutalAmount"
    SortedProperties(71) = "CardType"
    SortedProperties(72) = "NewCCAcctNumber"
    SortedProperties(73) = "NewCCExpirationDate"
    SortedProperties(74) = "NewRequestToken"
    SortedProperties(75) = "NewCardType"
    SortedProperties(76) = "PrepaidCardFlag"
    SortedProperties(77) = "AffluenceIndicator"
    SortedProperties(78) = "CardHolderType"
    SortedProperties(79) = "SourceCountry"
    ' Interface members with no entry here, such as SourceCountryDescription, CityStateZip,
    ' Customer and Approved, get no fixed place. PropertyDescriptorCollection.Sort(String()) puts
    ' the named properties first in array order and then applies its default order to the rest.
    SortedProperties(80) = "HasMatchingReceiptFlag"
    SortedProperties(81) = "ReceiptTypeCode"
    SortedProperties(82) = "CCReferenceStartDigits"
    SortedProperties(83) = "CCReferenceEndDigits"
    SortedProperties(84) = "PaypalPayorId"
    SortedProperties(85) = "PaypalToken"
    SortedProperties(86) = "PaypalTransactionId"
    SortedProperties(87) = "OriginalCCAcctNumber"
    ' Sort returns a new collection rather than reordering coll in place, which is why its result,
    ' not coll, is returned.
    Return coll.Sort(SortedProperties)
  End Function

  #End Region

End Class

End Namespace
