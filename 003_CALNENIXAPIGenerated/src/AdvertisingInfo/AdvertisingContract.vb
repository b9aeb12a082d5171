' Represents one advertising contract as a serializable business object that implements
' IAdvertisingContract on top of the framework's BusinessObject base. Most properties keep no
' state of their own: they read and write a named value through the base Getter and Setter, keyed
' by the property's own name, so the values loaded by the row or schema constructors live in the
' base class. Each code-valued property has a ...String companion that reads the same key as text
' and, when set, resolves the text through the current code object's list. Calculated totals,
' display names and a few flags sit in Friend fields that this class only reads, except
' MakeBillCustomerAsAgencyCustomer. The shared PropertyDescriptors call returns the type's
' bindable properties in a fixed order, and the two group-link methods throw on every call at this
' level.
Imports CALNENIX.API.Core
Imports CALNENIX.API.InterfaceUtility

Namespace AdvertisingInfo
  <Serializable()> _
  <System.ComponentModel.Description("Advertising Contract")> _
  Public Class AdvertisingContract
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract

    '   private variables
    Friend _ContractValueInvoiced As Double
    Friend _ContractValueUninvoiced As Double
    Friend _TotalContractBalance As Double
    Friend _TotalContractValue As Double
    Friend _TotalContractReceipts As Double
    Friend _TotalContractScheduleReceipts As Double
    Friend _NetContractReceipts As Double

    ''' <summary>
    ''' Kept as Double beside the stored Decimal ActualFrequency; the two are separate values and
    ''' neither is computed from the other in this class.
    ''' </summary>
    Friend _CalculatedActualFrequency As Double
    ''' <summary>
    ''' Backs the only read-write property whose setter skips the base Setter, so its value stays on
    ''' this instance instead of entering the named-value store.
    ''' </summary>
    Friend _MakeBillCustomerAsAgencyCustomer As Boolean
    Friend _CalculatedEarnedPages As Double
    ''' <summary>
    ''' Stays Nothing until assigned from outside this class, so ContractPurchaseAnalysis can return
    ''' Nothing.
    ''' </summary>
    Friend _ContractPurchaseAnalysis As CALNENIX.API.Core.IPurchaseAnalysis

    ''' <summary>
    ''' Starts as String.Empty, so AgencyName returns an empty string rather than Nothing when no
    ''' name has been assigned.
    ''' </summary>
    Friend _AgencyName As String = String.Empty
    ''' <summary>
    ''' Defaults to False; it is not derived from LinkedToContractId or LinkedFromContractId
    ''' anywhere in this class.
    ''' </summary>
    Friend _IsLinkedContractExist As Boolean

    ''' <summary>
    ''' Starts as String.Empty for the same reason as _AgencyName, so AdvertiserName never returns
    ''' Nothing through this field's default.
    ''' </summary>
    Friend _AdvertiserName As String = String.Empty

