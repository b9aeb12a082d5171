' Represents one credit-card request-and-answer record as a BusinessObject and exposes it through
' the ICreditCardReqAnswer interface. Almost every property reads and writes through the base
' class's Getter and Setter, keyed by a string equal to the property name; the class itself holds
' only one field, _CityStateZip. The constructors pass a container, a data row, a schema or
' serialization data straight to the base. The shared PropertyDescriptors function returns the
' bindable descriptors of the API type mapped to the interface, sorted by a fixed list of 88
' property names.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Data
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace CreditCardInfo
  ''' <summary>
  ''' Serializable lets the runtime formatters serialize instances. The Description text is what
  ''' TypeDescriptor-based tools report for the class, and it plays no part in reading or writing
  ''' values.
  ''' </summary>
  <Serializable(), Description("CreditCard Req Answer")> _
  Public Class CreditCardReqAnswer
    Inherits BusinessObject
    Implements API.CreditCardInfo.ICreditCardReqAnswer

#Region " Class Member Declarations "
        ''' <summary>
        ''' Backing value for CityStateZip and the only state this class keeps outside the
        ''' Getter/Setter store. It starts as String.Empty, so the property does not return Nothing
        ''' by default. No member of this class assigns it, and Friend access limits other writers
        ''' to code in the same assembly.
        ''' </summary>
        Friend _CityStateZip As String = String.Empty
#End Region

        ''' <summary>
        ''' Passes no arguments to the base, so the instance starts with whatever container, row and
        ''' schema the parameterless base constructor sets up.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the item to a collection without a data row by forwarding Nothing as the row.
        ''' It therefore reaches the same two-argument base constructor as the next overload rather
        ''' than a separate one.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Forwards the owning collection and an existing DataRow to the base unchanged. Neither
        ''' argument is checked here, so a Nothing container or row reaches the base as is.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the item from a schema alone, with no container or row passed, leaving the base
        ''' to decide how values are held.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

    ''' <summary>
    ''' This signature is the one .NET formatters call when deserializing a type that implements
    ''' ISerializable. It forwards the data and context to the base and reads nothing from info
    ''' itself. Field initializers run after MyBase.New, so _CityStateZip is String.Empty once this
    ''' constructor finishes.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region " Properties "

        ''' <summary>
        ''' Reports CreditCardReqAnswers as the collection type for this item. The value is a fixed
        ''' Type, not the runtime type of whatever container was passed to a constructor.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CreditCardReqAnswers)
            End Get
        End Property

        ''' <summary>
        ''' Every data property follows this pattern: the getter hands Getter a key string and
        ''' converts the returned Object with CType, and the setter passes the value to Setter under
        ''' the same key. The key string, not the property name, selects the stored value. Renaming
        ''' the property while keeping the key leaves it on the old key, and the matching SortOrder
        ''' entry in PropertyDescriptors must follow the property name for its descriptor to be
        ''' placed.
        ''' </summary>
        Public Overridable Property CreditCardReqAnswerId() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.CreditCardReqAnswerId
            Get
                ' CType from Object to Long follows Visual Basic conversion rules. Nothing becomes
                ' 0, a boxed Integer widens, and a numeric string such as "123" is parsed.
                ' DBNull.Value or non-numeric text raises InvalidCastException.
                Return CType(Getter("CreditCardReqAnswerId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' Value is boxed into an Object for Setter, and this class performs no range or
                ' format check. Any Long, including 0 or a negative number, is passed on.
                Setter("CreditCardReqAnswerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' For String properties, CType returns Nothing when Getter returns Nothing, not
        ''' String.Empty, so calling members such as Length on the result needs a check first. A
        ''' boxed number comes back as its text, for example 42 as "42", while DBNull raises
        ''' InvalidCastException.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The Implements clause binds this property to the interface member explicitly, so callers
        ''' working only through ICreditCardReqAnswer reach the same Getter key. Overridable lets a
        ''' derived class replace either accessor independently.
        ''' </summary>
        Public Overridable Property Requester() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.Requester
            Get
                Return CType(Getter("Requester"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Requester", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Integer conversion is checked. If Getter hands back a boxed Long larger than
        ''' Integer.MaxValue, such as 3000000000, CType raises OverflowException instead of
        ''' wrapping.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements API.CreditCardInfo.ICreditCardReqAnswer.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property Address1() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.Address1
            Get
                Return CType(Getter("Address1"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Address1", Value)
            End Set
        End Property

        Public Overridable Property PostalCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PostalCode
            Get
                Return CType(Getter("PostalCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PostalCode", Value)
            End Set
        End Property

        Public Overridable Property Batch() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.Batch
            Get
                Return CType(Getter("Batch"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Batch", Value)
            End Set
        End Property

        ''' <summary>
        ''' If the stored value is a Decimal or Double, CType rounds it to the nearest Long, with
        ''' ties going to the even neighbour. For example, 2.5 reads as 2 and 3.5 reads as 4.
        ''' </summary>
        Public Overridable Property ReceiptNumber() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.ReceiptNumber
            Get
                Return CType(Getter("ReceiptNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ReceiptNumber", Value)
            End Set
        End Property

        Public Overridable Property VoucherNumber() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.VoucherNumber
            Get
                Return CType(Getter("VoucherNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("VoucherNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter pass the account number through without masking or trimming.
        ''' PartialCCAccountNumber uses a separate key, so neither value is derived from the other
        ''' in this class.
        ''' </summary>
        Public Overridable Property CCAcctNumber() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCAcctNumber
            Get
                Return CType(Getter("CCAcctNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCAcctNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' When Getter returns Nothing, CType yields the default Date, 1 January 0001 at midnight,
        ''' so an unset expiry cannot be told apart from that date. A string value is parsed as a
        ''' date under the current culture.
        ''' </summary>
        Public Overridable Property CCExpirationDate() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.CCExpirationDate
            Get
                Return CType(Getter("CCExpirationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CCExpirationDate", Value)
            End Set
        End Property

        Public Overridable Property CurrencyCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CurrencyCode
            Get
                Return CType(Getter("CurrencyCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CurrencyCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps base-ten amounts exact, so a value such as 12.10 reads back without binary
        ''' rounding. A string like "12.10" is parsed using the current culture's decimal separator.
        ''' </summary>
        Public Overridable Property ActualAmount() As Decimal Implements API.CreditCardInfo.ICreditCardReqAnswer.ActualAmount
            Get
                Return CType(Getter("ActualAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("ActualAmount", Value)
            End Set
        End Property

        ''' <summary>
        ''' BaseAmount has its own key and is not computed from ActualAmount or CurrencyCode here.
        ''' Any relation between the two amounts holds only if the code that sets them keeps it.
        ''' </summary>
        Public Overridable Property BaseAmount() As Decimal Implements API.CreditCardInfo.ICreditCardReqAnswer.BaseAmount
            Get
                Return CType(Getter("BaseAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseAmount", Value)
            End Set
        End Property

        Public Overridable Property MerchantId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.MerchantId
            Get
                Return CType(Getter("MerchantId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MerchantId", Value)
            End Set
        End Property

        Public Overridable Property Application() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.Application
            Get
                Return CType(Getter("Application"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Application", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' ReqTimestamp, AnswerTimestamp and ReqStatusDate are independent keys. Nothing in this
        ''' class orders them or checks that an answer time follows its request time.
        ''' </summary>
        Public Overridable Property ReqTimestamp() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.ReqTimestamp
            Get
                Return CType(Getter("ReqTimestamp"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ReqTimestamp", Value)
            End Set
        End Property

        Public Overridable Property AnswerTimestamp() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.AnswerTimestamp
            Get
                Return CType(Getter("AnswerTimestamp"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("AnswerTimestamp", Value)
            End Set
        End Property

        Public Overridable Property ReqStatusDate() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.ReqStatusDate
            Get
                Return CType(Getter("ReqStatusDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("ReqStatusDate", Value)
            End Set
        End Property

        Public Overridable Property LogMessage() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.LogMessage
            Get
                Return CType(Getter("LogMessage"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LogMessage", Value)
            End Set
        End Property

        Public Overridable Property RejectReason() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.RejectReason
            Get
                Return CType(Getter("RejectReason"), String)
            End Get
            Set(ByVal Value As String)
                Setter("RejectReason", Value)
            End Set
        End Property

        Public Overridable Property CCAuthorization() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCAuthorization
            Get
                Return CType(Getter("CCAuthorization"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCAuthorization", Value)
            End Set
        End Property

        Public Overridable Property AuthReference() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.AuthReference
            Get
                Return CType(Getter("AuthReference"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AuthReference", Value)
            End Set
        End Property

        Public Overridable Property SettlementNumber() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.SettlementNumber
            Get
                Return CType(Getter("SettlementNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("SettlementNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Boolean conversion treats a numeric 0 as False and any other number as True, so a stored
        ''' 1 or -1 both read as True. The strings "True" and "False" are accepted, while other text
        ''' raises InvalidCastException.
        ''' </summary>
        Public Overridable Property IcvFileMovedFlag() As Boolean Implements API.CreditCardInfo.ICreditCardReqAnswer.IcvFileMovedFlag
            Get
                Return CType(Getter("IcvFileMovedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("IcvFileMovedFlag", Value)
            End Set
        End Property

        Public Overridable Property PccTransactionId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PccTransactionId
            Get
                Return CType(Getter("PccTransactionId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PccTransactionId", Value)
            End Set
        End Property

        Public Overridable Property ItemNumber() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.ItemNumber
            Get
                Return CType(Getter("ItemNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ItemNumber", Value)
            End Set
        End Property

        Public Overridable Property ConfirmationNumber() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ConfirmationNumber
            Get
                Return CType(Getter("ConfirmationNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ConfirmationNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, and this
        ''' class never calls Setter for their keys. Their values therefore come solely from what
        ''' Getter returns, and callers cannot assign them through these members or the interface.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' An unset ConcurrencyId reads as 0 under the Nothing-to-default rule. Through this
        ''' property, 0 cannot be told apart from a missing value.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property DeferredCCAuthExpDate() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.DeferredCCAuthExpDate
            Get
                Return CType(Getter("DeferredCCAuthExpDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("DeferredCCAuthExpDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' An unset flag reads as False, exactly like an explicit False. The property alone cannot
        ''' tell a record stored as not approved from one whose flag was never set.
        ''' </summary>
        Public Overridable Property ApprovedFlag() As Boolean Implements API.CreditCardInfo.ICreditCardReqAnswer.ApprovedFlag
            Get
                Return CType(Getter("ApprovedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ApprovedFlag", Value)
            End Set
        End Property

        Public Overridable Property OriginalAuthReference() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.OriginalAuthReference
            Get
                Return CType(Getter("OriginalAuthReference"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OriginalAuthReference", Value)
            End Set
        End Property

        Public Overridable Property ReqTypeCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ReqTypeCode
            Get
                Return CType(Getter("ReqTypeCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ReqTypeCode", Value)
            End Set
        End Property

        Public Overridable Property ReqStatusCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ReqStatusCode
            Get
                Return CType(Getter("ReqStatusCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ReqStatusCode", Value)
            End Set
        End Property

        Public Overridable Property CCName() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCName
            Get
                Return CType(Getter("CCName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCName", Value)
            End Set
        End Property

        Public Overridable Property City() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.City
            Get
                Return CType(Getter("City"), String)
            End Get
            Set(ByVal Value As String)
                Setter("City", Value)
            End Set
        End Property

        Public Overridable Property State() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.State
            Get
                Return CType(Getter("State"), String)
            End Get
            Set(ByVal Value As String)
                Setter("State", Value)
            End Set
        End Property

        Public Overridable Property CountryCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CountryCode
            Get
                Return CType(Getter("CountryCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CountryCode", Value)
            End Set
        End Property

        Public Overridable Property CountryDescription() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CountryDescription
            Get
                Return CType(Getter("CountryDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CountryDescription", Value)
            End Set
        End Property

        Public Overridable Property FirstName() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.FirstName
            Get
                Return CType(Getter("FirstName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FirstName", Value)
            End Set
        End Property

        Public Overridable Property LastName() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.LastName
            Get
                Return CType(Getter("LastName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("LastName", Value)
            End Set
        End Property

        Public Overridable Property HomePhone() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.HomePhone
            Get
                Return CType(Getter("HomePhone"), String)
            End Get
            Set(ByVal Value As String)
                Setter("HomePhone", Value)
            End Set
        End Property

        Public Overridable Property EmailAddress() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.EmailAddress
            Get
                Return CType(Getter("EmailAddress"), String)
            End Get
            Set(ByVal Value As String)
                Setter("EmailAddress", Value)
            End Set
        End Property

        Public Overridable Property CustomerIpAddress() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CustomerIpAddress
            Get
                Return CType(Getter("CustomerIpAddress"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CustomerIpAddress", Value)
            End Set
        End Property

        Public Overridable Property PartialCCAccountNumber() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PartialCCAccountNumber
            Get
                Return CType(Getter("PartialCCAccountNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PartialCCAccountNumber", Value)
            End Set
        End Property

        Public Overridable Property PaymentHandler() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PaymentHandler
            Get
                Return CType(Getter("PaymentHandler"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PaymentHandler", Value)
            End Set
        End Property

        Public Overridable Property CCStartDate() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.CCStartDate
            Get
                Return CType(Getter("CCStartDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CCStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Text such as "A1" stored under this key raises InvalidCastException rather than
        ''' returning 0; only Nothing falls back to the default.
        ''' </summary>
        Public Overridable Property CCIssuerNumber() As Integer Implements API.CreditCardInfo.ICreditCardReqAnswer.CCIssuerNumber
            Get
                Return CType(Getter("CCIssuerNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("CCIssuerNumber", Value)
            End Set
        End Property

        Public Overridable Property AVSResult() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.AVSResult
            Get
                Return CType(Getter("AVSResult"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AVSResult", Value)
            End Set
        End Property

        Public Overridable Property CvvResult() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CvvResult
            Get
                Return CType(Getter("CvvResult"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CvvResult", Value)
            End Set
        End Property

        Public Overridable Property ErrorCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ErrorCode
            Get
                Return CType(Getter("ErrorCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ErrorCode", Value)
            End Set
        End Property

        Public Overridable Property RequestToken() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.RequestToken
            Get
                Return CType(Getter("RequestToken"), String)
            End Get
            Set(ByVal Value As String)
                Setter("RequestToken", Value)
            End Set
        End Property

        Public Overridable Property OriginalRequestToken() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.OriginalRequestToken
            Get
                Return CType(Getter("OriginalRequestToken"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OriginalRequestToken", Value)
            End Set
        End Property

        Public Overridable Property OriginalReqType() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.OriginalReqType
            Get
                Return CType(Getter("OriginalReqType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OriginalReqType", Value)
            End Set
        End Property

        Public Overridable Property ProcessorResponseCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ProcessorResponseCode
            Get
                Return CType(Getter("ProcessorResponseCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProcessorResponseCode", Value)
            End Set
        End Property

        Public Overridable Property ProcessorResponseMessage() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ProcessorResponseMessage
            Get
                Return CType(Getter("ProcessorResponseMessage"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProcessorResponseMessage", Value)
            End Set
        End Property

        Public Overridable Property ResponseCode() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ResponseCode
            Get
                Return CType(Getter("ResponseCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ResponseCode", Value)
            End Set
        End Property

        Public Overridable Property ResponseMessage() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ResponseMessage
            Get
                Return CType(Getter("ResponseMessage"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ResponseMessage", Value)
            End Set
        End Property

        Public Overridable Property ZipResult() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.ZipResult
            Get
                Return CType(Getter("ZipResult"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ZipResult", Value)
            End Set
        End Property

        ''' <summary>
        ''' Related-object properties cast Getter's result to an interface type. Nothing passes
        ''' through as Nothing, while an object that does not implement IARReceipts raises
        ''' InvalidCastException. With no setter, the related collection cannot be replaced through
        ''' this class.
        ''' </summary>
        Public Overridable ReadOnly Property ARReceipts() As API.AccountingInfo.IARReceipts Implements API.CreditCardInfo.ICreditCardReqAnswer.ARReceipts
            Get
                Return CType(Getter("ARReceipts"), API.AccountingInfo.IARReceipts)
            End Get
        End Property

        Public Overridable ReadOnly Property Customer() As API.CustomerInfo.ICustomer Implements API.CreditCardInfo.ICreditCardReqAnswer.Customer
            Get
                Return CType(Getter("Customer"), API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property CcpReqAnsViewList() As API.CreditCardInfo.ICreditCardReqAnswerViewList Implements API.CreditCardInfo.ICreditCardReqAnswer.CcpReqAnsViewList
            Get
                Return CType(Getter("CcpReqAnsViewList"), API.CreditCardInfo.ICreditCardReqAnswerViewList)
            End Get
        End Property

        ''' <summary>
        ''' Unlike every other property, this one bypasses Getter and returns the Friend field
        ''' directly. It has no key, is not listed in SortOrder, and reflects only what has been
        ''' assigned to _CityStateZip, which is an empty string by default.
        ''' </summary>
        Public Overridable ReadOnly Property CityStateZip() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CityStateZip
            Get
                Return _CityStateZip
            End Get
        End Property

        Public Overridable Property OriginalReceiptNumber() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.OriginalReceiptNumber
            Get
                Return CType(Getter("OriginalReceiptNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("OriginalReceiptNumber", Value)
            End Set
        End Property

        Public Overridable Property SessionID() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.SessionID
            Get
                Return CType(Getter("SessionID"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SessionID", Value)
            End Set
        End Property

        Public Overridable Property CustomerCreditCardProfileId() As Long Implements API.CreditCardInfo.ICreditCardReqAnswer.CustomerCreditCardProfileId
            Get
                Return CType(Getter("CustomerCreditCardProfileId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerCreditCardProfileId", Value)
            End Set
        End Property

        Public Overridable Property CCBillingDescription() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCBillingDescription
            Get
                Return CType(Getter("CCBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCPhoneBillingDescription() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCPhoneBillingDescription
            Get
                Return CType(Getter("CCPhoneBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCPhoneBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCURLBillingDescription() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCURLBillingDescription
            Get
                Return CType(Getter("CCURLBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCURLBillingDescription", Value)
            End Set
        End Property

        Public Overridable Property CCCityBillingDescription() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CCCityBillingDescription
            Get
                Return CType(Getter("CCCityBillingDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCCityBillingDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' The key string keeps the property's spelling, OriginalAcutalAmount, and SortOrder(73)
        ''' repeats it. Changing the spelling in one place only would leave the getter, setter and
        ''' sort entry on different names.
        ''' </summary>
        Public Overridable Property OriginalAcutalAmount() As Decimal Implements API.CreditCardInfo.ICreditCardReqAnswer.OriginalAcutalAmount
            Get
                Return CType(Getter("OriginalAcutalAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("OriginalAcutalAmount", Value)
            End Set
        End Property

        Public Overridable Property CardType() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CardType
            Get
                Return CType(Getter("CardType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CardType", Value)
            End Set
        End Property

        ''' <summary>
        ''' NewCCAcctNumber, NewCCExpirationDate, NewRequestToken and NewCardType sit under their
        ''' own keys beside the current card fields. Nothing in this class copies a new value over
        ''' its current counterpart.
        ''' </summary>
        Public Overridable Property NewCCAcctNumber() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.NewCCAcctNumber
            Get
                Return CType(Getter("NewCCAcctNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("NewCCAcctNumber", Value)
            End Set
        End Property

        Public Overridable Property NewCCExpirationDate() As Date Implements API.CreditCardInfo.ICreditCardReqAnswer.NewCCExpirationDate
            Get
                Return CType(Getter("NewCCExpirationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("NewCCExpirationDate", Value)
            End Set
        End Property

        Public Overridable Property NewRequestToken() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.NewRequestToken
            Get
                Return CType(Getter("NewRequestToken"), String)
            End Get
            Set(ByVal Value As String)
                Setter("NewRequestToken", Value)
            End Set
        End Property

        Public Overridable Property NewCardType() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.NewCardType
            Get
                Return CType(Getter("NewCardType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("NewCardType", Value)
            End Set
        End Property

        Public Overridable Property PrepaidCardFlag() As Boolean Implements API.CreditCardInfo.ICreditCardReqAnswer.PrepaidCardFlag
            Get
                Return CType(Getter("PrepaidCardFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("PrepaidCardFlag", Value)
            End Set
        End Property

        Public Overridable Property AffluenceIndicator() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.AffluenceIndicator
            Get
                Return CType(Getter("AffluenceIndicator"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AffluenceIndicator", Value)
            End Set
        End Property

        Public Overridable Property CardholderType() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.CardholderType
            Get
                Return CType(Getter("CardholderType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CardholderType", Value)
            End Set
        End Property

        Public Overridable Property SourceCountry() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.SourceCountry
            Get
                Return CType(Getter("SourceCountry"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SourceCountry", Value)
            End Set
        End Property

        Public Overridable Property PaypalToken() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PaypalToken
            Get
                Return CType(Getter("PaypalToken"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PaypalToken", Value)
            End Set
        End Property

        Public Overridable Property PaypalPayorId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PaypalPayorId
            Get
                Return CType(Getter("PaypalPayorId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PaypalPayorId", Value)
            End Set
        End Property

        Public Overridable Property PaypalTransactionId() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.PaypalTransactionId
            Get
                Return CType(Getter("PaypalTransactionId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("PaypalTransactionId", Value)
            End Set
        End Property

        ''' <summary>
        ''' POSFlag and POSTerminalID are separate keys; setting the flag neither requires nor fills
        ''' a terminal id here.
        ''' </summary>
        Public Overridable Property POSFlag() As Boolean Implements API.CreditCardInfo.ICreditCardReqAnswer.POSFlag
            Get
                Return CType(Getter("POSFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("POSFlag", Value)
            End Set
        End Property

        Public Overridable Property POSTerminalID() As String Implements API.CreditCardInfo.ICreditCardReqAnswer.POSTerminalID
            Get
                Return CType(Getter("POSTerminalID"), String)
            End Get
            Set(ByVal Value As String)
                Setter("POSTerminalID", Value)
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Shared, so it can be called on the type without an instance. It gathers the bindable
        ''' property descriptors for the API type mapped to ICreditCardReqAnswer and returns them in
        ''' a fixed order, with the 88 names in SortOrder first.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' A Visual Basic array declared with 87 has an upper bound of 87, so it holds 88 names
            ' at indices 0 through 87. Adding a name means raising this bound, otherwise the new
            ' assignment throws IndexOutOfRangeException.
            Dim SortOrder(87) As String
            ' One-element array holding the single attribute used as the property filter.
            Dim Attrib(0) As Attribute
            Dim Pdc As PropertyDescriptorCollection

            ' The names follow the order in which the properties are declared, except ARReceipts,
            ' Customer, CcpReqAnsViewList and CityStateZip, which are not listed.
            SortOrder(0) = "CreditCardReqAnswerId"
            SortOrder(1) = "OrganizationId"
            SortOrder(2) = "OrganizationUnitId"
            SortOrder(3) = "Requester"
            SortOrder(4) = "MasterCustomerId"
            SortOrder(5) = "SubCustomerId"
            SortOrder(6) = "Address1"
            SortOrder(7) = "PostalCode"
            SortOrder(8) = "Batch"
            SortOrder(9) = "ReceiptNumber"
            SortOrder(10) = "VoucherNumber"
            SortOrder(11) = "CCAcctNumber"
            SortOrder(12) = "CCExpirationDate"
            SortOrder(13) = "CurrencyCode"
            SortOrder(14) = "ActualAmount"
            SortOrder(15) = "BaseAmount"
            SortOrder(16) = "MerchantId"
            SortOrder(17) = "Application"
            SortOrder(18) = "Comments"
            SortOrder(19) = "ReqTimestamp"
            SortOrder(20) = "AnswerTimestamp"
            SortOrder(21) = "ReqStatusDate"
            SortOrder(22) = "LogMessage"
            SortOrder(23) = "RejectReason"
            SortOrder(24) = "CCAuthorization"
            SortOrder(25) = "AuthReference"
            SortOrder(26) = "SettlementNumber"
            SortOrder(27) = "IcvFileMovedFlag"
            SortOrder(28) = "PccTransactionId"
            SortOrder(29) = "ItemNumber"
            SortOrder(30) = "ConfirmationNumber"
            SortOrder(31) = "AddedBy"
            SortOrder(32) = "AddedOn"
            SortOrder(33) = "ChangedBy"
            SortOrder(34) = "ChangedOn"
            SortOrder(35) = "ConcurrencyId"
            SortOrder(36) = "DeferredCCAuthExpDate"
            SortOrder(37) = "ApprovedFlag"
            SortOrder(38) = "OriginalAuthReference"
            SortOrder(39) = "ReqTypeCode"
            SortOrder(40) = "ReqStatusCode"
            SortOrder(41) = "CCName"
            SortOrder(42) = "City"
            SortOrder(43) = "State"
            SortOrder(44) = "CountryCode"
            SortOrder(45) = "CountryDescription"
            SortOrder(46) = "FirstName"
            SortOrder(47) = "LastName"
            SortOrder(48) = "HomePhone"
            SortOrder(49) = "EmailAddress"
            SortOrder(50) = "CustomerIpAddress"
            SortOrder(51) = "PartialCCAccountNumber"
            SortOrder(52) = "PaymentHandler"
            SortOrder(53) = "CCStartDate"
            SortOrder(54) = "CCIssuerNumber"
            SortOrder(55) = "AVSResult"
            SortOrder(56) = "CvvResult"
            SortOrder(57) = "ErrorCode"
            SortOrder(58) = "RequestToken"
            SortOrder(59) = "OriginalRequestToken"
            SortOrder(60) = "OriginalReqType"
            SortOrder(61) = "ProcessorResponseCode"
            SortOrder(62) = "ProcessorResponseMessage"
            SortOrder(63) = "ResponseCode"
            SortOrder(64) = "ResponseMessage"
            SortOrder(65) = "ZipResult"
            ' Index 66 follows ZipResult directly because the four properties declared between
            ' them are left out. OriginalReceiptNumber and the names after it keep declaration
            ' order.
            SortOrder(66) = "OriginalReceiptNumber"
            SortOrder(67) = "SessionID"
            SortOrder(68) = "CustomerCreditCardProfileId"
            SortOrder(69) = "CCBillingDescription"
            SortOrder(70) = "CCPhoneBillingDescription"
            SortOrder(71) = "CCURLBillingDescription"
            SortOrder(72) = "CCCityBillingDescription"
            SortOrder(73) = "OriginalAcutalAmount"
            SortOrder(74) = "CardType"
            SortOrder(75) = "NewCCAcctNumber"
            SortOrder(76) = "NewCCExpirationDate"
            SortOrder(77) = "NewRequestToken"
            SortOrder(78) = "NewCardType"
            SortOrder(79) = "PrepaidCardFlag"
            SortOrder(80) = "AffluenceIndicator"
            SortOrder(81) = "CardholderType"
            SortOrder(82) = "SourceCountry"
            SortOrder(83) = "PaypalToken"
            SortOrder(84) = "PaypalPayorId"
            SortOrder(85) = "PaypalTransactionId"
            SortOrder(86) = "POSFlag"
            SortOrder(87) = "POSTerminalID"
            ' The filter asks for properties marked Bindable(True). No property in this class
            ' declares that attribute, so which properties match depends on the type returned by
            ' GetAPITypeForInterface and on how App.TypeCache applies the filter.
            Attrib(0) = New BindableAttribute(True)

            ' Descriptors are read from whatever type App.GetAPITypeForInterface maps the
            ' interface to, not from GetType(CreditCardReqAnswer) directly. The resulting set
            ' therefore follows that mapping.
            Pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CreditCardInfo.ICreditCardReqAnswer)), Attrib)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection: the
            ' named properties come first in array order, and the rest follow in the collection's
            ' default order. A name with no matching descriptor is passed over. Any returned
            ' property missing from SortOrder, such as one of the four omitted ones, ends up after
            ' POSTerminalID.
            Return Pdc.Sort(SortOrder)

        End Function

  End Class

End Namespace
