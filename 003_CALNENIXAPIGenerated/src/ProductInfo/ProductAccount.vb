' Holds one product's accounting settings as a serializable business object: tax and VAT settings,
' revenue recognition settings, general ledger accounts and related collections. Almost every
' value is read and written through the inherited Getter and Setter, keyed by a field name string.
' Each code-typed field comes in a pair: an ICode property, and a String property that reads with
' Getter(name, True) and writes by resolving the text through List(...).ToCodeObject, then
' assigning through the ICode property. Three values live in Friend fields instead of going
' through Getter. PropertyDescriptors returns the bindable descriptors for the IProductAccount API
' type in a fixed name order.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.Versioning


Imports CALNENIX.API.Core

Imports Info = CALNENIX.API.ProductInfo
Imports Gen = CALNENIX.API.Generated.ProductInfo
Imports RecEx = CALNENIX.Shared.Exceptions

Namespace ProductInfo
  ''' <summary>
  ''' Marked Serializable so instances can cross serialization boundaries; the Description attribute
  ''' gives tooling a display name. All storage and change handling is inherited from
  ''' BusinessObject, and this class only maps typed members onto its field names.
  ''' </summary>
  <Serializable()> <Description("Product Account")> _
  Public Class ProductAccount
    Inherits BusinessObject
    Implements Info.IProductAccount

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so Subsystem returns "" until code in the
    ''' same assembly assigns this field; no member of this class writes it.
    ''' </summary>
    friend _Subsystem As String = string.Empty
    ''' <summary>
    ''' Defaults to False and is only read here, through IsBeginDateValid; as a Friend field it can
    ''' be changed only from within the same assembly.
    ''' </summary>
    Friend _IsBeginDateValid As Boolean
    ''' <summary>
    ''' Same as _IsBeginDateValid: a False default, read by IsOrderExistsForAccount and never
    ''' written in this class.
    ''' </summary>
    Friend _IsOrderExistsForAccount As Boolean

     ''' <summary>
     ''' Parameterless constructor that implicitly runs BusinessObject's parameterless constructor,
     ''' with no container or row.
     ''' </summary>
     Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Attaches the object to its owning collection but passes Nothing for the row, leaving row
      ' setup to the base class.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Binds the object to an existing DataRow in the container, so Getter and Setter work
      ' against that row's data.
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema description rather than from a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization constructor that the Serializable pattern needs; restoring the stored
      ' state is left entirely to BusinessObject.
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Reports the generated collection type that holds ProductAccount instances, so generic
        ' base code can create or check the right container.
        Return GetType(Gen.ProductAccounts)
      End Get
    End Property


#Region "Product Account Properties"


#Region "ProductId Specific Members"

    Public Overridable Property ProductId() As Long
      Get
        ' CType on an Object holding Nothing yields 0 for Long, so an unset ProductId reads as 0
        ' rather than throwing.
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

#End Region 'ProductId Specific Members

    ''' <summary>
    ''' Boolean field: an unset value converts to False through CType, the same as an explicit
    ''' False.
    ''' </summary>
    Public Overridable Property TaxableFlag() As Boolean Implements Info.IProductAccount.TaxableFlag
      Get
        Return CType(Getter("TaxableFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("TaxableFlag", Value)
      End Set
    End Property

#Region "TaxCategoryCode Specific Members"

    ''' <summary>
    ''' The ICode form of the tax category; assigning here goes straight to Setter under the
    ''' "TaxCategoryCode" key shared with TaxCategoryCodeString.
    ''' </summary>
    Public Overridable Property TaxCategoryCode() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("TaxCategoryCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("TaxCategoryCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Text form of the same field. The getter asks Getter for the "TaxCategoryCode" field with
    ''' True as a second argument and converts the result with CStr.
    ''' </summary>
    Public Property TaxCategoryCodeString() As String Implements CALNENIX.API.ProductInfo.IProductAccount.TaxCategoryCodeString
      Get
        Return CStr(Getter("TaxCategoryCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text with List on the current TaxCategoryCode value, then assigns the
        ' resulting code object through the ICode property, so a text write takes the same Setter
        ' path as a code write. Every *String setter below follows this pattern.
        TaxCategoryCode = TaxCategoryCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'TaxCategoryCode Specific Members

#Region "VATCategoryCode Specific Members"

    ''' <summary>
    ''' VAT category pair: same storage key pattern as the tax category, under "VATCategoryCode".
    ''' </summary>
    Public Overridable Property VATCategoryCode() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("VATCategoryCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("VATCategoryCode", Value)
      End Set
    End Property
    Public Property VATCategoryCodeString() As String Implements CALNENIX.API.ProductInfo.IProductAccount.VATCategoryCodeString
      Get
        Return CStr(Getter("VATCategoryCode", True))
      End Get
      Set(ByVal Value As String)
        VATCategoryCode = VATCategoryCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'VATCategoryCode Specific Members

#Region "RevenueRecogMethodCode Specific Members"

    ''' <summary>
    ''' Unlike the tax and VAT code properties, this ICode form is itself mapped to IProductAccount,
    ''' so interface callers can set it as a code or as text.
    ''' </summary>
    Public Overridable Property RevenueRecogMethodCode() As CALNENIX.API.Core.ICode Implements Info.IProductAccount.RevenueRecogMethodCode
      Get
        Return CType(Getter("RevenueRecogMethodCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("RevenueRecogMethodCode", Value)
      End Set
    End Property
    Public Property RevenueRecogMethodCodeString() As String Implements Info.IProductAccount.RevenueRecogMethodCodeString
      Get
        Return CStr(Getter("RevenueRecogMethodCode", True))
      End Get
      Set(ByVal Value As String)
        RevenueRecogMethodCode = RevenueRecogMethodCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'RevenueRecogMethodCode Specific Members

    ''' <summary>
    ''' Integer count stored under "RevenuePeriods"; an unset value reads as 0.
    ''' </summary>
    Public Overridable Property RevenuePeriods() As Integer
      Get
        Return CType(Getter("RevenuePeriods"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("RevenuePeriods", Value)
      End Set
    End Property

    Public Overridable Property RevenueRecogDate() As Date Implements Info.IProductAccount.RevenueRecogDate
      Get
        ' CType of Nothing to Date gives Date.MinValue (#1/1/0001#), so an unset recognition date
        ' reads as that value rather than raising an error.
        Return CType(Getter("RevenueRecogDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("RevenueRecogDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' Integer priority; like the other numeric fields, it reads 0 when no value is stored.
    ''' </summary>
    Public Overridable Property PayPriority() As Integer Implements CALNENIX.API.ProductInfo.IProductAccount.PayPriority
      Get
        Return CType(Getter("PayPriority"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("PayPriority", Value)
      End Set
    End Property

#Region "Auditable Members"
    ''' <summary>
    ''' The audit fields have getters only, so callers cannot change them through this class; their
    ''' values come from whatever fills the underlying row.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' An unset AddedOn reads as Date.MinValue through CType, the same as the other Date getters.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property
#End Region 'Auditable Members

    ''' <summary>
    ''' Read-only Long; an unset value reads as 0.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#Region "Collections"
    ''' <summary>
    ''' Related collections are fetched through Getter and cast with CType; Nothing passes through
    ''' as Nothing, while an object of another type raises InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property RateCodes() As Info.IProductRateCodes
      Get
        Return CType(Getter("RateCodes"), Info.IProductRateCodes)
      End Get
    End Property

    Public Overridable ReadOnly Property Relations() As Info.IProductRelations
      Get
        Return CType(Getter("Relations"), Info.IProductRelations)
      End Get
    End Property

    ''' <summary>
    ''' The only collection here mapped to IProductAccount; RateCodes, Relations and WebControl are
    ''' reachable only through the class type.
    ''' </summary>
    Public Overridable ReadOnly Property RevenueDistributions() As Info.IProductRevenueDistributions Implements CALNENIX.API.ProductInfo.IProductAccount.RevenueDistributions
      Get
        Return CType(Getter("RevenueDistributions"), Info.IProductRevenueDistributions)
      End Get
    End Property

    Public Overridable ReadOnly Property WebControl() As Info.IProductWebControl
      Get
        Return CType(Getter("WebControl"), Info.IProductWebControl)
      End Get
    End Property

#End Region 'Collections

#End Region

#Region "GLAccount Properties"
    ''' <summary>
    ''' Plain string field with no code lookup: the value given is stored as is through Setter.
    ''' </summary>
    Public Overridable Property ARAccountCompanyNumber() As String Implements CALNENIX.API.ProductInfo.IProductAccount.ARAccountCompanyNumber
      Get
        Return CType(Getter("ARAccountCompanyNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("ARAccountCompanyNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' Returns the Friend field rather than calling Getter. It is not among the names ordered in
    ''' PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property Subsystem() As String Implements Info.IProductAccount.Subsystem
      Get
        Return _Subsystem
      End Get
    End Property

    ''' <summary>
    ''' Begin and end dates are stored independently; nothing here checks that the begin date
    ''' precedes the end date.
    ''' </summary>
    Public Overridable Property EffectiveBeginDate() As Date Implements Info.IProductAccount.EffectiveBeginDate
      Get
        Return CType(Getter("EffectiveBeginDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("EffectiveBeginDate", Value)
      End Set
    End Property

    Public Overridable Property EffectiveEndDate() As Date Implements Info.IProductAccount.EffectiveEndDate
      Get
        Return CType(Getter("EffectiveEndDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("EffectiveEndDate", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property Product() As Info.IProduct
      Get
        Return CType(Getter("Product"), Info.IProduct)
      End Get
    End Property

    ''' <summary>
    ''' Returns the cached flag as is; no date comparison is done in this property.
    ''' </summary>
    Public Overridable ReadOnly Property IsBeginDateValid() As Boolean Implements Info.IProductAccount.IsBeginDateValid
      Get
        Return _IsBeginDateValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsOrderExistsForAccount() As Boolean Implements Info.IProductAccount.IsOrderExistsForAccount
      Get
        ' Returns the Friend flag; it is not recomputed from Orders when read.
        Return _IsOrderExistsForAccount
      End Get
    End Property


#End Region

#Region "ProductAccount readonly Properties"

    Public Overridable ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails
      Get
        ' DirectCast needs the stored object to be an IOrderDetails or Nothing; it does not apply
        ' the conversions that CType can.
        Return DirectCast(Getter("Orders"), CALNENIX.API.OrderInfo.IOrderDetails)
      End Get
    End Property

#End Region 'ProductAccount readonly Properties

#Region "ProductAccount readonly Referenced Objects"

    Public Overridable ReadOnly Property AccountMaster() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
      Get
        ' Referenced GL account master object, fetched and cast the same way as Orders; it has no
        ' setter.
        Return DirectCast(Getter("AccountMaster"), CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
      End Get
    End Property

#End Region 'ProductAccount readonly Referenced Objects

    ''' <summary>
    ''' AR account pair: the ICode and String forms both use the "ARAccount" key, so a write through
    ''' either one is seen by both.
    ''' </summary>
    Public Overridable Property ARAccount() As CALNENIX.API.Core.ICode Implements Info.IProductAccount.ARAccount
      Get
        Return CType(Getter("ARAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("ARAccount", Value)
      End Set
    End Property
    Public Property ARAccountString() As String Implements Info.IProductAccount.ARAccountString
      Get
        Return CStr(Getter("ARAccount", True))
      End Get
      Set(ByVal Value As String)
        ' The lookup goes through List on the current ARAccount value before the new code replaces
        ' it.
        ARAccount = ARAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Agency deferred discount account pair; both forms are mapped to IProductAccount.
    ''' </summary>
    Public Overridable Property AgencyDeferredDiscAccount() As CALNENIX.API.Core.ICode Implements Info.IProductAccount.AgencyDeferredDiscAccount
      Get
        Return CType(Getter("AgencyDeferredDiscAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("AgencyDeferredDiscAccount", Value)
      End Set
    End Property
    Public Property AgencyDeferredDiscAccountString() As String Implements Info.IProductAccount.AgencyDeferredDiscAccountString
      Get
        Return CStr(Getter("AgencyDeferredDiscAccount", True))
      End Get
      Set(ByVal Value As String)
        AgencyDeferredDiscAccount = AgencyDeferredDiscAccount.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property AgencyDiscAccount() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductAccount.AgencyDiscAccount
      Get
        Return CType(Getter("AgencyDiscAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("AgencyDiscAccount", Value)
      End Set
    End Property
    Public Property AgencyDiscAccountString() As String Implements Info.IProductAccount.AgencyDiscAccountString
      Get
        Return CStr(Getter("AgencyDiscAccount", True))
      End Get
      Set(ByVal Value As String)
        AgencyDiscAccount = AgencyDiscAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' This ICode property has no Implements clause; interface callers reach the cancellation
    ''' account only through CancellationAccountString.
    ''' </summary>
    Public Overridable Property CancellationAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("CancellationAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("CancellationAccount", Value)
      End Set
    End Property
    Public Property CancellationAccountString() As String Implements Info.IProductAccount.CancellationAccountString
      Get
        Return CStr(Getter("CancellationAccount", True))
      End Get
      Set(ByVal Value As String)
        CancellationAccount = CancellationAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' As with the cancellation account, only the String form of DeferredDiscountAccount is on
    ''' IProductAccount.
    ''' </summary>
    Public Overridable Property DeferredDiscountAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("DeferredDiscountAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DeferredDiscountAccount", Value)
      End Set
    End Property
    Public Property DeferredDiscountAccountString() As String Implements Info.IProductAccount.DeferredDiscountAccountString
      Get
        Return CStr(Getter("DeferredDiscountAccount", True))
      End Get
      Set(ByVal Value As String)
        DeferredDiscountAccount = DeferredDiscountAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Deferred shipping account: only the text form is mapped to the interface.
    ''' </summary>
    Public Overridable Property DeferredShippingAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("DeferredShippingAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DeferredShippingAccount", Value)
      End Set
    End Property
    Public Property DeferredShippingAccountString() As String Implements Info.IProductAccount.DeferredShippingAccountString
      Get
        Return CStr(Getter("DeferredShippingAccount", True))
      End Get
      Set(ByVal Value As String)
        DeferredShippingAccount = DeferredShippingAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Discount account pair; both the code and the text form are mapped to IProductAccount.
    ''' </summary>
    Public Overridable Property DiscountAccount() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductAccount.DiscountAccount
      Get
        Return CType(Getter("DiscountAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("DiscountAccount", Value)
      End Set
    End Property
    Public Property DiscountAccountString() As String Implements Info.IProductAccount.DiscountAccountString
      Get
        Return CStr(Getter("DiscountAccount", True))
      End Get
      Set(ByVal Value As String)
        DiscountAccount = DiscountAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Both forms of PplAccount implement interface members, so interface callers can set either.
    ''' </summary>
    Public Overridable Property PplAccount() As CALNENIX.API.Core.ICode Implements Info.IProductAccount.PplAccount
      Get
        Return CType(Getter("PplAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("PplAccount", Value)
      End Set
    End Property
    Public Property PplAccountString() As String Implements Info.IProductAccount.PplAccountString
      Get
        Return CStr(Getter("PplAccount", True))
      End Get
      Set(ByVal Value As String)
        PplAccount = PplAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Only SpaceCreditAccountString is on the interface; this ICode form is class-only.
    ''' </summary>
    Public Overridable Property SpaceCreditAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("SpaceCreditAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SpaceCreditAccount", Value)
      End Set
    End Property
    Public Property SpaceCreditAccountString() As String Implements Info.IProductAccount.SpaceCreditAccountString
      Get
        Return CStr(Getter("SpaceCreditAccount", True))
      End Get
      Set(ByVal Value As String)
        SpaceCreditAccount = SpaceCreditAccount.List(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' Trade-for-services account: the code form is class-only and the text form is on
    ''' IProductAccount.
    ''' </summary>
    Public Overridable Property TradeForServicesAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("TradeForServicesAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("TradeForServicesAccount", Value)
      End Set
    End Property
    Public Property TradeForServicesAccountString() As String Implements Info.IProductAccount.TradeForServicesAccountString
      Get
        Return CStr(Getter("TradeForServicesAccount", True))
      End Get
      Set(ByVal Value As String)
        TradeForServicesAccount = TradeForServicesAccount.List(Value).ToCodeObject
      End Set
    End Property


#Region "WriteOffAccount Specific Members"

    ''' <summary>
    ''' Write-off account pair; both members implement IProductAccount.
    ''' </summary>
    Public Overridable Property WriteOffAccount() As CALNENIX.API.Core.ICode Implements Info.IProductAccount.WriteOffAccount
      Get
        Return CType(Getter("WriteOffAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("WriteOffAccount", Value)
      End Set
    End Property
    Public Property WriteOffAccountString() As String Implements Info.IProductAccount.WriteOffAccountString
      Get
        Return CStr(Getter("WriteOffAccount", True))
      End Get
      Set(ByVal Value As String)
        WriteOffAccount = WriteOffAccount.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'WriteOffAccount Specific Members

#Region "InKindExpenseAccount Specific Members"

    ''' <summary>
    ''' In-kind expense account: only the String form is mapped to the interface.
    ''' </summary>
    Public Overridable Property InKindExpenseAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("InKindExpenseAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("InKindExpenseAccount", Value)
      End Set
    End Property
    Public Property InKindExpenseAccountString() As String Implements Info.IProductAccount.InKindExpenseAccountString
      Get
        Return CStr(Getter("InKindExpenseAccount", True))
      End Get
      Set(ByVal Value As String)
        InKindExpenseAccount = InKindExpenseAccount.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'InKindExpenseAccount Specific Members

#Region "FundRaisingAssetAccount Specific Members"

    ''' <summary>
    ''' Fund-raising asset account: like the in-kind expense account, only the String form is on the
    ''' interface.
    ''' </summary>
    Public Overridable Property FundRaisingAssetAccount() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("FundRaisingAssetAccount"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("FundRaisingAssetAccount", Value)
      End Set
    End Property
    Public Property FundRaisingAssetAccountString() As String Implements Info.IProductAccount.FundRaisingAssetAccountString
      Get
        Return CStr(Getter("FundRaisingAssetAccount", True))
      End Get
      Set(ByVal Value As String)
        FundRaisingAssetAccount = FundRaisingAssetAccount.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'FundRaisingAssetAccount Specific Members

#Region "ForceVatFlag Specific Members"

    ''' <summary>
    ''' Boolean stored under "ForceVatFlag"; an unset value reads as False.
    ''' </summary>
    Public Overridable Property ForceVatFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductAccount.ForceVatFlag
      Get
        Return CType(Getter("ForceVatFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ForceVatFlag", Value)
      End Set
    End Property

#End Region 'ForceVatFlag Specific Members

#Region "VatCountry Specific Members"

    ''' <summary>
    ''' VAT country is code-typed and resolved by the same List/ToCodeObject path; only
    ''' VatCountryString is on the interface.
    ''' </summary>
    Public Overridable Property VatCountry() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("VatCountry"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("VatCountry", Value)
      End Set
    End Property
    Public Property VatCountryString() As String Implements CALNENIX.API.ProductInfo.IProductAccount.VatCountryString
      Get
        Return CStr(Getter("VatCountry", True))
      End Get
      Set(ByVal Value As String)
        VatCountry = VatCountry.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'VatCountry Specific Members

#Region "SubscriptionRecognitionDate Specific Members"

    ''' <summary>
    ''' Typed as ICode, so this field holds a code value handled like the account codes, not a Date.
    ''' Neither of its forms is mapped to IProductAccount.
    ''' </summary>
    Public Overridable Property SubscriptionRecognitionDate() As CALNENIX.API.Core.ICode
      Get
        Return CType(Getter("SubscriptionRecognitionDate"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SubscriptionRecognitionDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' The only *String member in this class with no Implements clause.
    ''' </summary>
    Public Property SubscriptionRecognitionDateString() As String
      Get
        Return CStr(Getter("SubscriptionRecognitionDate", True))
      End Get
      Set(ByVal Value As String)
        SubscriptionRecognitionDate = SubscriptionRecognitionDate.List(Value).ToCodeObject
      End Set
    End Property

#End Region 'SubscriptionRecognitionDate Specific Members

    ' For the entity level method that you can add business logic to, see the corresponding class in the BaseLayer.
    Public Overridable Sub OnProductPropertyChange(PropertyName As String) Implements Info.IProductAccount.OnProductPropertyChange
        ' Always throws, so any call that reaches this class's implementation fails; a derived
        ' class has to override it for the interface member to work.
        Throw New NotImplementedException(" OnProductPropertyChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    

    ''' <summary>
    ''' Returns the bindable property descriptors for the API type of IProductAccount, reordered so
    ''' the 32 listed field names come first in the order given.
    ''' PropertyDescriptorCollection.Sort(String()) puts the named properties first in array order
    ''' and sorts the rest alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' A VB array bound of 0 means one slot, which holds the single filter attribute.
      Dim Attributes(0) As Attribute
      ' The bound 31 gives 32 slots, indexed 0 to 31. Adding a name means raising this bound, or
      ' the next index assignment throws IndexOutOfRangeException.
      Dim PropertyNames(31) As String
      ' Entries must match property names exactly for Sort to place them; the order of these
      ' assignments is the display order the caller gets.
      PropertyNames(0) = "ProductId"
      PropertyNames(1) = "TaxableFlag"
      PropertyNames(2) = "TaxCategoryCode"
      PropertyNames(3) = "VATCategoryCode"
      PropertyNames(4) = "RevenueRecogMethodCode"
      PropertyNames(5) = "RevenuePeriods"
      PropertyNames(6) = "RevenueRecogDate"
      PropertyNames(7) = "PayPriority"
      PropertyNames(8) = "AddedBy"
      PropertyNames(9) = "AddedOn"
      PropertyNames(10) = "ChangedBy"
      PropertyNames(11) = "ChangedOn"
      PropertyNames(12) = "ConcurrencyId"
      PropertyNames(13) = "ARAccountCompanyNumber"
      PropertyNames(14) = "EffectiveBeginDate"
      PropertyNames(15) = "EffectiveEndDate"
      PropertyNames(16) = "ARAccount"
      PropertyNames(17) = "AgencyDeferredDiscAccount"
      PropertyNames(18) = "AgencyDiscAccount"
      PropertyNames(19) = "CancellationAccount"
      PropertyNames(20) = "DeferredDiscountAccount"
      PropertyNames(21) = "DeferredShippingAccount"
      PropertyNames(22) = "DiscountAccount"
      PropertyNames(23) = "PplAccount"
      PropertyNames(24) = "SpaceCreditAccount"
      PropertyNames(25) = "TradeForServicesAccount"
      PropertyNames(26) = "WriteOffAccount"
      PropertyNames(27) = "InKindExpenseAccount"
      PropertyNames(28) = "FundRaisingAssetAccount"
      PropertyNames(29) = "ForceVatFlag"
      PropertyNames(30) = "VatCountry"
      PropertyNames(31) = "SubscriptionRecognitionDate"
      ' The filter passed to App.TypeCache.GetProperties, which narrows the result to properties
      ' marked bindable.
      Attributes(0) = New BindableAttribute(True)
      ' The descriptors describe the type that GetAPITypeForInterface returns for IProductAccount,
      ' rather than being read directly off ProductAccount.
      Dim Properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(Info.IProductAccount)), Attributes)
      ' Sort returns a new collection in the requested order; the collection returned by
      ' GetProperties is left as it was.
      Return Properties.Sort(PropertyNames)
    End Function

  End Class

End Namespace
