' Exposes one order-detail record as a business object whose values are kept by the base class and
' reached by field name through Getter and Setter, so each typed property is a view over one named
' field. Code-valued fields come in pairs: the ICode property holds the code object, and its
' String companion reads the same field through getter with a True flag and writes by looking the
' text up in the current code's List. Four Friend fields declared at the top back read-only
' properties directly, bypassing Getter. PropertyDescriptors collects the bindable properties of
' the API type for IOrderDetailAsync and returns them in the order of its names array.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace OrderInfo
''' <summary>
''' Serializable lets the runtime serialize the object together with its base state, and Description
''' gives component-model tools a display text for the type.
''' </summary>
<Serializable(), Description("Order Detail Async")> _
Public Class OrderDetailAsync
	Inherits BusinessObject
	Implements IOrderDetailAsync

	''' <summary>
	''' These three description fields start as String.Empty rather than Nothing, so their
	''' properties return an empty string until something in the assembly assigns them; nothing in
	''' this class writes them.
	''' </summary>
	Friend _CampaignDescription As String = String.Empty
	Friend _FundDescription As String = String.Empty
	Friend _AppealDescription As String = String.Empty
	''' <summary>
	''' Has no initializer, so ProcessingStatusList returns Nothing until assembly code (the field
	''' is Friend) assigns it; callers must allow for a Nothing list.
	''' </summary>
	Friend _ProcessingStatusList As CodeList

	#Region  " Constructors "

	''' <summary>
	''' Attaches no container, row or schema; only the base's parameterless setup runs.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Joins a collection without a data row, by passing Nothing as the row to the two-argument
	''' base constructor.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Same as the one-argument form, except that an existing DataRow is handed to the base instead
	''' of Nothing.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object from a schema alone, with no container.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor; all restoring is done by the base from the SerializationInfo
	''' and StreamingContext.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	#End Region

	#Region " Properties "

	''' <summary>
	''' Reports OrderDetailAsyncs as the collection type that holds this object.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
			Return GetType(OrderDetailAsyncs)
		End Get
	End Property

	''' <summary>
	''' Each property like this reads its value by a literal field name and converts it; the name
	''' must match the field exactly and, to keep its place in PropertyDescriptors, also appear in
	''' the names array there. CDec turns Nothing into 0, while DBNull or non-numeric text throws
	''' InvalidCastException.
	''' </summary>
	Public Overridable Property OnsiteOrderLineNumber As Decimal Implements IOrderDetailAsync.OnsiteOrderLineNumber
		Get
			Return CDec(Getter("OnsiteOrderLineNumber"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("OnsiteOrderLineNumber", Value)
		End Set
	End Property

	''' <summary>
	''' CLng rounds a fractional stored value with halves going to the even number, so 2.5 reads as
	''' 2 and 3.5 as 4.
	''' </summary>
	Public Overridable Property OrderMasterAsyncId As Long Implements IOrderDetailAsync.OrderMasterAsyncId
		Get
			Return CLng(Getter("OrderMasterAsyncId"))
		End Get
		Set(ByVal Value As Long)
			Setter("OrderMasterAsyncId", Value)
		End Set
	End Property

	Public Overridable Property LoadNumber As Decimal Implements IOrderDetailAsync.LoadNumber
		Get
			Return CDec(Getter("LoadNumber"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("LoadNumber", Value)
		End Set
	End Property

	''' <summary>
	''' CBool maps Nothing and 0 to False and any other number to True, so a stored 0/1 value reads
	''' as a flag.
	''' </summary>
	Public Overridable Property MappedApproachFlag As Boolean Implements IOrderDetailAsync.MappedApproachFlag
		Get
			Return CBool(Getter("MappedApproachFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("MappedApproachFlag", Value)
		End Set
	End Property

	Public Overridable Property ProductMapId As Long Implements IOrderDetailAsync.ProductMapId
		Get
			Return CLng(Getter("ProductMapId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductMapId", Value)
		End Set
	End Property

	Public Overridable Property ProductId As Long Implements IOrderDetailAsync.ProductId
		Get
			Return CLng(Getter("ProductId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	''' <summary>
	''' CStr passes Nothing through, so an unset Description reads as Nothing, not String.Empty as
	''' with the three description fields.
	''' </summary>
	Public Overridable Property Description As String Implements IOrderDetailAsync.Description
		Get
			Return CStr(Getter("Description"))
		End Get
		Set(ByVal Value As String)
			Setter("Description", Value)
		End Set
	End Property

	Public Overridable Property Amount As Decimal Implements IOrderDetailAsync.Amount
		Get
			Return CDec(Getter("Amount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("Amount", Value)
		End Set
	End Property

	Public Overridable Property BidNumber As String Implements IOrderDetailAsync.BidNumber
		Get
			Return CStr(Getter("BidNumber"))
		End Get
		Set(ByVal Value As String)
			Setter("BidNumber", Value)
		End Set
	End Property

	Public Overridable Property ItemId As Long Implements IOrderDetailAsync.ItemId
		Get
			Return CLng(Getter("ItemId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ItemId", Value)
		End Set
	End Property

	Public Overridable Property SubItemId As Long Implements IOrderDetailAsync.SubItemId
		Get
			Return CLng(Getter("SubItemId"))
		End Get
		Set(ByVal Value As Long)
			Setter("SubItemId", Value)
		End Set
	End Property

	''' <summary>
	''' DirectCast does no conversion: it succeeds only when the stored object already implements
	''' ICode, and Nothing passes through unchanged.
	''' </summary>
	Public Overridable Property LineStatusCode As ICode Implements IOrderDetailAsync.LineStatusCode
		Get
			Return DirectCast(Getter("LineStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("LineStatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Not Overridable, unlike the plain properties. Reads the same LineStatusCode field as the
	''' property above, but through getter with a True second argument, and returns the result as
	''' text.
	''' </summary>
	Public Property LineStatusCodeString As String Implements IOrderDetailAsync.LineStatusCodeString
		Get
			Return CStr(getter("LineStatusCode", True))
		End Get
		Set(ByVal value As String)
			' Looks the text up in the List of the current code object and stores the resulting
			' code through the LineStatusCode setter, so the write still goes through Setter by
			' field name. LineStatusCode must already be non-Nothing, since Me.LineStatusCode.List
			' is called on it.
			Me.LineStatusCode = Me.LineStatusCode.List(value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' CBool mapping as for MappedApproachFlag: Nothing reads as False.
	''' </summary>
	Public Overridable Property ReceivedAtSiteFlag As Boolean Implements IOrderDetailAsync.ReceivedAtSiteFlag
		Get
			Return CBool(Getter("ReceivedAtSiteFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("ReceivedAtSiteFlag", Value)
		End Set
	End Property

	Public Overridable Property Comments As String Implements IOrderDetailAsync.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' Campaign, Fund and Appeal are plain strings stored through Setter; their matching
	''' description properties are separate fields and do not change when these are set.
	''' </summary>
	Public Overridable Property Campaign As String Implements IOrderDetailAsync.Campaign
		Get
			Return CStr(Getter("Campaign"))
		End Get
		Set(ByVal Value As String)
			Setter("Campaign", Value)
		End Set
	End Property

	Public Overridable Property Fund As String Implements IOrderDetailAsync.Fund
		Get
			Return CStr(Getter("Fund"))
		End Get
		Set(ByVal Value As String)
			Setter("Fund", Value)
		End Set
	End Property

	Public Overridable Property Appeal As String Implements IOrderDetailAsync.Appeal
		Get
			Return CStr(Getter("Appeal"))
		End Get
		Set(ByVal Value As String)
			Setter("Appeal", Value)
		End Set
	End Property

	Public Overridable Property FundEventTeamId As Long Implements IOrderDetailAsync.FundEventTeamId
		Get
			Return CLng(Getter("FundEventTeamId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundEventTeamId", Value)
		End Set
	End Property

	''' <summary>
	''' The walker is identified by a String master id and the Integer sub id below; the two are
	''' read and written separately, with nothing here tying them together.
	''' </summary>
	Public Overridable Property WalkerMasterCustomerId As String Implements IOrderDetailAsync.WalkerMasterCustomerId
		Get
			Return CStr(Getter("WalkerMasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("WalkerMasterCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' CInt of Nothing is 0, so an unset sub id reads as 0.
	''' </summary>
	Public Overridable Property WalkerSubCustomerId As Integer Implements IOrderDetailAsync.WalkerSubCustomerId
		Get
			Return CInt(Getter("WalkerSubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("WalkerSubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property FundRaisingEventId As Long Implements IOrderDetailAsync.FundRaisingEventId
		Get
			Return CLng(Getter("FundRaisingEventId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventId", Value)
		End Set
	End Property

	Public Overridable Property FundRaisingEventDetailId As Long Implements IOrderDetailAsync.FundRaisingEventDetailId
		Get
			Return CLng(Getter("FundRaisingEventDetailId"))
		End Get
		Set(ByVal Value As Long)
			Setter("FundRaisingEventDetailId", Value)
		End Set
	End Property

	''' <summary>
	''' The audit fields from here to ConcurrencyId have getters only, so this class gives no way to
	''' write them; CDate of Nothing gives DateTime.MinValue.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn As DateTime Implements IOrderDetailAsync.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedBy As String Implements IOrderDetailAsync.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As DateTime Implements IOrderDetailAsync.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements IOrderDetailAsync.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	''' <summary>
	''' Read-only here; the value is exposed to callers but never compared or changed in this class.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements IOrderDetailAsync.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' Flag read with CBool, so an unset value reads as False.
	''' </summary>
	Public Overridable Property AnonymousFlag As Boolean Implements IOrderDetailAsync.AnonymousFlag
		Get
			Return CBool(Getter("AnonymousFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("AnonymousFlag", Value)
		End Set
	End Property

	Public Overridable Property ListDonorAs As String Implements IOrderDetailAsync.ListDonorAs
		Get
			Return CStr(Getter("ListDonorAs"))
		End Get
		Set(ByVal Value As String)
			Setter("ListDonorAs", Value)
		End Set
	End Property

	Public Overridable Property ListCode As String Implements IOrderDetailAsync.ListCode
		Get
			Return CStr(Getter("ListCode"))
		End Get
		Set(ByVal Value As String)
			Setter("ListCode", Value)
		End Set
	End Property

	Public Overridable Property KeyCode As String Implements IOrderDetailAsync.KeyCode
		Get
			Return CStr(Getter("KeyCode"))
		End Get
		Set(ByVal Value As String)
			Setter("KeyCode", Value)
		End Set
	End Property

	Public Overridable Property MarketCode As String Implements IOrderDetailAsync.MarketCode
		Get
			Return CStr(Getter("MarketCode"))
		End Get
		Set(ByVal Value As String)
			Setter("MarketCode", Value)
		End Set
	End Property

	''' <summary>
	''' Solicitor is identified by this String master id plus the Integer sub id below, stored as
	''' two separate fields.
	''' </summary>
	Public Overridable Property SolicitorMastCust As String Implements IOrderDetailAsync.SolicitorMastCust
		Get
			Return CStr(Getter("SolicitorMastCust"))
		End Get
		Set(ByVal Value As String)
			Setter("SolicitorMastCust", Value)
		End Set
	End Property

	Public Overridable Property SolicitorSubCust As Integer Implements IOrderDetailAsync.SolicitorSubCust
		Get
			Return CInt(Getter("SolicitorSubCust"))
		End Get
		Set(ByVal Value As Integer)
			Setter("SolicitorSubCust", Value)
		End Set
	End Property

	''' <summary>
	''' CBool mapping applies, so an unset value reads as False.
	''' </summary>
	Public Overridable Property ExistingPledgePaymentFlag As Boolean Implements IOrderDetailAsync.ExistingPledgePaymentFlag
		Get
			Return CBool(Getter("ExistingPledgePaymentFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("ExistingPledgePaymentFlag", Value)
		End Set
	End Property

	Public Overridable Property TotalPledgeAmount As Decimal Implements IOrderDetailAsync.TotalPledgeAmount
		Get
			Return CDec(Getter("TotalPledgeAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("TotalPledgeAmount", Value)
		End Set
	End Property

	''' <summary>
	''' Same DirectCast rule as LineStatusCode: the stored object must already implement ICode.
	''' </summary>
	Public Overridable Property PledgePaymentFrequencyCode As ICode Implements IOrderDetailAsync.PledgePaymentFrequencyCode
		Get
			Return DirectCast(Getter("PledgePaymentFrequencyCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("PledgePaymentFrequencyCode", Value)
		End Set
	End Property

	''' <summary>
	''' Same pairing as LineStatusCodeString: read through getter with True, written by resolving
	''' text in the current code's List.
	''' </summary>
	Public Property PledgePaymentFrequencyCodeString As String Implements IOrderDetailAsync.PledgePaymentFrequencyCodeString
		Get
			Return CStr(getter("PledgePaymentFrequencyCode", True))
		End Get
		Set(ByVal value As String)
			' PledgePaymentFrequencyCode must be non-Nothing before this runs, since its List is
			' used to resolve the text.
			Me.PledgePaymentFrequencyCode = Me.PledgePaymentFrequencyCode.List(value).ToCodeObject
		End Set
	End Property
	Public Overridable Property PledgePeriod As Decimal Implements IOrderDetailAsync.PledgePeriod
		Get
			Return CDec(Getter("PledgePeriod"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PledgePeriod", Value)
		End Set
	End Property

	''' <summary>
	''' Start and end dates are separate fields; nothing here checks that PledgeEndDate follows
	''' PledgeStartDate or that PledgePeriod agrees with them.
	''' </summary>
	Public Overridable Property PledgeStartDate As DateTime Implements IOrderDetailAsync.PledgeStartDate
		Get
			Return CDate(Getter("PledgeStartDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("PledgeStartDate", Value)
		End Set
	End Property

	Public Overridable Property PledgeEndDate As DateTime Implements IOrderDetailAsync.PledgeEndDate
		Get
			Return CDate(Getter("PledgeEndDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("PledgeEndDate", Value)
		End Set
	End Property

	''' <summary>
	''' Related object read through getter by name and cast with DirectCast; it is not in the names
	''' array, so if the descriptor set contains it, Sort places it after the listed fields.
	''' </summary>
	Public Overridable ReadOnly Property ProductInfo As IProduct Implements IOrderDetailAsync.ProductInfo
		Get
			Return DirectCast(getter("ProductInfo"), IProduct)
		End Get
	End Property

	''' <summary>
	''' Returns the Friend field directly instead of going through Getter, so the value is outside
	''' the base field storage and absent from the names array.
	''' </summary>
	Public Overridable ReadOnly Property CampaignDescription As String Implements IOrderDetailAsync.CampaignDescription
		Get
			Return _CampaignDescription
		End Get
	End Property

	Public Overridable ReadOnly Property FundDescription As String Implements IOrderDetailAsync.FundDescription
		Get
			Return _FundDescription
		End Get
	End Property

	Public Overridable ReadOnly Property AppealDescription As String Implements IOrderDetailAsync.AppealDescription
		Get
			Return _AppealDescription
		End Get
	End Property

	''' <summary>
	''' Related record fetched by name through getter; a stored object not implementing
	''' IOrderMasterAsync makes DirectCast throw.
	''' </summary>
	Public Overridable ReadOnly Property OrderMasterAsync As IOrderMasterAsync Implements IOrderDetailAsync.OrderMasterAsync
		Get
			Return DirectCast(getter("OrderMasterAsync"), IOrderMasterAsync)
		End Get
	End Property

	''' <summary>
	''' Related customer fetched by name; the cast fails unless the stored object implements
	''' ICustomer.
	''' </summary>
	Public Overridable ReadOnly Property Solicitor As ICustomer Implements IOrderDetailAsync.Solicitor
		Get
			Return DirectCast(getter("Solicitor"), ICustomer)
		End Get
	End Property

	''' <summary>
	''' Text field: CStr returns Nothing when no value is stored.
	''' </summary>
	Public Overridable Property OrderNumber As String Implements IOrderDetailAsync.OrderNumber
		Get
			Return CStr(Getter("OrderNumber"))
		End Get
		Set(ByVal Value As String)
			Setter("OrderNumber", Value)
		End Set
	End Property

	''' <summary>
	''' Decimal line number; CDec reads Nothing as 0.
	''' </summary>
	Public Overridable Property OrderLineNumber As Decimal Implements IOrderDetailAsync.OrderLineNumber
		Get
			Return CDec(Getter("OrderLineNumber"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("OrderLineNumber", Value)
		End Set
	End Property

	''' <summary>
	''' Text field read with CStr, so an unset value is Nothing.
	''' </summary>
	Public Overridable Property OrderFailedReason As String Implements IOrderDetailAsync.OrderFailedReason
		Get
			Return CStr(Getter("OrderFailedReason"))
		End Get
		Set(ByVal Value As String)
			Setter("OrderFailedReason", Value)
		End Set
	End Property

	Public Overridable Property ProcessingComments As String Implements IOrderDetailAsync.ProcessingComments
		Get
			Return CStr(Getter("ProcessingComments"))
		End Get
		Set(ByVal Value As String)
			Setter("ProcessingComments", Value)
		End Set
	End Property

	''' <summary>
	''' Long id; CLng of Nothing is 0.
	''' </summary>
	Public Overridable Property TRSJobId As Long Implements IOrderDetailAsync.TRSJobId
		Get
			Return CLng(Getter("TRSJobId"))
		End Get
		Set(ByVal Value As Long)
			Setter("TRSJobId", Value)
		End Set
	End Property

	''' <summary>
	''' Flag and date are separate fields; setting one does not set the other.
	''' </summary>
	Public Overridable Property ProcessedToProductionFlag As Boolean Implements IOrderDetailAsync.ProcessedToProductionFlag
		Get
			Return CBool(Getter("ProcessedToProductionFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("ProcessedToProductionFlag", Value)
		End Set
	End Property

	Public Overridable Property ProcessedToProductionDate As DateTime Implements IOrderDetailAsync.ProcessedToProductionDate
		Get
			Return CDate(Getter("ProcessedToProductionDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("ProcessedToProductionDate", Value)
		End Set
	End Property

	''' <summary>
	''' Code object for the processing status; the String companion below reads the same field.
	''' </summary>
	Public Overridable Property ProcessingStatusCode As ICode Implements IOrderDetailAsync.ProcessingStatusCode
		Get
			Return DirectCast(Getter("ProcessingStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("ProcessingStatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Same getter-with-True pattern as the other CodeString properties, and not Overridable.
	''' </summary>
	Public Property ProcessingStatusCodeString As String Implements IOrderDetailAsync.ProcessingStatusCodeString
		Get
			Return CStr(getter("ProcessingStatusCode", True))
		End Get
		Set(ByVal value As String)
			' ProcessingStatusCode must be non-Nothing, since the text is resolved through its
			' List; ProcessingStatusList above is not used for this lookup.
			Me.ProcessingStatusCode = Me.ProcessingStatusCode.List(value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Returns the Friend field without going through Getter.
	''' </summary>
	Public Overridable ReadOnly Property ProcessingStatusList As CodeList Implements IOrderDetailAsync.ProcessingStatusList
		Get
			Return _ProcessingStatusList
		End Get
	End Property

	''' <summary>
	''' Flag read with CBool; Nothing reads as False.
	''' </summary>
	Public Overridable Property RecurringGiftFlag As Boolean Implements IOrderDetailAsync.RecurringGiftFlag
		Get
			Return CBool(Getter("RecurringGiftFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("RecurringGiftFlag", Value)
		End Set
	End Property

	''' <summary>
	''' CDate of Nothing gives DateTime.MinValue, so an unset date reads as that value rather than
	''' failing.
	''' </summary>
	Public Overridable Property NextRecurringGiftDate As DateTime Implements IOrderDetailAsync.NextRecurringGiftDate
		Get
			Return CDate(Getter("NextRecurringGiftDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("NextRecurringGiftDate", Value)
		End Set
	End Property

	''' <summary>
	''' DirectCast as for the other code properties: the stored object must implement ICode.
	''' </summary>
	Public Overridable Property GiftFrequencyCode As ICode Implements IOrderDetailAsync.GiftFrequencyCode
		Get
			Return DirectCast(Getter("GiftFrequencyCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("GiftFrequencyCode", Value)
		End Set
	End Property

	''' <summary>
	''' Reads GiftFrequencyCode through getter with True; the setter needs GiftFrequencyCode already
	''' set so that its List is available.
	''' </summary>
	Public Property GiftFrequencyCodeString As String Implements IOrderDetailAsync.GiftFrequencyCodeString
		Get
			Return CStr(getter("GiftFrequencyCode", True))
		End Get
		Set(ByVal value As String)
			Me.GiftFrequencyCode = Me.GiftFrequencyCode.List(value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' Code object for the recurring gift status, paired with the String property below.
	''' </summary>
	Public Overridable Property RecurringGiftStatusCode As ICode Implements IOrderDetailAsync.RecurringGiftStatusCode
		Get
			Return DirectCast(Getter("RecurringGiftStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("RecurringGiftStatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Setting this resolves the text in the List of the current RecurringGiftStatusCode, which
	''' must be non-Nothing.
	''' </summary>
	Public Property RecurringGiftStatusCodeString As String Implements IOrderDetailAsync.RecurringGiftStatusCodeString
		Get
			Return CStr(getter("RecurringGiftStatusCode", True))
		End Get
		Set(ByVal value As String)
			Me.RecurringGiftStatusCode = Me.RecurringGiftStatusCode.List(value).ToCodeObject
		End Set
	End Property
    #End Region

    ''' <summary>
    ''' Builds descriptors for the API type mapped to IOrderDetailAsync, passing a Bindable(True)
    ''' attribute filter to the type cache, and then orders them with the names array.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	    ' GetAPITypeForInterface resolves the interface to a type first, so the descriptors come
	    ' from that type rather than from OrderDetailAsync itself; DirectCast throws if the cache
	    ' returns anything other than a PropertyDescriptorCollection.
	    Dim properties = DirectCast([Global].App.TypeCache.GetProperties(
	       [Global].App.GetAPITypeForInterface(GetType(IOrderDetailAsync)), New Attribute() {New BindableAttribute(True)}), PropertyDescriptorCollection)
	    ' Upper bound 51 means 52 slots, and VB requires the initializer to supply exactly that
	    ' many names, so adding or removing a name means changing the bound as well. Only stored
	    ' fields are listed: the CodeString companions, the description properties,
	    ' ProcessingStatusList and the related objects are not.
	    Dim names As String() = New String(51){"OnsiteOrderLineNumber",
                                                "OrderMasterAsyncId",
                                                "LoadNumber",
                                                "MappedApproachFlag",
                                                "ProductMapId",
                                                "ProductId",
                                                "Description",
                                                "Amount",
                                                "BidNumber",
                                                "ItemId",
                                                "SubItemId",
                                                "LineStatusCode",
                                                "ReceivedAtSiteFlag",
                                                "Comments",
                                                "Campaign",
                                                "Fund",
                                                "Appeal",
                                                "FundEventTeamId",
                                                "WalkerMasterCustomerId",
                                                "WalkerSubCustomerId",
                                                "FundRaisingEventId",
                                                "FundRaisingEventDetailId",
                                                "AddedOn",
                                                "AddedBy",
                                                "ChangedOn",
                                                "ChangedBy",
                                                "ConcurrencyId",
                                                "AnonymousFlag",
                                                "ListDonorAs",
                                                "ListCode",
                                                "KeyCode",
                                                "MarketCode",
                                                "SolicitorMastCust",
                                                "SolicitorSubCust",
                                                "ExistingPledgePaymentFlag",
                                                "TotalPledgeAmount",
                                                "PledgePaymentFrequencyCode",
                                                "PledgePeriod",
                                                "PledgeStartDate",
                                                "PledgeEndDate",
                                                "OrderNumber",
                                                "OrderLineNumber",
                                                "OrderFailedReason",
                                                "ProcessingComments",
                                                "TRSJobId",
                                                "ProcessedToProductionFlag",
                                                "ProcessedToProductionDate",
                                                "ProcessingStatusCode",
                                                "RecurringGiftFlag",
                                                "NextRecurringGiftDate",
                                                "GiftFrequencyCode",
                                                "RecurringGiftStatusCode"}

	    ' Sort returns a new collection with the listed descriptors first in array order and any
	    ' others after them alphabetically; names with no matching descriptor are skipped. If all
	    ' seven names before it are present, Amount comes eighth, and an unlisted
	    ' CampaignDescription, if present, lands after RecurringGiftStatusCode.
	    Return properties.Sort(names)
	End Function
End Class
End Namespace
