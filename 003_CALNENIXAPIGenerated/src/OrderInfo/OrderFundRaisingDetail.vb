' Stores one order line's fund-raising details on top of BusinessObject and exposes them as typed
' properties, covering donations, pledges, stock gifts, soft credit, tributes, matching gifts and
' recurring gifts. Most properties pass their own name as a string key to the inherited Getter and
' Setter and convert the returned Object with CStr, CInt or CType, so each key must match the
' field name the base class expects. A few matching-gift summary values and the address-validated
' flag are held instead in Friend fields of this class. Each code-typed field has a String
' companion that reads the text form and writes by looking that text up in the current code's
' list. The matching-gift operations and the letter lookup only throw NotImplementedException
' here, and the shared PropertyDescriptors function returns the bindable properties in a fixed
' display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.SqlDatabase


#If NetStandard = False Then
Namespace OrderInfo
''' <summary>
'''  The Order FundRaising Detail class.
''' </summary>
<Serializable, System.ComponentModel.Description("Order FundRaising Detail")>
Public Class OrderFundRaisingDetail
    Inherits BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail

    ''' <summary>
    ''' Backing store for MatchingGiftOrderInfo. Because it is Friend, any code in the same assembly
    ''' can assign it. Within this class it is only read, by that read-only property, and never
    ''' written, so it stays Nothing until other code sets it. It is separate from the
    ''' MatchingGiftOrderNumber and MatchingGiftOrderLineNumber keys, and changing those keys does
    ''' not refresh it.
    ''' </summary>
    Friend _MatchingGiftOrderInfo As CALNENIX.API.OrderInfo.IOrderDetail
    ''' <summary>
    ''' Backing store for GiftBeingMatchedOrderInfo, with the same Friend access as the field above.
    ''' No line of this class writes it, and setting GiftBeingMatchedOrderNumber or
    ''' GiftBeingMatchedOrderLineNumber through Setter leaves this reference unchanged.
    ''' </summary>
    Friend _GiftBeingMatchedOrderInfo As CALNENIX.API.OrderInfo.IOrderDetail
    ''' <summary>
    ''' Holds the value returned by MatchedDonationAmount. As a Decimal field it starts at 0D, so
    ''' until assembly code assigns it, a reader cannot tell an unmatched gift from a match of zero.
    ''' </summary>
    Friend _MatchedDonationAmount As Decimal
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so FormattedOrderOrderLineNumber returns an
    ''' empty string for a fresh object unless Friend code later stores Nothing in it.
    ''' </summary>
    Friend _FormattedOrderOrderLineNumber As String = String.Empty
    ''' <summary>
    ''' Backs MatchingGiftDonorName. The String.Empty initializer gives callers an empty name, not
    ''' Nothing, until the value is filled in.
    ''' </summary>
    Friend _MatchingGiftDonorName As String = String.Empty
    ''' <summary>
    ''' Backs MatchingGiftTotalAmount and starts at 0D. No line here updates it from
    ''' MatchedDonationAmount or from any stored field, so the two totals change only when assembly
    ''' code assigns them.
    ''' </summary>
    Friend _MatchingGiftTotalAmount As Decimal
    ''' <summary>
    ''' Holds the IsAddressValidated flag, which starts False. It is the only Friend field that this
    ''' class also writes, through the public setter. It never goes through Getter or Setter, so it
    ''' lives only on this object instance.
    ''' </summary>
    Friend _IsAddressValidated As Boolean

    ''' <summary>
    ''' Builds a detail with no container, row or schema supplied. Everything else is left to the
    ''' parameterless BusinessObject constructor.
    ''' </summary>
    Public Sub New()
        Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Attaches the detail to a containing collection and passes Nothing as the row argument. It
    ''' calls the same two-argument base constructor that the next overload uses with a real
    ''' DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands the caller's container and DataRow straight to the base constructor. This class does
    ''' not read or check the row itself, and every field value is later fetched by key through
    ''' Getter.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the detail from an ISchema and forwards only that schema to the base class.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor with the (SerializationInfo, StreamingContext) signature that
    ''' .NET serialization looks up. It only forwards both arguments, so nothing is restored here
    ''' for this class's own fields, such as _IsAddressValidated or the matching-gift fields, beyond
    ''' what the base constructor does.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
          ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports OrderFundRaisingDetails as the collection type for this detail. The answer is a
    ''' fixed Type, the same for every instance, whatever container the object was actually built
    ''' with.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(OrderFundRaisingDetails)
        End Get
    End Property

    ''' <summary>
    '''  The Order Number..
    ''' </summary>
    <System.ComponentModel.Description("OrderNumberDesc")>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.OrderNumber
        Get
            ' CStr of an Object that is Nothing returns Nothing, so an unset order number comes
            ' back as Nothing rather than an empty string.
            Return CStr(Me.Getter("OrderNumber"))
        End Get
        Set
            ' Stores the raw value under the same literal key that the getter reads. The getter
            ' and setter stay paired only while both string literals are spelled identically.
            Me.Setter("OrderNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Order Line Number..
    ''' </summary>
    <System.ComponentModel.Description("OrderLineNumberDesc")>
    Public Overridable Property OrderLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.OrderLineNumber
        Get
            ' CInt rounds a fractional numeric value to the nearest whole number, with ties going
            ' to the even number: a stored 2.5 reads as 2 and 3.5 reads as 4. Nothing reads as 0,
            ' so a line number of 0 may mean either unset or zero.
            Return CInt(Me.Getter("OrderLineNumber"))
        End Get
        Set
            Me.Setter("OrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The plan type code (donation or pledge).
    ''' </summary>
    <System.ComponentModel.Description("PlanTypeCodeDesc")>
    Public Overridable Property PlanTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PlanTypeCode
        Get
            ' CType to the ICode interface passes Nothing through unchanged. It throws
            ' InvalidCastException if the stored object does not implement ICode.
            Return CType(Me.Getter("PlanTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("PlanTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Text companion of PlanTypeCode that is not part of the interface. Its getter reads the same
    ''' key through Getter with an extra True argument and converts the result with CStr.
    ''' </summary>
    Public Property PlanTypeCodeString As String
        Get
            Return CStr(Me.Getter("PlanTypeCode", True))
        End Get
        Set
            ' Reads the code object currently held in PlanTypeCode, looks Value up in that
            ' object's List, converts the match with ToCodeObject and assigns the result back
            ' through PlanTypeCode's setter. Because the current value is read first, PlanTypeCode
            ' must already hold a code object; if it is Nothing, the member access throws
            ' NullReferenceException before anything is stored.
            PlanTypeCode = PlanTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The List Donor As.
    ''' </summary>
    <System.ComponentModel.Description("ListDonorAsDesc")>
    Public Overridable Property ListDonorAs As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.ListDonorAs
        Get
            ' A plain string field with no link to AnonymousFlag in this class. Setting one does
            ' not clear or change the other.
            Return CStr(Me.Getter("ListDonorAs"))
        End Get
        Set
            Me.Setter("ListDonorAs", Value)
        End Set
    End Property

    ''' <summary>
    '''  The special debit account as specified by the donor.
    ''' </summary>
    <System.ComponentModel.Description("SpecialDebitAccountDesc")>
    Public Overridable Property SpecialDebitAccount As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SpecialDebitAccount
        Get
            ' This string and SpecialCreditAccount are stored under separate keys. Neither setter
            ' checks or fills the other, so a record may carry a debit account without a credit
            ' account.
            Return CStr(Me.Getter("SpecialDebitAccount"))
        End Get
        Set
            Me.Setter("SpecialDebitAccount", Value)
        End Set
    End Property

    ''' <summary>
    '''  The special credit account as specified by the donor.
    ''' </summary>
    <System.ComponentModel.Description("SpecialCreditAccountDesc")>
    Public Overridable Property SpecialCreditAccount As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SpecialCreditAccount
        Get
            Return CStr(Me.Getter("SpecialCreditAccount"))
        End Get
        Set
            Me.Setter("SpecialCreditAccount", Value)
        End Set
    End Property

    ''' <summary>
    '''  Information about the stock or bond being donated to the organization.
    ''' </summary>
    <System.ComponentModel.Description("StockDescriptionDesc")>
    Public Overridable Property StockDescription As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.StockDescription
        Get
            Return CStr(Me.Getter("StockDescription"))
        End Get
        Set
            Me.Setter("StockDescription", Value)
        End Set
    End Property

    ''' <summary>
    '''  The number of shares of stock, or amount of bonds, being donated to the organization.
    ''' </summary>
    <System.ComponentModel.Description("StockSharesDesc")>
    Public Overridable Property StockShares As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.StockShares
        Get
            ' CType to Long uses the same round-half-to-even rule as CInt, but over the 64-bit
            ' range. A stored 1500.5 reads as 1500 and 1501.5 reads as 1502.
            Return CType(Me.Getter("StockShares"), Long)
        End Get
        Set
            Me.Setter("StockShares", Value)
        End Set
    End Property

    ''' <summary>
    '''  The estimated value of the stock or bond being donated.
    ''' </summary>
    <System.ComponentModel.Description("EstimatedValueDesc")>
    Public Overridable Property EstimatedValue As Decimal Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.EstimatedValue
        Get
            ' Decimal keeps exact base-10 fractions, so 1234.56 reads back as 1234.56 with no
            ' binary rounding. Nothing reads as 0D.
            Return CType(Me.Getter("EstimatedValue"), Decimal)
        End Get
        Set
            Me.Setter("EstimatedValue", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Brokerage Firm managing the customer's stock transactions.
    ''' </summary>
    <System.ComponentModel.Description("BrokerageFirmDesc")>
    Public Overridable Property BrokerageFirm As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.BrokerageFirm
        Get
            ' BrokerageFirm, BrokerageContactName and BrokerageContactPhone are independent
            ' strings. No setter formats or validates the phone number.
            Return CStr(Me.Getter("BrokerageFirm"))
        End Get
        Set
            Me.Setter("BrokerageFirm", Value)
        End Set
    End Property

    ''' <summary>
    '''  The name of the individual from the Brokerage Firm that the organization can contact regarding the status of donated stock.
    ''' </summary>
    <System.ComponentModel.Description("BrokerageContactNameDesc")>
    Public Overridable Property BrokerageContactName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.BrokerageContactName
        Get
            Return CStr(Me.Getter("BrokerageContactName"))
        End Get
        Set
            Me.Setter("BrokerageContactName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Brokerage Firm’s contact phone number for the contact individual.
    ''' </summary>
    <System.ComponentModel.Description("BrokerageContactPhoneDesc")>
    Public Overridable Property BrokerageContactPhone As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.BrokerageContactPhone
        Get
            Return CStr(Me.Getter("BrokerageContactPhone"))
        End Get
        Set
            Me.Setter("BrokerageContactPhone", Value)
        End Set
    End Property

    ''' <summary>
    '''  The frequency of donor payments.
    ''' </summary>
    <System.ComponentModel.Description("PledgePaymentFrequencyCodeDesc")>
    Public Overridable Property PledgePaymentFrequencyCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PledgePaymentFrequencyCode
        Get
            ' The frequency code is stored separately from PledgePeriods, PledgeStartDate and
            ' PledgeEndDate. This class does not derive any of those values from the others.
            Return CType(Me.Getter("PledgePaymentFrequencyCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("PledgePaymentFrequencyCode", Value)
        End Set
    End Property
    Public Property PledgePaymentFrequencyCodeString As String
        Get
            Return CStr(Me.Getter("PledgePaymentFrequencyCode", True))
        End Get
        Set
            ' Same lookup as the PlanTypeCodeString setter. PledgePaymentFrequencyCode must
            ' already be non-Nothing, because its List is taken from the value it currently holds.
            PledgePaymentFrequencyCode = PledgePaymentFrequencyCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The total number of times payments will be recieved by the organization.
    ''' </summary>
    <System.ComponentModel.Description("PledgePeriodsDesc")>
    Public Overridable Property PledgePeriods As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PledgePeriods
        Get
            ' CType to Integer behaves like CInt: fractional values round half to even and Nothing
            ' becomes 0.
            Return CType(Me.Getter("PledgePeriods"), Integer)
        End Get
        Set
            Me.Setter("PledgePeriods", Value)
        End Set
    End Property

    ''' <summary>
    '''  The date the payment plan will start for this pledge.
    ''' </summary>
    <System.ComponentModel.Description("PledgeStartDateDesc")>
    Public Overridable Property PledgeStartDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PledgeStartDate
        Get
            ' CType of Nothing to Date yields the default value, midnight on 1 January of year 1.
            ' An unset start date is therefore indistinguishable from that date through this
            ' getter.
            Return CType(Me.Getter("PledgeStartDate"), Date)
        End Get
        Set
            Me.Setter("PledgeStartDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The date the payment plan will end for this pledge.
    ''' </summary>
    <System.ComponentModel.Description("PledgeEndDateDesc")>
    Public Overridable Property PledgeEndDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PledgeEndDate
        Get
            ' This class imposes no order between PledgeStartDate and PledgeEndDate. Each setter
            ' stores its own value without comparing it with the other.
            Return CType(Me.Getter("PledgeEndDate"), Date)
        End Get
        Set
            Me.Setter("PledgeEndDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The amount of each installment being paid by the donor.
    ''' </summary>
    <System.ComponentModel.Description("InstallmentAmountDesc")>
    Public Overridable Property InstallmentAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InstallmentAmount
        Get
            ' No total is kept or checked here: a pledge of 12 periods of 50 is stored only as the
            ' separate values 12 and 50D.
            Return CType(Me.Getter("InstallmentAmount"), Decimal)
        End Get
        Set
            Me.Setter("InstallmentAmount", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Master Customer of the SubCustomer who is the sole soft credit recipient.
    ''' </summary>
    <System.ComponentModel.Description("SoftCreditMasterCustomerDesc")>
    Public Overridable Property SoftCreditMasterCustomer As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SoftCreditMasterCustomer
        Get
            ' The soft-credit master and sub customer keys are set independently of
            ' SoftCreditCustomer. SoftCreditCustomer is read under its own key and is not rebuilt
            ' here from these two.
            Return CStr(Me.Getter("SoftCreditMasterCustomer"))
        End Get
        Set
            Me.Setter("SoftCreditMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    '''  The SubCustomer who is the sole soft credit recipient (if any).
    ''' </summary>
    <System.ComponentModel.Description("SoftCreditSubCustomerDesc")>
    Public Overridable Property SoftCreditSubCustomer As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SoftCreditSubCustomer
        Get
            ' Nothing converts to 0, so a sub customer of 0 and an unset sub customer read the
            ' same.
            Return CType(Me.Getter("SoftCreditSubCustomer"), Integer)
        End Get
        Set
            Me.Setter("SoftCreditSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    '''  Indicates whether or not the gift is restricted.
    ''' </summary>
    <System.ComponentModel.Description("RestrictedGiftFlagDesc")>
    Public Overridable Property RestrictedGiftFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RestrictedGiftFlag
        Get
            ' CType to Boolean turns Nothing into False and any nonzero numeric value into True. A
            ' stored 1 and a stored -1 both read as True.
            Return CType(Me.Getter("RestrictedGiftFlag"), Boolean)
        End Get
        Set
            Me.Setter("RestrictedGiftFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  The purpose for the gift restriction.
    ''' </summary>
    <System.ComponentModel.Description("RestrictionPurposeDesc")>
    Public Overridable Property RestrictionPurpose As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RestrictionPurpose
        Get
            ' RestrictionPurpose and RestrictionExpirationDate are stored whatever
            ' RestrictedGiftFlag holds. No setter clears them when the flag is False.
            Return CStr(Me.Getter("RestrictionPurpose"))
        End Get
        Set
            Me.Setter("RestrictionPurpose", Value)
        End Set
    End Property

    ''' <summary>
    '''  The expiration date of the gift restriction.
    ''' </summary>
    <System.ComponentModel.Description("RestrictionExpirationDateDesc")>
    Public Overridable Property RestrictionExpirationDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RestrictionExpirationDate
        Get
            ' An unset expiration date reads as the Date default, year 1, not as Nothing, because
            ' Date is a value type.
            Return CType(Me.Getter("RestrictionExpirationDate"), Date)
        End Get
        Set
            Me.Setter("RestrictionExpirationDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  Indicates whether or not the gift should be deposited to the bank or not.
    ''' </summary>
    <System.ComponentModel.Description("CreateTransactionFlagDesc")>
    Public Overridable Property CreateTransactionFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.CreateTransactionFlag
        Get
            ' A plain Boolean key. This class does not act on it; it only stores and returns it.
            Return CType(Me.Getter("CreateTransactionFlag"), Boolean)
        End Get
        Set
            Me.Setter("CreateTransactionFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  The user that added this entity.
    ''' </summary>
    <System.ComponentModel.Description("AddedByDesc")>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.AddedBy
        Get
            ' Read-only: with no setter, callers of this class cannot change the audit fields, and
            ' their values can come only from what Getter returns.
            Return CStr(Me.Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    '''  The date/time that this entity was added.
    ''' </summary>
    <System.ComponentModel.Description("AddedOnDesc")>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.AddedOn
        Get
            ' An unset AddedOn reads as the Date default, midnight on 1 January of year 1.
            Return CType(Me.Getter("AddedOn"), Date)
        End Get
    End Property

    ''' <summary>
    '''  The user that last changed this entity.
    ''' </summary>
    <System.ComponentModel.Description("ChangedByDesc")>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.ChangedBy
        Get
            ' ChangedBy has no setter, so it is read-only to callers, like AddedBy.
            Return CStr(Me.Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    '''  The date/time that this entity was last changed.
    ''' </summary>
    <System.ComponentModel.Description("ChangedOnDesc")>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.ChangedOn
        Get
            ' Read through Getter only. Nothing in this class updates it when other setters run.
            Return CType(Me.Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    '''  For Internal use only : ConcurrencyId for this Entity.
    ''' </summary>
    <System.ComponentModel.Description("ConcurrencyIdDesc")>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.ConcurrencyId
        Get
            ' Exposed only as a read-only Long. This class never sets or compares it, so any check
            ' that uses it happens outside these members.
            Return CType(Me.Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    '''  Indicates whether or not the gift has already been recognized (for GAAP accounting purposes).
    ''' </summary>
    <System.ComponentModel.Description("RecognizedFlagDesc")>
    Public Overridable Property RecognizedFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RecognizedFlag
        Get
            ' CType to Boolean gives False for Nothing, so an unset record reads as not
            ' recognized.
            Return CType(Me.Getter("RecognizedFlag"), Boolean)
        End Get
        Set
            Me.Setter("RecognizedFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  The stock symbol for the donated stock.
    ''' </summary>
    <System.ComponentModel.Description("StockSymbolDesc")>
    Public Overridable Property StockSymbol As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.StockSymbol
        Get
            ' Stored as given; the setter does not change its letter case or trim spaces.
            Return CStr(Me.Getter("StockSymbol"))
        End Get
        Set
            Me.Setter("StockSymbol", Value)
        End Set
    End Property

    ''' <summary>
    '''  Indicates whether the gift refers to a to In Memory Of / In Honor Of a passed or living person / cause.
    ''' </summary>
    <System.ComponentModel.Description("TributeTypeCodeDesc")>
    Public Overridable Property TributeTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeTypeCode
        Get
            ' Same ICode cast as PlanTypeCode: Nothing passes through, and a stored object that is
            ' not an ICode throws InvalidCastException.
            Return CType(Me.Getter("TributeTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("TributeTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other String companions, this one also implements an interface member. Callers
    ''' that hold only the interface can therefore read and write the tribute type as text.
    ''' </summary>
    Public Property TributeTypeCodeString As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeTypeCodeString
        Get
            Return CStr(Me.Getter("TributeTypeCode", True))
        End Get
        Set
            ' Takes its List from the value currently held in TributeTypeCode, so that property
            ' must already be non-Nothing for the assignment to succeed.
            TributeTypeCode = TributeTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The description of the specific Cause/Person the Donation In Honor Of, In Memory Of, or In Tribute Of.
    ''' </summary>
    <System.ComponentModel.Description("InTributeToDescriptionDesc")>
    Public Overridable Property InTributeToDescription As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InTributeToDescription
        Get
            ' A free-text description stored separately from InTributeToMasterCustomer and
            ' InTributeToSubCustomer. None of the three is filled from another.
            Return CStr(Me.Getter("InTributeToDescription"))
        End Get
        Set
            Me.Setter("InTributeToDescription", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Master Customer whom this Donation is In Honor Of, In Memory Of, or In Tribute Of.
    ''' </summary>
    <System.ComponentModel.Description("InTributeToMasterCustomerDesc")>
    Public Overridable Property InTributeToMasterCustomer As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InTributeToMasterCustomer
        Get
            ' InTributeToMasterCustomer and InTributeToSubCustomer are kept under separate keys.
            ' InTributeToCustomer reads its object under its own key and is not built from these
            ' here.
            Return CStr(Me.Getter("InTributeToMasterCustomer"))
        End Get
        Set
            Me.Setter("InTributeToMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Sub Customer whom this Donation is In Honor Of, In Memory Of, or In Tribute Of.
    ''' </summary>
    <System.ComponentModel.Description("InTributeToSubCustomerDesc")>
    Public Overridable Property InTributeToSubCustomer As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InTributeToSubCustomer
        Get
            ' Nothing converts to 0, so 0 also stands for an unset sub customer.
            Return CType(Me.Getter("InTributeToSubCustomer"), Integer)
        End Get
        Set
            Me.Setter("InTributeToSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Matching Gift Order No.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftOrderNumberDesc")>
    Public Overridable Property MatchingGiftOrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftOrderNumber
        Get
            ' MatchingGiftOrderNumber and MatchingGiftOrderLineNumber are stored under separate
            ' keys. Setting them does not reload the _MatchingGiftOrderInfo object that
            ' MatchingGiftOrderInfo returns.
            Return CStr(Me.Getter("MatchingGiftOrderNumber"))
        End Get
        Set
            Me.Setter("MatchingGiftOrderNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Matching Gift Order Line No.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftOrderLineNumberDesc")>
    Public Overridable Property MatchingGiftOrderLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftOrderLineNumber
        Get
            ' CType to Integer rounds a fractional value half to even and turns Nothing into 0.
            Return CType(Me.Getter("MatchingGiftOrderLineNumber"), Integer)
        End Get
        Set
            Me.Setter("MatchingGiftOrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Gift Being Matched Order No.
    ''' </summary>
    <System.ComponentModel.Description("GiftBeingMatchedOrderNumberDesc")>
    Public Overridable Property GiftBeingMatchedOrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GiftBeingMatchedOrderNumber
        Get
            ' GiftBeingMatchedOrderNumber and its line number key form the reverse link of the
            ' matching-gift pair. Like the forward link, they do not touch
            ' _GiftBeingMatchedOrderInfo.
            Return CStr(Me.Getter("GiftBeingMatchedOrderNumber"))
        End Get
        Set
            Me.Setter("GiftBeingMatchedOrderNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Gift Being Matched Order Line No.
    ''' </summary>
    <System.ComponentModel.Description("GiftBeingMatchedOrderLineNumberDesc")>
    Public Overridable Property GiftBeingMatchedOrderLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GiftBeingMatchedOrderLineNumber
        Get
            ' Nothing reads as 0, which this getter cannot tell apart from an actual line number
            ' of 0.
            Return CType(Me.Getter("GiftBeingMatchedOrderLineNumber"), Integer)
        End Get
        Set
            Me.Setter("GiftBeingMatchedOrderLineNumber", Value)
        End Set
    End Property

    ''' <summary>
    '''  The account/plan identifier.
    ''' </summary>
    <System.ComponentModel.Description("CustomerFundRaisingMatchingGiftPlanIDDesc")>
    Public Overridable Property CustomerFundRaisingMatchingGiftPlanID As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.CustomerFundRaisingMatchingGiftPlanID
        Get
            ' The plan id is a Long key. PlanDetails reads its plan object under a different key,
            ' so changing this id does not by itself change what PlanDetails returns here.
            Return CType(Me.Getter("CustomerFundRaisingMatchingGiftPlanID"), Long)
        End Get
        Set
            Me.Setter("CustomerFundRaisingMatchingGiftPlanID", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Restricted Donation Recognition Date.
    ''' </summary>
    <System.ComponentModel.Description("RestrictedDonationRecognitionDateDesc")>
    Public Overridable Property RestrictedDonationRecognitionDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RestrictedDonationRecognitionDate
        Get
            ' An unset recognition date reads as the Date default, year 1.
            Return CType(Me.Getter("RestrictedDonationRecognitionDate"), Date)
        End Get
        Set
            Me.Setter("RestrictedDonationRecognitionDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The soft credit customer object.
    ''' </summary>
    <System.ComponentModel.Description("SoftCreditCustomerDesc")>
    Public Overridable ReadOnly Property SoftCreditCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SoftCreditCustomer
        Get
            ' Read-only navigation object fetched under its own key. CType to ICustomer passes
            ' Nothing through and throws InvalidCastException for an object of another kind.
            Return CType(Me.Getter("SoftCreditCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    '''  The DA_In Tribute To Customer object.
    ''' </summary>
    <System.ComponentModel.Description("InTributeToCustomerDesc")>
    Public Overridable ReadOnly Property InTributeToCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InTributeToCustomer
        Get
            ' Read-only. It is fetched independently of InTributeToMasterCustomer and
            ' InTributeToSubCustomer, and this class keeps no consistency between the object and
            ' those two keys.
            Return CType(Me.Getter("InTributeToCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    '''  The parameter for determining whether or not soft credit will be given to the occasion associated with the Donation.
    ''' </summary>
    <System.ComponentModel.Description("GiveTributeCustomerCreditFlagDesc")>
    Public Overridable Property GiveTributeCustomerCreditFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GiveTributeCustomerCreditFlag
        Get
            ' This flag is stored only. Nothing in this class grants soft credit based on it.
            Return CType(Me.Getter("GiveTributeCustomerCreditFlag"), Boolean)
        End Get
        Set
            Me.Setter("GiveTributeCustomerCreditFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  Indicates whether or not The Customer's Name can be listed in the donor wall.
    ''' </summary>
    <System.ComponentModel.Description("AnonymousFlagDesc")>
    Public Overridable Property AnonymousFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.AnonymousFlag
        Get
            ' A Boolean key with no link to ListDonorAs in this class. Nothing reads as False.
            Return CType(Me.Getter("AnonymousFlag"), Boolean)
        End Get
        Set
            Me.Setter("AnonymousFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  The OD_Order Detail object.
    ''' </summary>
    <System.ComponentModel.Description("OrderDetailDesc")>
    Public Overridable ReadOnly Property OrderDetail As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.OrderDetail
        Get
            ' The parent order-line object is fetched by key and cast to IOrderDetail. It is
            ' separate from the OrderNumber and OrderLineNumber strings, which this class does not
            ' compare with it.
            Return CType(Me.Getter("OrderDetail"), CALNENIX.API.OrderInfo.IOrderDetail)
        End Get
    End Property

    ''' <summary>
    '''  The Foundation Registrant ID.
    ''' </summary>
    <System.ComponentModel.Description("FndEventRegistrantIDDesc")>
    Public Overridable Property FndEventRegistrantID As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FndEventRegistrantID
        Get
            ' A registrant id of Long type, stored independently of FndEventDetailID. Nothing
            ' reads as 0.
            Return CType(Me.Getter("FndEventRegistrantID"), Long)
        End Get
        Set
            Me.Setter("FndEventRegistrantID", Value)
        End Set
    End Property

    ''' <summary>
    '''  Foundation Event Detail ID for the registrant.
    ''' </summary>
    <System.ComponentModel.Description("FndEventDetailIDDesc")>
    Public Overridable Property FndEventDetailID As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FndEventDetailID
        Get
            ' Stored with no cross-check against FndEventRegistrantID or FundRaisingEventMasterId.
            Return CType(Me.Getter("FndEventDetailID"), Long)
        End Get
        Set
            Me.Setter("FndEventDetailID", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Partner Prospect MOVES plan ID (for MOVES integration).
    ''' </summary>
    <System.ComponentModel.Description("FndProspectMovesPlanIDDesc")>
    Public Overridable Property FndProspectMovesPlanID As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FndProspectMovesPlanID
        Get
            ' Kept as a string, not a number, so leading zeros or letters in the id survive
            ' unchanged.
            Return CStr(Me.Getter("FndProspectMovesPlanID"))
        End Get
        Set
            Me.Setter("FndProspectMovesPlanID", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Fundraising Auction Item Id.
    ''' </summary>
    <System.ComponentModel.Description("FundRaisingAuctionItemIdDesc")>
    Public Overridable Property FundRaisingAuctionItemId As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FundRaisingAuctionItemId
        Get
            ' FundRaisingAuctionItemId and FundRaisingAuctionItemInfo are read under different
            ' keys. Setting the id here does not refresh the object.
            Return CType(Me.Getter("FundRaisingAuctionItemId"), Long)
        End Get
        Set
            Me.Setter("FundRaisingAuctionItemId", Value)
        End Set
    End Property

    ''' <summary>
    '''  The ID of the user-defined team that made the donation.
    ''' </summary>
    <System.ComponentModel.Description("FundRaisingEventTeamIDDesc")>
    Public Overridable Property FundRaisingEventTeamID As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FundRaisingEventTeamID
        Get
            ' A Long key for the team. Nothing reads as 0.
            Return CType(Me.Getter("FundRaisingEventTeamID"), Long)
        End Get
        Set
            Me.Setter("FundRaisingEventTeamID", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Fundraising Auction Item object.
    ''' </summary>
    <System.ComponentModel.Description("FundRaisingAuctionItemInfoDesc")>
    Public Overridable ReadOnly Property FundRaisingAuctionItemInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FundRaisingAuctionItemInfo
        Get
            ' CType to IFundRaisingAuctionItem lets Nothing through and throws
            ' InvalidCastException for any other object type.
            Return CType(Me.Getter("FundRaisingAuctionItemInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItem)
        End Get
    End Property

    ''' <summary>
    '''  Fundraising Event Master Id for the registrant.
    ''' </summary>
    <System.ComponentModel.Description("FundRaisingEventMasterIdDesc")>
    Public Overridable Property FundRaisingEventMasterId As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FundRaisingEventMasterId
        Get
            ' Stored independently of FundRaisingEventProductId. Nothing reads as 0.
            Return CType(Me.Getter("FundRaisingEventMasterId"), Long)
        End Get
        Set
            Me.Setter("FundRaisingEventMasterId", Value)
        End Set
    End Property

    ''' <summary>
    '''  Fundraising Event Product Id for the registrant.
    ''' </summary>
    <System.ComponentModel.Description("FundRaisingEventProductIdDesc")>
    Public Overridable Property FundRaisingEventProductId As Long Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FundRaisingEventProductId
        Get
            Return CType(Me.Getter("FundRaisingEventProductId"), Long)
        End Get
        Set
            Me.Setter("FundRaisingEventProductId", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Re-occuring Gift Check Box.
    ''' </summary>
    <System.ComponentModel.Description("RecurringGiftFlagDesc")>
    Public Overridable Property RecurringGiftFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RecurringGiftFlag
        Get
            ' This flag and NextRecurringGiftDate, GiftFrequencyCode, RecurringGiftStatusCode and
            ' NextRecurringGiftAmount are all stored separately. Setting the flag to False does
            ' not clear them.
            Return CType(Me.Getter("RecurringGiftFlag"), Boolean)
        End Get
        Set
            Me.Setter("RecurringGiftFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  Date of Next Recurring Gift.
    ''' </summary>
    <System.ComponentModel.Description("NextRecurringGiftDateDesc")>
    Public Overridable Property NextRecurringGiftDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.NextRecurringGiftDate
        Get
            ' An unset next date reads as the Date default, year 1. This class does not advance it
            ' using GiftFrequencyCode.
            Return CType(Me.Getter("NextRecurringGiftDate"), Date)
        End Get
        Set
            Me.Setter("NextRecurringGiftDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  Re-occuring Gift Frequency Code.
    ''' </summary>
    <System.ComponentModel.Description("GiftFrequencyCodeDesc")>
    Public Overridable Property GiftFrequencyCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GiftFrequencyCode
        Get
            ' Same ICode cast as the other code properties: Nothing is returned as Nothing.
            Return CType(Me.Getter("GiftFrequencyCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("GiftFrequencyCode", Value)
        End Set
    End Property
    Public Property GiftFrequencyCodeString As String
        Get
            Return CStr(Me.Getter("GiftFrequencyCode", True))
        End Get
        Set
            ' GiftFrequencyCode must already hold a code object, because its List supplies the
            ' lookup for Value.
            GiftFrequencyCode = GiftFrequencyCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  Re-occuring Gift Status code.
    ''' </summary>
    <System.ComponentModel.Description("RecurringGiftStatusCodeDesc")>
    Public Overridable Property RecurringGiftStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.RecurringGiftStatusCode
        Get
            ' Same ICode cast as the other code properties: Nothing is returned as Nothing, and an
            ' object that is not an ICode throws InvalidCastException.
            Return CType(Me.Getter("RecurringGiftStatusCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("RecurringGiftStatusCode", Value)
        End Set
    End Property
    Public Property RecurringGiftStatusCodeString As String
        Get
            Return CStr(Me.Getter("RecurringGiftStatusCode", True))
        End Get
        Set
            ' RecurringGiftStatusCode must already hold a code object for this lookup to reach its
            ' List.
            RecurringGiftStatusCode = RecurringGiftStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The Matching Gift Order data object.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftOrderInfoDesc")>
    Public Overridable ReadOnly Property MatchingGiftOrderInfo As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftOrderInfo
        Get
            ' Returns the Friend field directly rather than calling Getter. The result is whatever
            ' assembly code last assigned, and it is Nothing if nothing has.
            Return _MatchingGiftOrderInfo
        End Get
    End Property

    ''' <summary>
    '''  The Gift being Matched Order data object.
    ''' </summary>
    <System.ComponentModel.Description("GiftBeingMatchedOrderInfoDesc")>
    Public Overridable ReadOnly Property GiftBeingMatchedOrderInfo As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GiftBeingMatchedOrderInfo
        Get
            ' Also served from a Friend field, so its value does not follow the
            ' GiftBeingMatchedOrderNumber key.
            Return _GiftBeingMatchedOrderInfo
        End Get
    End Property

    ''' <summary>
    '''  The In Tribute To label name.
    ''' </summary>
    <System.ComponentModel.Description("InTributeToLabelNameDesc")>
    Public Overridable Property InTributeToLabelName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.InTributeToLabelName
        Get
            ' A plain string key, stored separately from InTributeToDescription.
            Return CStr(Me.Getter("InTributeToLabelName"))
        End Get
        Set
            Me.Setter("InTributeToLabelName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Matched Gift Order data object.
    ''' </summary>
    <System.ComponentModel.Description("MatchedGiftOrdersDesc")>
    Public Overridable ReadOnly Property MatchedGiftOrders As CALNENIX.API.OrderInfo.IOrderFundRaisingDetails Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchedGiftOrders
        Get
            ' Fetched by key and cast to IOrderFundRaisingDetails, the collection interface.
            ' Nothing passes through the cast.
            Return CType(Me.Getter("MatchedGiftOrders"), CALNENIX.API.OrderInfo.IOrderFundRaisingDetails)
        End Get
    End Property

    ''' <summary>
    '''  The Matched Donation Amount.
    ''' </summary>
    <System.ComponentModel.Description("MatchedDonationAmountDesc")>
    Public Overridable ReadOnly Property MatchedDonationAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchedDonationAmount
        Get
            ' Served from _MatchedDonationAmount, so it reads 0D until assembly code stores an
            ' amount.
            Return _MatchedDonationAmount
        End Get
    End Property

    ''' <summary>
    '''  The formatted Order/Order Line number.
    ''' </summary>
    <System.ComponentModel.Description("FormattedOrderOrderLineNumberDesc")>
    Public Overridable ReadOnly Property FormattedOrderOrderLineNumber As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.FormattedOrderOrderLineNumber
        Get
            ' Returns the cached string as it stands. It is not rebuilt here from OrderNumber and
            ' OrderLineNumber, so changing those does not change this text.
            Return _FormattedOrderOrderLineNumber
        End Get
    End Property

    ''' <summary>
    '''  The Matching Gift Donor Name Gift.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftDonorNameDesc")>
    Public Overridable ReadOnly Property MatchingGiftDonorName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftDonorName
        Get
            ' Returns String.Empty for a new object because of the field initializer, not Nothing.
            Return _MatchingGiftDonorName
        End Get
    End Property

    ''' <summary>
    '''  The Matching Gift Total Amount.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftTotalAmountDesc")>
    Public Overridable ReadOnly Property MatchingGiftTotalAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftTotalAmount
        Get
            ' Served from the Friend field, with no calculation over MatchedGiftOrders in this
            ' class.
            Return _MatchingGiftTotalAmount
        End Get
    End Property

    ''' <summary>
    '''  The OM_Order Master object.
    ''' </summary>
    <System.ComponentModel.Description("OrderMasterDesc")>
    Public Overridable ReadOnly Property OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.OrderMaster
        Get
            ' CType to IOrderMaster passes Nothing through. The order master object is read under
            ' its own key and is not derived from OrderNumber here.
            Return CType(Me.Getter("OrderMaster"), CALNENIX.API.OrderInfo.IOrderMaster)
        End Get
    End Property

    ''' <summary>
    '''  The CSGP_Customer Fund Raising Matching Gift Plan object.
    ''' </summary>
    <System.ComponentModel.Description("PlanDetailsDesc")>
    Public Overridable ReadOnly Property PlanDetails As CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.PlanDetails
        Get
            ' Read-only plan object under its own key. It is not kept in step with
            ' CustomerFundRaisingMatchingGiftPlanID by this class.
            Return CType(Me.Getter("PlanDetails"), CALNENIX.API.CustomerInfo.ICustomerFundRaisingMatchingGiftPlan)
        End Get
    End Property

    ''' <summary>
    '''  The Value On Sale Date.
    ''' </summary>
    <System.ComponentModel.Description("ValueOnSaleDateDesc")>
    Public Overridable Property ValueOnSaleDate As Decimal Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.ValueOnSaleDate
        Get
            ' Stored separately from EstimatedValue. This class never compares the sale value with
            ' the estimate.
            Return CType(Me.Getter("ValueOnSaleDate"), Decimal)
        End Get
        Set
            Me.Setter("ValueOnSaleDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Sale Date.
    ''' </summary>
    <System.ComponentModel.Description("SaleDateDesc")>
    Public Overridable Property SaleDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.SaleDate
        Get
            ' An unset sale date reads as the Date default, year 1.
            Return CType(Me.Getter("SaleDate"), Date)
        End Get
        Set
            Me.Setter("SaleDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement to Customer Master Customer Id.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementMasterCustomerIdDesc")>
    Public Overridable Property TributeAcknowledgementMasterCustomerId As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementMasterCustomerId
        Get
            ' The acknowledgement master and sub customer keys are stored separately from the
            ' TributeAcknowledgementTo name and address strings. Setting the ids does not fill
            ' those strings.
            Return CStr(Me.Getter("TributeAcknowledgementMasterCustomerId"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementMasterCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement to Customer Sub Customer Id.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementSubCustomerIdDesc")>
    Public Overridable Property TributeAcknowledgementSubCustomerId As Integer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementSubCustomerId
        Get
            ' Nothing reads as 0.
            Return CType(Me.Getter("TributeAcknowledgementSubCustomerId"), Integer)
        End Get
        Set
            Me.Setter("TributeAcknowledgementSubCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Date.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementDateDesc")>
    Public Overridable Property TributeAcknowledgementDate As Date Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementDate
        Get
            ' An unset acknowledgement date reads as the Date default, year 1.
            Return CType(Me.Getter("TributeAcknowledgementDate"), Date)
        End Get
        Set
            Me.Setter("TributeAcknowledgementDate", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer First Name.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToFirstNameDesc")>
    Public Overridable Property TributeAcknowledgementToFirstName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToFirstName
        Get
            ' The first name, last name, email, company, address, city, state and postal-code
            ' strings are each a separate key. No setter formats, trims or validates them.
            Return CStr(Me.Getter("TributeAcknowledgementToFirstName"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToFirstName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Last Name.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToLastNameDesc")>
    Public Overridable Property TributeAcknowledgementToLastName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToLastName
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToLastName"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToLastName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer E-mail.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToEmailAddressDesc")>
    Public Overridable Property TributeAcknowledgementToEmailAddress As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToEmailAddress
        Get
            ' The email string is stored as given; this class does not check its format.
            Return CStr(Me.Getter("TributeAcknowledgementToEmailAddress"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToEmailAddress", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Company Name.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToCompanyNameDesc")>
    Public Overridable Property TributeAcknowledgementToCompanyName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToCompanyName
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToCompanyName"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToCompanyName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Address Line 1.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToAddress1Desc")>
    Public Overridable Property TributeAcknowledgementToAddress1 As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToAddress1
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToAddress1"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToAddress1", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Address Line 2.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToAddress2Desc")>
    Public Overridable Property TributeAcknowledgementToAddress2 As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToAddress2
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToAddress2"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToAddress2", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer City.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToCityDesc")>
    Public Overridable Property TributeAcknowledgementToCity As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToCity
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToCity"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToCity", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer State.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToStateDesc")>
    Public Overridable Property TributeAcknowledgementToState As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToState
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToState"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToState", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Postal Code.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToPostalCodeDesc")>
    Public Overridable Property TributeAcknowledgementToPostalCode As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToPostalCode
        Get
            ' Stored as free text, so postal codes are not checked against
            ' TributeAcknowledgementToCountryCode.
            Return CStr(Me.Getter("TributeAcknowledgementToPostalCode"))
        End Get
        Set
            Me.Setter("TributeAcknowledgementToPostalCode", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute acknowledgement Message.
    ''' </summary>
    <System.ComponentModel.Description("TributeMessageDesc")>
    Public Overridable Property TributeMessage As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeMessage
        Get
            ' A free-text message under its own key, with no length check in this class.
            Return CStr(Me.Getter("TributeMessage"))
        End Get
        Set
            Me.Setter("TributeMessage", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Tribute Acknowledgement Customer Country Code.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToCountryCodeDesc")>
    Public Overridable Property TributeAcknowledgementToCountryCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToCountryCode
        Get
            ' Same ICode cast as the other code properties: Nothing passes through unchanged, and
            ' any other object type throws InvalidCastException.
            Return CType(Me.Getter("TributeAcknowledgementToCountryCode"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("TributeAcknowledgementToCountryCode", Value)
        End Set
    End Property
    Public Property TributeAcknowledgementToCountryCodeString As String
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToCountryCode", True))
        End Get
        Set
            ' TributeAcknowledgementToCountryCode must already hold a code object before a country
            ' can be set by text.
            TributeAcknowledgementToCountryCode = TributeAcknowledgementToCountryCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The Tribute acknowledgement To Customer Prefix.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementToPrefixDesc")>
    Public Overridable Property TributeAcknowledgementToPrefix As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementToPrefix
        Get
            ' Same ICode cast as the other code properties: Nothing passes through unchanged, and
            ' any other object type throws InvalidCastException.
            Return CType(Me.Getter("TributeAcknowledgementToPrefix"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("TributeAcknowledgementToPrefix", Value)
        End Set
    End Property
    Public Property TributeAcknowledgementToPrefixString As String
        Get
            Return CStr(Me.Getter("TributeAcknowledgementToPrefix", True))
        End Get
        Set
            ' TributeAcknowledgementToPrefix must already hold a code object before a prefix can
            ' be set by text.
            TributeAcknowledgementToPrefix = TributeAcknowledgementToPrefix.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The Ack. Letter ID for Tribute To Donation Contact.
    ''' </summary>
    <System.ComponentModel.Description("TributeDonationContactAcknowledgementLetterIdDesc")>
    Public Overridable Property TributeDonationContactAcknowledgementLetterId As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeDonationContactAcknowledgementLetterId
        Get
            ' The letter id is held as an ICode, not a number.
            ' GetTributeDonationContactAcknowledgementLetter does not read it in this class.
            Return CType(Me.Getter("TributeDonationContactAcknowledgementLetterId"), CALNENIX.API.Core.ICode)
        End Get
        Set
            Me.Setter("TributeDonationContactAcknowledgementLetterId", Value)
        End Set
    End Property
    Public Property TributeDonationContactAcknowledgementLetterIdString As String
        Get
            Return CStr(Me.Getter("TributeDonationContactAcknowledgementLetterId", True))
        End Get
        Set
            ' TributeDonationContactAcknowledgementLetterId must already hold a code object before
            ' a letter can be set by text.
            TributeDonationContactAcknowledgementLetterId = TributeDonationContactAcknowledgementLetterId.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    '''  The parameter for determining whether or not Company Matches Gift.
    ''' </summary>
    <System.ComponentModel.Description("CompanyMatchesGiftFlagDesc")>
    Public Overridable Property CompanyMatchesGiftFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.CompanyMatchesGiftFlag
        Get
            ' This flag and the CompanyMatchingGift, MatchingGiftCompanyName and
            ' MatchingGiftEmployeeName strings are stored independently. Clearing the flag leaves
            ' those strings as they are.
            Return CType(Me.Getter("CompanyMatchesGiftFlag"), Boolean)
        End Get
        Set
            Me.Setter("CompanyMatchesGiftFlag", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Company Matching Gift.
    ''' </summary>
    <System.ComponentModel.Description("CompanyMatchingGiftDesc")>
    Public Overridable Property CompanyMatchingGift As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.CompanyMatchingGift
        Get
            Return CStr(Me.Getter("CompanyMatchingGift"))
        End Get
        Set
            Me.Setter("CompanyMatchingGift", Value)
        End Set
    End Property

    ''' <summary>
    '''  The DA Customer object.
    ''' </summary>
    <System.ComponentModel.Description("TributeAcknowledgementCustomerDesc")>
    Public Overridable ReadOnly Property TributeAcknowledgementCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.TributeAcknowledgementCustomer
        Get
            ' Read-only customer object under its own key, not built from
            ' TributeAcknowledgementMasterCustomerId and TributeAcknowledgementSubCustomerId here.
            Return CType(Me.Getter("TributeAcknowledgementCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    '''  The Matching Gift Company Name.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftCompanyNameDesc")>
    Public Overridable Property MatchingGiftCompanyName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftCompanyName
        Get
            ' A plain string key, stored separately from CompanyMatchingGift.
            Return CStr(Me.Getter("MatchingGiftCompanyName"))
        End Get
        Set
            Me.Setter("MatchingGiftCompanyName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The Matching Gift Employee Name.
    ''' </summary>
    <System.ComponentModel.Description("MatchingGiftEmployeeNameDesc")>
    Public Overridable Property MatchingGiftEmployeeName As String Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.MatchingGiftEmployeeName
        Get
            ' A plain string key. This class does not link it to any customer record.
            Return CStr(Me.Getter("MatchingGiftEmployeeName"))
        End Get
        Set
            Me.Setter("MatchingGiftEmployeeName", Value)
        End Set
    End Property

    ''' <summary>
    '''  The parameter for determining whether or not the address is validated.
    ''' </summary>
    <System.ComponentModel.Description("IsAddressValidatedDesc")>
    Public Overridable Property IsAddressValidated As Boolean Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.IsAddressValidated
        Get
            ' Reads the Friend field rather than calling Getter. The flag is therefore never
            ' handed to Setter, and it does not appear in the PropertyDescriptors order list.
            Return _IsAddressValidated
        End Get
        Set
            _IsAddressValidated = Value
        End Set
    End Property

    ''' <summary>
    '''  Next Recurring Gift Amount.
    ''' </summary>
    <System.ComponentModel.Description("NextRecurringGiftAmountDesc")>
    Public Overridable Property NextRecurringGiftAmount As Decimal
        Get
            ' Declares no Implements clause, so code that holds only the interface cannot reach
            ' it. It is still read and written through Getter and Setter, and it takes the last
            ' slot in the PropertyDescriptors order.
            Return CType(Me.Getter("NextRecurringGiftAmount"), Decimal)
        End Get
        Set
            Me.Setter("NextRecurringGiftAmount", Value)
        End Set
    End Property

    ''' <summary>
    '''  Refresh Matching Gift Info.
    ''' </summary>
    Public Overridable Sub RefreshMatchingGiftInfo()
        ' Every call on an instance of this class throws NotImplementedException. A result is
        ' available only from a derived type that overrides this method.
        Throw New System.NotImplementedException(" RefreshMatchingGiftInfo is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    '''  Add the Matching Gift Order.
    ''' </summary>
    Public Overridable Function AddMatchingGiftOrder(OrderNo As String, OrderLineNo As Integer) As Boolean
        ' Always throws NotImplementedException here; neither argument is read and no Boolean is
        ' ever returned from this body.
        Throw New System.NotImplementedException(" AddMatchingGiftOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    '''  Update the Matching Gift Order.
    ''' </summary>
    Public Overridable Function UpdateMatchingGiftOrder(SourceOrderNo As String, SourceOrderLineNo As Integer, TragetOrderNo As String, TragetOrderLineNo As Integer) As Boolean
        ' Always throws before the SourceOrderNo, SourceOrderLineNo, TragetOrderNo or
        ' TragetOrderLineNo arguments are used.
        Throw New System.NotImplementedException(" UpdateMatchingGiftOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    '''  Deletes the Matching Gift Order.
    ''' </summary>
    Public Overridable Function DeleteMatchingGiftOrder(OrderNo As String, OrderLineNo As Integer) As Boolean
        ' Always throws NotImplementedException; nothing is deleted and neither argument is read.
        Throw New System.NotImplementedException(" DeleteMatchingGiftOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    '''  The tribute donation contact acknowledgement Letter Id letter.
    ''' </summary>
    Public Overridable Function GetTributeDonationContactAcknowledgementLetter() As CALNENIX.API.ApplicationInfo.IApplicationStandardLetter Implements CALNENIX.API.OrderInfo.IOrderFundRaisingDetail.GetTributeDonationContactAcknowledgementLetter
        ' This method implements an interface member, so a caller using IOrderFundRaisingDetail
        ' also gets NotImplementedException unless the runtime object is a derived type that
        ' overrides it.
        Throw New System.NotImplementedException(" GetTributeDonationContactAcknowledgementLetter is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    '''  Sets the Property Names that should be visible to the UI in a specific order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A bound of 76 gives 77 slots, indexes 0 to 76, and every slot is filled below. Adding a
        ' 78th name means raising the bound to 77; writing propertyNames(77) without that would
        ' throw IndexOutOfRangeException.
        Dim propertyNames(76) As String
        ' A one-element attribute array. Its only entry, set below, is the filter passed to
        ' GetProperties.
        Dim attributes(0) As System.Attribute
        ' The order of assignments defines the display order. Index 0 is shown first, and the
        ' names must match property names exactly, because Sort compares them as strings.
        propertyNames(0) = "OrderNumber"
        propertyNames(1) = "OrderLineNumber"
        propertyNames(2) = "PlanTypeCode"
        propertyNames(3) = "ListDonorAs"
        propertyNames(4) = "SpecialDebitAccount"
        propertyNames(5) = "SpecialCreditAccount"
        propertyNames(6) = "StockDescription"
        propertyNames(7) = "StockShares"
        propertyNames(8) = "EstimatedValue"
        propertyNames(9) = "BrokerageFirm"
        propertyNames(10) = "BrokerageContactName"
        propertyNames(11) = "BrokerageContactPhone"
        propertyNames(12) = "PledgePaymentFrequencyCode"
        propertyNames(13) = "PledgePeriods"
        propertyNames(14) = "PledgeStartDate"
        propertyNames(15) = "PledgeEndDate"
        propertyNames(16) = "InstallmentAmount"
        propertyNames(17) = "SoftCreditMasterCustomer"
        propertyNames(18) = "SoftCreditSubCustomer"
        propertyNames(19) = "RestrictedGiftFlag"
        propertyNames(20) = "RestrictionPurpose"
        propertyNames(21) = "RestrictionExpirationDate"
        propertyNames(22) = "CreateTransactionFlag"
        ' Indexes 23 to 27 place the read-only audit and ConcurrencyId properties among the
        ' writable ones. The order does not separate read-only fields from editable ones.
        propertyNames(23) = "AddedBy"
        propertyNames(24) = "AddedOn"
        propertyNames(25) = "ChangedBy"
        propertyNames(26) = "ChangedOn"
        propertyNames(27) = "ConcurrencyId"
        propertyNames(28) = "RecognizedFlag"
        propertyNames(29) = "StockSymbol"
        propertyNames(30) = "TributeTypeCode"
        propertyNames(31) = "InTributeToDescription"
        propertyNames(32) = "InTributeToMasterCustomer"
        propertyNames(33) = "InTributeToSubCustomer"
        ' Indexes 34 to 38 keep the matching-gift order keys and the plan id together, in the same
        ' order as they are declared in the class.
        propertyNames(34) = "MatchingGiftOrderNumber"
        propertyNames(35) = "MatchingGiftOrderLineNumber"
        propertyNames(36) = "GiftBeingMatchedOrderNumber"
        propertyNames(37) = "GiftBeingMatchedOrderLineNumber"
        propertyNames(38) = "CustomerFundRaisingMatchingGiftPlanID"
        propertyNames(39) = "RestrictedDonationRecognitionDate"
        propertyNames(40) = "GiveTributeCustomerCreditFlag"
        propertyNames(41) = "AnonymousFlag"
        propertyNames(42) = "FndEventRegistrantID"
        propertyNames(43) = "FndEventDetailID"
        propertyNames(44) = "FndProspectMovesPlanID"
        propertyNames(45) = "FundRaisingAuctionItemId"
        propertyNames(46) = "FundRaisingEventTeamID"
        propertyNames(47) = "FundRaisingEventMasterId"
        propertyNames(48) = "FundRaisingEventProductId"
        propertyNames(49) = "RecurringGiftFlag"
        propertyNames(50) = "NextRecurringGiftDate"
        propertyNames(51) = "GiftFrequencyCode"
        propertyNames(52) = "RecurringGiftStatusCode"
        ' InTributeToLabelName sits at 53, after the recurring-gift fields, rather than next to
        ' the other InTributeTo names at 31 to 33.
        propertyNames(53) = "InTributeToLabelName"
        propertyNames(54) = "ValueOnSaleDate"
        propertyNames(55) = "SaleDate"
        propertyNames(56) = "TributeAcknowledgementMasterCustomerId"
        propertyNames(57) = "TributeAcknowledgementSubCustomerId"
        propertyNames(58) = "TributeAcknowledgementDate"
        propertyNames(59) = "TributeAcknowledgementToFirstName"
        propertyNames(60) = "TributeAcknowledgementToLastName"
        propertyNames(61) = "TributeAcknowledgementToEmailAddress"
        propertyNames(62) = "TributeAcknowledgementToCompanyName"
        propertyNames(63) = "TributeAcknowledgementToAddress1"
        propertyNames(64) = "TributeAcknowledgementToAddress2"
        propertyNames(65) = "TributeAcknowledgementToCity"
        propertyNames(66) = "TributeAcknowledgementToState"
        propertyNames(67) = "TributeAcknowledgementToPostalCode"
        propertyNames(68) = "TributeMessage"
        propertyNames(69) = "TributeAcknowledgementToCountryCode"
        propertyNames(70) = "TributeAcknowledgementToPrefix"
        propertyNames(71) = "TributeDonationContactAcknowledgementLetterId"
        propertyNames(72) = "CompanyMatchesGiftFlag"
        propertyNames(73) = "CompanyMatchingGift"
        propertyNames(74) = "MatchingGiftCompanyName"
        propertyNames(75) = "MatchingGiftEmployeeName"
        ' Index 76 is the last slot the bound allows. NextRecurringGiftAmount is listed even
        ' though it is not declared on the interface.
        propertyNames(76) = "NextRecurringGiftAmount"
        ' BindableAttribute(True) is the single attribute passed to GetProperties with the API
        ' type. The descriptors it returns are then ordered by the name array.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Resolves the API type for the IOrderFundRaisingDetail interface, asks the type cache for
        ' its properties with the Bindable attribute, casts the result to
        ' PropertyDescriptorCollection and calls Sort with the names. Sort returns a new
        ' collection with the named descriptors first, in array order, followed by any remaining
        ' descriptors in alphabetical order. For example, OrderNumber comes first, and a returned
        ' descriptor for SoftCreditCustomer, which is not named here, would follow all 77 listed
        ' names.
        Return CType([Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderFundRaisingDetail)), attributes), System.ComponentModel.PropertyDescriptorCollection).Sort(propertyNames)
    End Function

End Class
End Namespace
#End If