#Region "   Object Framework - Construction, Serialization"
    ''' <summary>
    '''   Creates a new Business Object Instance.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    '''   Creates a new instance of this Business Object.
    ''' </summary>
    ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">Business Object Collection</see> instanciating this object.</param>
    Public Sub New(
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      ' Passing Nothing as the row gives the base a container with no data to load.
      MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    '''   Creates a new Instance of this object.
    ''' </summary>
    ''' <param name="Container">The <see cref="CALNENIX.API.Core.IBusinessObjectCollection">Business Object Collection</see> instanciating this object.</param>
    ''' <param name="Row">The <see cref="System.Data.DataRow">DataRow</see> containing the values to populate this object's properties.</param>
    Public Sub New(
            ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
            ByVal Row As System.Data.DataRow)

      ' The base receives the DataRow whose columns supply the named values that the Getter calls
      ' read.
      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    '''   Creates a new instance of this Business Object.
    ''' </summary>
    ''' <param name="Schema">The <see cref="CALNENIX.API.Core.ISchema">DB Schema Object</see></param>
    Public Sub New(
            ByVal Schema As CALNENIX.API.Core.ISchema)

      ' Builds the object from a schema alone, with no container or row.
      MyBase.New(Schema)

    End Sub

    ''' <summary>
    '''   Creates a new Business Object Instance.
    ''' </summary>
    ''' <param name="info">The Serialization info for this object.</param>
    ''' <param name="context">The Streaming Context for this object.</param>
    Public Sub New(
            ByVal info As System.Runtime.Serialization.SerializationInfo,
            ByVal context As System.Runtime.Serialization.StreamingContext)

      ' Deserialization constructor that goes with the Serializable attribute; restoring the state
      ' is left entirely to the base class.
      MyBase.New(info, context)

    End Sub

    ''' <summary>
    ''' Tells the base class which collection type goes with this object: AdvertisingContracts.
    ''' </summary>
    Overrides ReadOnly Property ContainerType As System.Type
      Get
        Return GetType(AdvertisingContracts)
      End Get
    End Property
#End Region 'Object Framework - Construction, Serialization

#Region "   Default Property Getters and Setters"

    ''' <summary>
    ''' Every stored property follows this pattern, passing its own name as the key to Getter and
    ''' Setter, so renaming a property means changing its key and its entry in PropertyDescriptors
    ''' as well. A Nothing from Getter converts to 0 here, but a DBNull would make CType throw
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable Property [ContractId] As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractId
      Get
        Return CType(Getter("ContractId"), Long)
      End Get
      Set(Value As Long)
        Setter("ContractId", Value)
      End Set
    End Property

    ''' <summary>
    ''' String properties pass Getter's result straight through CType, so a missing value comes back
    ''' as Nothing, not String.Empty.
    ''' </summary>
    Public Overridable Property [OrganizationId] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property [OrganizationUnitId] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property [PONumber] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.PONumber
      Get
        Return CType(Getter("PONumber"), String)
      End Get
      Set(Value As String)
        Setter("PONumber", Value)
      End Set
    End Property

    Public Overridable Property [AdvertiserMasterCustomerId] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AdvertiserMasterCustomerId
      Get
        Return CType(Getter("AdvertiserMasterCustomerId"), String)
      End Get
      Set(Value As String)
        Setter("AdvertiserMasterCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Integer sub-ids convert Nothing to 0, so an unset sub-id cannot be told apart from a stored
    ''' 0 through this property.
    ''' </summary>
    Public Overridable Property [AdvertiserSubCustomerId] As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AdvertiserSubCustomerId
      Get
        Return CType(Getter("AdvertiserSubCustomerId"), Integer)
      End Get
      Set(Value As Integer)
        Setter("AdvertiserSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property [BillMasterCustomerId] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.BillMasterCustomerId
      Get
        Return CType(Getter("BillMasterCustomerId"), String)
      End Get
      Set(Value As String)
        Setter("BillMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property [BillSubCustomerId] As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.BillSubCustomerId
      Get
        Return CType(Getter("BillSubCustomerId"), Integer)
      End Get
      Set(Value As Integer)
        Setter("BillSubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property [AgencyMasterCustomerId] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AgencyMasterCustomerId
      Get
        Return CType(Getter("AgencyMasterCustomerId"), String)
      End Get
      Set(Value As String)
        Setter("AgencyMasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property [AgencySubCustomerId] As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AgencySubCustomerId
      Get
        Return CType(Getter("AgencySubCustomerId"), Integer)
      End Get
      Set(Value As Integer)
        Setter("AgencySubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' No range is enforced here; any Decimal is handed to Setter as given.
    ''' </summary>
    Public Overridable Property [OverrideAgencyDiscountPercent] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OverrideAgencyDiscountPercent
      Get
        Return CType(Getter("OverrideAgencyDiscountPercent"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("OverrideAgencyDiscountPercent", Value)
      End Set
    End Property

    ''' <summary>
    ''' A Nothing from Getter becomes Date.MinValue after CType, so callers comparing dates should
    ''' expect that default when no value is stored.
    ''' </summary>
    Public Overridable Property [EffectiveDate] As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.EffectiveDate
      Get
        Return CType(Getter("EffectiveDate"), Date)
      End Get
      Set(Value As Date)
        Setter("EffectiveDate", Value)
      End Set
    End Property

    Public Overridable Property [ExpirationDate] As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ExpirationDate
      Get
        Return CType(Getter("ExpirationDate"), Date)
      End Get
      Set(Value As Date)
        Setter("ExpirationDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' Code properties hold the ICode object itself; the ...String companion below reads the same
    ''' key.
    ''' </summary>
    Public Overridable Property [ContractClassCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractClassCode
      Get
        Return CType(Getter("ContractClassCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("ContractClassCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Not part of IAdvertisingContract, unlike most of the other ...String properties, so it is
    ''' reachable only through the concrete type. Its getter calls Getter with the extra True
    ''' argument and casts the result to String.
    ''' </summary>
    Public Property [ContractClassCodeString] As String
      Get
        Return CType(Getter("ContractClassCode", True), String)
      End Get
      Set(Value As String)
        ' The current ContractClassCode must be non-null, since its List is dereferenced; setting
        ' "X" looks up List.Item("X"), turns that entry into a code object and assigns it through
        ' the ContractClassCode setter, which ends in Setter("ContractClassCode", ...).
        ContractClassCode = ContractClassCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property [ContractStatusCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractStatusCode
      Get
        Return CType(Getter("ContractStatusCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("ContractStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Implements the interface's string view of the status; both properties share the
    ''' ContractStatusCode key.
    ''' </summary>
    Public Property [ContractStatusCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractStatusCodeString
      Get
        Return CType(Getter("ContractStatusCode", True), String)
      End Get
      Set(Value As String)
        ' Uses the current status code's list to find the new value, so it needs a status code
        ' object to already be present.
        ContractStatusCode = ContractStatusCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property [ContractStatusDate] As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractStatusDate
      Get
        Return CType(Getter("ContractStatusDate"), Date)
      End Get
      Set(Value As Date)
        Setter("ContractStatusDate", Value)
      End Set
    End Property

    Public Overridable Property [RateStructure] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateStructure
      Get
        Return CType(Getter("RateStructure"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("RateStructure", Value)
      End Set
    End Property

    Public Property [RateStructureString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateStructureString
      Get
        Return CType(Getter("RateStructure", True), String)
      End Get
      Set(Value As String)
        ' Same lookup through the existing RateStructure code's list; the assignment goes through
        ' the RateStructure setter.
        RateStructure = RateStructure.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property [RateCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateCode
      Get
        Return CType(Getter("RateCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("RateCode", Value)
      End Set
    End Property

    Public Property [RateCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateCodeString
      Get
        Return CType(Getter("RateCode", True), String)
      End Get
      Set(Value As String)
        ' Resolves the text against RateCode's own list before storing it through the RateCode
        ' setter.
        RateCode = RateCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Stored as Decimal, so fractional commitments are kept exactly rather than rounded to a
    ''' floating value.
    ''' </summary>
    Public Overridable Property [FrequencyCommitment] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.FrequencyCommitment
      Get
        Return CType(Getter("FrequencyCommitment"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("FrequencyCommitment", Value)
      End Set
    End Property

    Public Overridable Property [FrequencyRuleCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.FrequencyRuleCode
      Get
        Return CType(Getter("FrequencyRuleCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("FrequencyRuleCode", Value)
      End Set
    End Property

    Public Property [FrequencyRuleCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.FrequencyRuleCodeString
      Get
        Return CType(Getter("FrequencyRuleCode", True), String)
      End Get
      Set(Value As String)
        ' Needs a non-null FrequencyRuleCode for its List lookup; the result is stored under the
        ' FrequencyRuleCode key.
        FrequencyRuleCode = FrequencyRuleCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property [WebRateCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.WebRateCode
      Get
        Return CType(Getter("WebRateCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("WebRateCode", Value)
      End Set
    End Property

    Public Property [WebRateCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.WebRateCodeString
      Get
        Return CType(Getter("WebRateCode", True), String)
      End Get
      Set(Value As String)
        ' The lookup uses WebRateCode's list, separate from RateCode's.
        WebRateCode = WebRateCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Quantities are Decimal and pass to Setter unchecked, so negative or fractional values are
    ''' not rejected here.
    ''' </summary>
    Public Overridable Property [TearSheetAdvertiserQuantity] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TearSheetAdvertiserQuantity
      Get
        Return CType(Getter("TearSheetAdvertiserQuantity"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("TearSheetAdvertiserQuantity", Value)
      End Set
    End Property

    Public Overridable Property [TearSheetAgencyQuantity] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TearSheetAgencyQuantity
      Get
        Return CType(Getter("TearSheetAgencyQuantity"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("TearSheetAgencyQuantity", Value)
      End Set
    End Property

    ''' <summary>
    ''' The string companion of this code is also outside the interface.
    ''' </summary>
    Public Overridable Property [FrequencyStatusCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.FrequencyStatusCode
      Get
        Return CType(Getter("FrequencyStatusCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("FrequencyStatusCode", Value)
      End Set
    End Property

    Public Property [FrequencyStatusCodeString] As String
      Get
        Return CType(Getter("FrequencyStatusCode", True), String)
      End Get
      Set(Value As String)
        ' The new status text is resolved through the current FrequencyStatusCode's list before
        ' storing.
        FrequencyStatusCode = FrequencyStatusCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setters, so their values can only come from what the base class
    ''' loaded.
    ''' </summary>
    Public Overridable ReadOnly Property [AddedBy] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property [AddedOn] As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property [ChangedBy] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property [ChangedOn] As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' Read-only here, so callers cannot alter this value through this object; it is listed with
    ''' the other stored fields in PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property [ConcurrencyId] As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' The stored frequency, separate from the Double CalculatedActualFrequency field.
    ''' </summary>
    Public Overridable Property [ActualFrequency] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ActualFrequency
      Get
        Return CType(Getter("ActualFrequency"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("ActualFrequency", Value)
      End Set
    End Property

    Public Overridable Property [EarnedPages] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.EarnedPages
      Get
        Return CType(Getter("EarnedPages"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("EarnedPages", Value)
      End Set
    End Property

    ''' <summary>
    ''' Child collections are fetched by name from the base and cast to their interface; CType
    ''' throws if the stored object does not implement it.
    ''' </summary>
    Public Overridable ReadOnly Property [Contacts] As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContacts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.Contacts
      Get
        Return CType(Getter("Contacts"), CALNENIX.API.AdvertisingInfo.IAdvertisingContractContacts)
      End Get
    End Property

    Public Overridable ReadOnly Property [MediaList] As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.MediaList
      Get
        Return CType(Getter("MediaList"), CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
      End Get
    End Property

    Public Overridable ReadOnly Property [OrderMasters] As CALNENIX.API.OrderInfo.IOrderMasters Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OrderMasters
      Get
        Return CType(Getter("OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
      End Get
    End Property

    ''' <summary>
    ''' The value and balance properties return their Friend fields directly; none is computed from
    ''' the others here, so TotalContractBalance is not derived from value and receipts in this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property [ContractValueInvoiced] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractValueInvoiced
      Get
        Return _ContractValueInvoiced
      End Get
    End Property

    Public Overridable ReadOnly Property [ContractValueUninvoiced] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractValueUninvoiced
      Get
        Return _ContractValueUninvoiced
      End Get
    End Property

    Public Overridable ReadOnly Property [TotalContractBalance] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TotalContractBalance
      Get
        Return _TotalContractBalance
      End Get
    End Property

    Public Overridable ReadOnly Property [TotalContractValue] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TotalContractValue
      Get
        Return _TotalContractValue
      End Get
    End Property

    Public Overridable ReadOnly Property [TotalContractReceipts] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TotalContractReceipts
      Get
        Return _TotalContractReceipts
      End Get
    End Property


    ''' <summary>
    ''' Returned exactly as assigned; no relation to TotalContractReceipts is applied in this class.
    ''' </summary>
    Public Overridable ReadOnly Property [TotalContractScheduleReceipts] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.TotalContractScheduleReceipts
      Get
        Return _TotalContractScheduleReceipts
      End Get
    End Property

    ''' <summary>
    ''' Like the other totals, reads 0 unless the Friend field has been assigned.
    ''' </summary>
    Public Overridable ReadOnly Property [NetContractReceipts] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.NetContractReceipts
      Get
        Return _NetContractReceipts
      End Get
    End Property

    ''' <summary>
    ''' Exposes the Double field, not the stored ActualFrequency.
    ''' </summary>
    Public Overridable ReadOnly Property [CalculatedActualFrequency] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.CalculatedActualFrequency
      Get
        Return _CalculatedActualFrequency
      End Get
    End Property

    ''' <summary>
    ''' Related customers come through Getter by name and are not in the PropertyDescriptors list,
    ''' so their bindable position is not fixed there.
    ''' </summary>
    Public Overridable ReadOnly Property [AdvertiserCustomerInfo] As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AdvertiserCustomerInfo
      Get
        Return CType(Getter("AdvertiserCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property [AgencyCustomerInfo] As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AgencyCustomerInfo
      Get
        Return CType(Getter("AgencyCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property [BillToCustomerInfo] As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.BillToCustomerInfo
      Get
        Return CType(Getter("BillToCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property

    ''' <summary>
    ''' Stored under its own key, separate from OverrideAgencyDiscountPercent.
    ''' </summary>
    Public Overridable Property [OverrideAgencyCommissionPercent] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OverrideAgencyCommissionPercent
      Get
        Return CType(Getter("OverrideAgencyCommissionPercent"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("OverrideAgencyCommissionPercent", Value)
      End Set
    End Property

    Public Overridable Property [ContractStatusReasonCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractStatusReasonCode
      Get
        Return CType(Getter("ContractStatusReasonCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("ContractStatusReasonCode", Value)
      End Set
    End Property

    Public Property [ContractStatusReasonCodeString] As String
      Get
        Return CType(Getter("ContractStatusReasonCode", True), String)
      End Get
      Set(Value As String)
        ' Needs a non-null ContractStatusReasonCode for the lookup; this string companion is not
        ' part of the interface.
        ContractStatusReasonCode = ContractStatusReasonCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' A Nothing from Getter converts to False.
    ''' </summary>
    Public Overridable Property [GiveAgencyDiscountFlag] As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.GiveAgencyDiscountFlag
      Get
        Return CType(Getter("GiveAgencyDiscountFlag"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("GiveAgencyDiscountFlag", Value)
      End Set
    End Property

    Public Overridable Property [AdvertiserCommitmentQty] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AdvertiserCommitmentQty
      Get
        Return CType(Getter("AdvertiserCommitmentQty"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("AdvertiserCommitmentQty", Value)
      End Set
    End Property

    ''' <summary>
    ''' Address id and type code are stored separately; ContractAddressInfo further down comes from
    ''' its own Getter key.
    ''' </summary>
    Public Overridable Property [ContractBillAddressId] As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractBillAddressId
      Get
        Return CType(Getter("ContractBillAddressId"), Long)
      End Get
      Set(Value As Long)
        Setter("ContractBillAddressId", Value)
      End Set
    End Property

    Public Overridable Property [ContractBillAddressTypeCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractBillAddressTypeCode
      Get
        Return CType(Getter("ContractBillAddressTypeCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("ContractBillAddressTypeCode", Value)
      End Set
    End Property

    Public Property [ContractBillAddressTypeCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractBillAddressTypeCodeString
      Get
        Return CType(Getter("ContractBillAddressTypeCode", True), String)
      End Get
      Set(Value As String)
        ' Resolves through the current address type code's list, so it requires that code object
        ' to exist.
        ContractBillAddressTypeCode = ContractBillAddressTypeCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Both link ids are plain stored values; setting them does not touch LinkedContractInfo,
    ''' LinkedContracts or _IsLinkedContractExist in this class.
    ''' </summary>
    Public Overridable Property [LinkedToContractId] As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.LinkedToContractId
      Get
        Return CType(Getter("LinkedToContractId"), Long)
      End Get
      Set(Value As Long)
        Setter("LinkedToContractId", Value)
      End Set
    End Property

    Public Overridable Property [LinkedFromContractId] As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.LinkedFromContractId
      Get
        Return CType(Getter("LinkedFromContractId"), Long)
      End Get
      Set(Value As Long)
        Setter("LinkedFromContractId", Value)
      End Set
    End Property

    Public Overridable Property [Comments] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' The backing field only changes through this setter, and the property is absent from the
    ''' PropertyDescriptors list.
    ''' </summary>
    Public Overridable Property [MakeBillCustomerAsAgencyCustomer] As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.MakeBillCustomerAsAgencyCustomer
      Get
        Return _MakeBillCustomerAsAgencyCustomer
      End Get
      Set(Value As Boolean)
        _MakeBillCustomerAsAgencyCustomer = Value
      End Set
    End Property

    ''' <summary>
    ''' Double field reading 0 until assigned, kept apart from the stored Decimal EarnedPages.
    ''' </summary>
    Public Overridable ReadOnly Property [CalculatedEarnedPages] As Double Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.CalculatedEarnedPages
      Get
        Return _CalculatedEarnedPages
      End Get
    End Property

    ''' <summary>
    ''' Fetched by name from the base; it is not computed from LinkedToContractId here.
    ''' </summary>
    Public Overridable ReadOnly Property [LinkedContractInfo] As CALNENIX.API.AdvertisingInfo.IAdvertisingContract Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.LinkedContractInfo
      Get
        Return CType(Getter("LinkedContractInfo"), CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
      End Get
    End Property

    Public Overridable ReadOnly Property [ContractAddressInfo] As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractAddressInfo
      Get
        Return CType(Getter("ContractAddressInfo"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
      End Get
    End Property

    Public Overridable ReadOnly Property [SalesReps] As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesReps Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.SalesReps
      Get
        Return CType(Getter("SalesReps"), CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesReps)
      End Get
    End Property

    ''' <summary>
    ''' Returns the Friend field, which is Nothing unless assigned elsewhere in the assembly.
    ''' </summary>
    Public Overridable ReadOnly Property [ContractPurchaseAnalysis] As CALNENIX.API.Core.IPurchaseAnalysis Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ContractPurchaseAnalysis
      Get
        Return _ContractPurchaseAnalysis
      End Get
    End Property


    ''' <summary>
    ''' Returns the cached name field, not a value read from AgencyCustomerInfo.
    ''' </summary>
    Public Overridable ReadOnly Property [AgencyName] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AgencyName
      Get
        Return _AgencyName
      End Get
    End Property

    Public Overridable Property [RateCardYearCode] As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateCardYearCode
      Get
        Return CType(Getter("RateCardYearCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(Value As CALNENIX.API.Core.ICode)
        Setter("RateCardYearCode", Value)
      End Set
    End Property

    Public Property [RateCardYearCodeString] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.RateCardYearCodeString
      Get
        Return CType(Getter("RateCardYearCode", True), String)
      End Get
      Set(Value As String)
        ' The lookup goes through RateCardYearCode's own list, so it requires that code object to
        ' be set.
        RateCardYearCode = RateCardYearCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property [OrderAdvertisingARDetails] As CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailViewList Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.OrderAdvertisingARDetails
      Get
        Return CType(Getter("OrderAdvertisingARDetails"), CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailViewList)
      End Get
    End Property

    Public Overridable Property [DesignatedPrimaryContract] As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.DesignatedPrimaryContract
      Get
        Return CType(Getter("DesignatedPrimaryContract"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("DesignatedPrimaryContract", Value)
      End Set
    End Property

    ''' <summary>
    ''' Another contract collection fetched through Getter; its contents are not tied to
    ''' DesignatedPrimaryContract in this class.
    ''' </summary>
    Public Overridable ReadOnly Property [LinkedContracts] As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.LinkedContracts
      Get
        Return CType(Getter("LinkedContracts"), CALNENIX.API.AdvertisingInfo.IAdvertisingContracts)
      End Get
    End Property

    Public Overridable ReadOnly Property [DesignatedPrimaryContractInfo] As CALNENIX.API.AdvertisingInfo.IAdvertisingContract Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.DesignatedPrimaryContractInfo
      Get
        Return CType(Getter("DesignatedPrimaryContractInfo"), CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
      End Get
    End Property

    ''' <summary>
    ''' Stored Decimal; nothing here sums the frequencies of the LinkedContracts collection into it.
    ''' </summary>
    Public Overridable Property [ActualTotalGroupContractsFrequency] As Decimal Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.ActualTotalGroupContractsFrequency
      Get
        Return CType(Getter("ActualTotalGroupContractsFrequency"), Decimal)
      End Get
      Set(Value As Decimal)
        Setter("ActualTotalGroupContractsFrequency", Value)
      End Set
    End Property

    ''' <summary>
    ''' Returns only the Friend flag, which can disagree with LinkedContracts since nothing here
    ''' keeps them in step.
    ''' </summary>
    Public Overridable ReadOnly Property [IsLinkedContractExist] As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.IsLinkedContractExist
      Get
        Return _IsLinkedContractExist
      End Get
    End Property

    ''' <summary>
    ''' Returns the field, not AdvertiserCustomerInfo's name, so the two may differ.
    ''' </summary>
    Public Overridable ReadOnly Property [AdvertiserName] As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.AdvertiserName
      Get
        Return _AdvertiserName
      End Get
    End Property
#End Region

#Region "   Messages and Functionality"

    ''' <summary>
    ''' Throws NotImplementedException on every call; callers reaching this version get the
    ''' exception rather than a Boolean, and because the method is Overridable a subclass can
    ''' replace it.
    ''' </summary>
    Public Overridable Function LinkContractToGroupAndSave(ByVal PrimaryContractId As Long) As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.LinkContractToGroupAndSave
      Throw New System.NotImplementedException(" LinkContractToGroupAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Behaves like LinkContractToGroupAndSave: it always throws here, and PrimaryContractId is
    ''' never read.
    ''' </summary>
    Public Overridable Function DeLinkContractFromGroupAndSave(ByVal PrimaryContractId As Long) As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContract.DeLinkContractFromGroupAndSave
      Throw New System.NotImplementedException(" DeLinkContractFromGroupAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region 'Messages and Functionality

#Region "    Shared Properties and Methods"
    ''' <summary>
    ''' Shares from TypeCache
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The type cache supplies the descriptors, and this method only filters and orders them.
      Dim Props As System.ComponentModel.PropertyDescriptorCollection
      Dim Attr() As System.Attribute
      ' ReDim Attr(0) makes a one-element array, so the filter carries the single attribute set
      ' below.
      ReDim Attr(0)

      ' Only properties marked Bindable(True) pass the GetProperties filter.
      Attr(0) = New System.ComponentModel.BindableAttribute(True)
      ' The interface type is first mapped to its registered API type, so the descriptors can
      ' describe that type instead of this class.
      Props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContract)), Attr)
      ' PropertyDescriptorCollection.Sort places the named properties first in this order and the
      ' rest after them in default order; if the cache returned Comments, AgencyName and
      ' ContractId, the result would be ContractId, Comments, AgencyName. The names match the
      ' Getter keys, so a new stored property needs an entry here to get a set position.
      Return Props.Sort(New String() {
                        "ContractId",
                        "OrganizationId",
                        "OrganizationUnitId",
                        "PONumber",
                        "AdvertiserMasterCustomerId",
                        "AdvertiserSubCustomerId",
                        "BillMasterCustomerId",
                        "BillSubCustomerId",
                        "AgencyMasterCustomerId",
                        "AgencySubCustomerId",
                        "OverrideAgencyDiscountPercent",
                        "EffectiveDate",
                        "ExpirationDate",
                        "ContractClassCode",
                        "ContractStatusCode",
                        "ContractStatusDate",
                        "RateStructure",
                        "RateCode",
                        "FrequencyCommitment",
                        "FrequencyRuleCode",
                        "WebRateCode",
                        "TearSheetAdvertiserQuantity",
                        "TearSheetAgencyQuantity",
                        "FrequencyStatusCode",
                        "AddedBy",
                        "AddedOn",
                        "ChangedBy",
                        "ChangedOn",
                        "ConcurrencyId",
                        "ActualFrequency",
                        "EarnedPages",
                        "OverrideAgencyCommissionPercent",
                        "ContractStatusReasonCode",
                        "GiveAgencyDiscountFlag",
                        "AdvertiserCommitmentQty",
                        "ContractBillAddressId",
                        "ContractBillAddressTypeCode",
                        "LinkedToContractId",
                        "LinkedFromContractId",
                        "Comments",
                        "RateCardYearCode",
                        "DesignatedPrimaryContract",
                        "ActualTotalGroupContractsFrequency"
                        })
    End Function

#End Region 'Shared Properties And Methods
  End Class 'Advertising Contract
End Namespace 'CALNENIX.API.Generated.AdvertisingInfo
