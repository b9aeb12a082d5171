' Represents one product rate code record as a business object. Most properties read and write
' named fields through the inherited Getter and Setter. Each ICode property has a matching String
' property. That String property reads the same field through the two-argument Getter overload. It
' writes by looking the text up in the list of the code currently held. A group of Friend fields
' holds flags, display lists and a subsystem name that this class exposes but never computes. Two
' interface methods always throw, and the shared PropertyDescriptors returns the bindable
' properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

  ''' <summary>
  ''' Marked serializable so instances can go through runtime serialization; the matching
  ''' constructor takes SerializationInfo and StreamingContext.
  ''' </summary>
  <Serializable()>
  <Description("Product Rate Code")>
  Public Class ProductRateCode
    Inherits BusinessObject
    Implements IProductRateCode

    ''' <summary>
    ''' Backing value for IsRateStructureValid; nothing in this class assigns it, so it stays False
    ''' unless other code in the assembly sets it.
    ''' </summary>
    Friend _IsRateStructureValid As Boolean
    ''' <summary>
    ''' Backing value for RateCodeList; it lives outside the row that Getter and Setter use, so
    ''' changing it does not touch any stored field.
    ''' </summary>
    Friend _RateCodeList As ICodeList
    ''' <summary>
    ''' Backing value for IsOrderExistsForRate; it is never assigned here and defaults to False.
    ''' </summary>
    Friend _IsOrderExistsForRate As Boolean
    ''' <summary>
    ''' Backing value for IsCancellationFeeExists; it is never assigned here and defaults to False.
    ''' </summary>
    Friend _IsCancellationFeeExists As Boolean
    ''' <summary>
    ''' Holds the package object separately from the ComponetPackageId field, so setting either one
    ''' leaves the other unchanged.
    ''' </summary>
    Friend _ComponentPackage As IProduct
    ''' <summary>
    ''' Starts as String.Empty so RateCodeDescriptionDisplay returns an empty string rather than
    ''' Nothing until something in the assembly assigns it.
    ''' </summary>
    Friend _RateCodeDescriptionDisplay As String = String.Empty
    ''' <summary>
    ''' Backing value for the read-only RateCodeDisplayList; it can only be assigned from inside the
    ''' assembly because the property has no setter.
    ''' </summary>
    Friend _RateCodeDisplayList As ICodeList
    ''' <summary>
    ''' Backing value for the read-only SubsystemBasedPayFrequencyCode list; no code here filters or
    ''' fills it.
    ''' </summary>
    Friend _SubsystemBasedPayFrequencyCode As ICodeList
    ''' <summary>
    ''' Starts as String.Empty so Subsystem never returns Nothing before assignment.
    ''' </summary>
    Friend _Subsystem As String = String.Empty

    ''' <summary>
    ''' Parameterless constructor that runs the base class's parameterless constructor implicitly
    ''' and supplies no container, row or schema.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds an object tied to a collection with no data row supplied.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' The typed Nothing selects the base constructor that takes a container and a DataRow.
      MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    ''' <summary>
    ''' Wraps an existing DataRow inside the given collection, so Getter and Setter work against
    ''' that row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema only, passing it to the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Has the constructor signature the runtime serializer uses; it passes both arguments straight
    ''' to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' ProductRateCodes is the container type for every instance, whatever container was passed
        ' to a constructor.
        Return GetType(ProductRateCodes)
      End Get
    End Property

    Public Overridable Property ProductId() As Long Implements IProductRateCode.ProductId
      Get
        Return CLng(Getter("ProductId"))
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

    Public Overridable Property RateCode() As ICode Implements IProductRateCode.RateCode
      Get
        Return CType(Getter("RateCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("RateCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' String view of RateCode; the getter reads the same field as RateCode through the
    ''' two-argument Getter overload.
    ''' </summary>
    Public Property RateCodeString() As String Implements IProductRateCode.RateCodeString
      Get
        Return CStr(Getter("RateCode", True))
      End Get
      Set(ByVal Value As String)
        ' The lookup goes through the code currently stored in RateCode, so RateCode must not be
        ' Nothing before this setter runs; the result is then converted and stored through the
        ' RateCode setter.
        RateCode = RateCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property Description() As String Implements IProductRateCode.Description
      Get
        Return CStr(Getter("Description"))
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    Public Overridable Property SortOrder() As Integer Implements IProductRateCode.SortOrder
      Get
        Return CInt(Getter("SortOrder"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SortOrder", Value)
      End Set
    End Property

    Public Overridable Property NumberOfUnits() As Integer Implements IProductRateCode.NumberOfUnits
      Get
        Return CInt(Getter("NumberOfUnits"))
      End Get
      Set(ByVal Value As Integer)
        Setter("NumberOfUnits", Value)
      End Set
    End Property

    Public Overridable Property ShortPayProcCode() As ICode Implements IProductRateCode.ShortPayProcCode
      Get
        Return CType(Getter("ShortPayProcCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("ShortPayProcCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' String view of ShortPayProcCode, using the same read and lookup pattern as RateCodeString.
    ''' </summary>
    Public Property ShortPayProcCodeString() As String Implements IProductRateCode.ShortPayProcCodeString
      Get
        Return CStr(Getter("ShortPayProcCode", True))
      End Get
      Set(ByVal Value As String)
        ' Needs a current ShortPayProcCode to reach its List before the text can be converted back
        ' into a code.
        ShortPayProcCode = ShortPayProcCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property RenewAsProductCode() As String Implements IProductRateCode.RenewAsProductCode
      Get
        Return CStr(Getter("RenewAsProductCode"))
      End Get
      Set(ByVal Value As String)
        Setter("RenewAsProductCode", Value)
      End Set
    End Property

    Public Overridable Property RenewAsRateCode() As ICode Implements IProductRateCode.RenewAsRateCode
      Get
        Return CType(Getter("RenewAsRateCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("RenewAsRateCode", Value)
      End Set
    End Property

    Public Property RenewAsRateCodeString() As String Implements IProductRateCode.RenewAsRateCodeString
      Get
        Return CStr(Getter("RenewAsRateCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the text against the list of the RenewAsRateCode value currently held, then
        ' stores it through the ICode setter.
        RenewAsRateCode = RenewAsRateCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements IProductRateCode.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    Public Overridable Property EcommerceFlag() As Boolean Implements IProductRateCode.EcommerceFlag
      Get
        Return CBool(Getter("EcommerceFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("EcommerceFlag", Value)
      End Set
    End Property

    Public Overridable Property DefaultShipViaCode() As ICode Implements IProductRateCode.DefaultShipViaCode
      Get
        Return CType(Getter("DefaultShipViaCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("DefaultShipViaCode", Value)
      End Set
    End Property

    Public Property DefaultShipViaCodeString() As String Implements IProductRateCode.DefaultShipViaCodeString
      Get
        Return CStr(Getter("DefaultShipViaCode", True))
      End Get
      Set(ByVal Value As String)
        ' Same pattern for the domestic ship-via code; DefaultForeignShipViaCodeString below
        ' handles the foreign one separately.
        DefaultShipViaCode = DefaultShipViaCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property GraceUnits() As Integer Implements IProductRateCode.GraceUnits
      Get
        Return CInt(Getter("GraceUnits"))
      End Get
      Set(ByVal Value As Integer)
        Setter("GraceUnits", Value)
      End Set
    End Property

    Public Overridable Property AgencyDiscountPct() As Decimal Implements IProductRateCode.AgencyDiscountPct
      Get
        Return CDec(Getter("AgencyDiscountPct"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("AgencyDiscountPct", Value)
      End Set
    End Property

    Public Overridable Property WaiveShippingFlag() As Boolean Implements IProductRateCode.WaiveShippingFlag
      Get
        Return CBool(Getter("WaiveShippingFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("WaiveShippingFlag", Value)
      End Set
    End Property

    Public Overridable Property BackIssuesFlag() As Boolean Implements IProductRateCode.BackIssuesFlag
      Get
        Return CBool(Getter("BackIssuesFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("BackIssuesFlag", Value)
      End Set
    End Property

    Public Overridable Property ProrateAmountFlag() As Boolean Implements IProductRateCode.ProrateAmountFlag
      Get
        Return CBool(Getter("ProrateAmountFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("ProrateAmountFlag", Value)
      End Set
    End Property

    Public Overridable Property DefaultRateFlag() As Boolean Implements IProductRateCode.DefaultRateFlag
      Get
        Return CBool(Getter("DefaultRateFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("DefaultRateFlag", Value)
      End Set
    End Property

    Public Overridable Property PayFrequencyCode() As ICode Implements IProductRateCode.PayFrequencyCode
      Get
        Return CType(Getter("PayFrequencyCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("PayFrequencyCode", Value)
      End Set
    End Property

    Public Property PayFrequencyCodeString() As String Implements IProductRateCode.PayFrequencyCodeString
      Get
        Return CStr(Getter("PayFrequencyCode", True))
      End Get
      Set(ByVal Value As String)
        ' Converts the text through the list of the PayFrequencyCode currently held. It does not
        ' use SubsystemBasedPayFrequencyCode, so no subsystem filtering applies here.
        PayFrequencyCode = PayFrequencyCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property DefaultRateWebFlag() As Boolean Implements IProductRateCode.DefaultRateWebFlag
      Get
        Return CBool(Getter("DefaultRateWebFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("DefaultRateWebFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId are read-only in this class; nothing here
    ''' writes them through Setter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IProductRateCode.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IProductRateCode.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IProductRateCode.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IProductRateCode.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>
    ''' Exposed only for reading; no code here compares or increments it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IProductRateCode.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    ''' <summary>
    ''' The related collections from here through PricingList are read-only references returned by
    ''' Getter; callers change their contents rather than replacing them.
    ''' </summary>
    Public Overridable ReadOnly Property FundRaisingAppealPremiums() As IFundRaisingAppealPremiums Implements IProductRateCode.FundRaisingAppealPremiums
      Get
        Return CType(Getter("FundRaisingAppealPremiums"), IFundRaisingAppealPremiums)
      End Get
    End Property

    Public Overridable ReadOnly Property MembershipRateSubscriptions() As IMembershipRateSubscriptions Implements IProductRateCode.MembershipRateSubscriptions
      Get
        Return CType(Getter("MembershipRateSubscriptions"), IMembershipRateSubscriptions)
      End Get
    End Property

    Public Overridable ReadOnly Property CancelFees() As IProductCancelFees Implements IProductRateCode.CancelFees
      Get
        Return CType(Getter("CancelFees"), IProductCancelFees)
      End Get
    End Property

    Public Overridable ReadOnly Property PricingList() As IProductPricingList Implements IProductRateCode.PricingList
      Get
        Return CType(Getter("PricingList"), IProductPricingList)
      End Get
    End Property

    Public Overridable Property MaxBadges() As Integer Implements IProductRateCode.MaxBadges
      Get
        Return CInt(Getter("MaxBadges"))
      End Get
      Set(ByVal Value As Integer)
        Setter("MaxBadges", Value)
      End Set
    End Property

    Public Overridable Property IncludeInAuditFlag() As Boolean Implements IProductRateCode.IncludeInAuditFlag
      Get
        Return CBool(Getter("IncludeInAuditFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("IncludeInAuditFlag", Value)
      End Set
    End Property

    Public Overridable Property UseAdvertisingScheduleFlag() As Boolean Implements IProductRateCode.UseAdvertisingScheduleFlag
      Get
        Return CBool(Getter("UseAdvertisingScheduleFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("UseAdvertisingScheduleFlag", Value)
      End Set
    End Property

    Public Overridable Property SalesCommissionPercent() As Decimal Implements IProductRateCode.SalesCommissionPercent
      Get
        Return CDec(Getter("SalesCommissionPercent"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("SalesCommissionPercent", Value)
      End Set
    End Property

    Public Overridable Property PercentFeeFlag() As Boolean Implements IProductRateCode.PercentFeeFlag
      Get
        Return CBool(Getter("PercentFeeFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("PercentFeeFlag", Value)
      End Set
    End Property

    Public Overridable Property AdvertisingFulfillsFrequencyFlag() As Boolean Implements IProductRateCode.AdvertisingFulfillsFrequencyFlag
      Get
        Return CBool(Getter("AdvertisingFulfillsFrequencyFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("AdvertisingFulfillsFrequencyFlag", Value)
      End Set
    End Property

    Public Overridable Property CreditsAdvertisingEarnedPageFlag() As Boolean Implements IProductRateCode.CreditsAdvertisingEarnedPageFlag
      Get
        Return CBool(Getter("CreditsAdvertisingEarnedPageFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("CreditsAdvertisingEarnedPageFlag", Value)
      End Set
    End Property

    Public Overridable Property AuditTypeCode() As ICode Implements IProductRateCode.AuditTypeCode
      Get
        Return CType(Getter("AuditTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("AuditTypeCode", Value)
      End Set
    End Property

    Public Property AuditTypeCodeString() As String Implements IProductRateCode.AuditTypeCodeString
      Get
        Return CStr(Getter("AuditTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' Converts the text through the list of the AuditTypeCode currently held, so that code
        ' must be set first.
        AuditTypeCode = AuditTypeCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Read-only parent product, fetched by Getter; it is separate from ProductId, which holds only
    ''' the numeric key.
    ''' </summary>
    Public Overridable ReadOnly Property Product() As IProduct Implements IProductRateCode.Product
      Get
        Return CType(Getter("Product"), IProduct)
      End Get
    End Property

    ''' <summary>
    ''' check condition valid RateStructure ,does't have response of any mailing ,fundraising .
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property IsRateStructureValid() As Boolean Implements IProductRateCode.IsRateStructureValid
      Get
        ' Returns the stored flag without evaluating anything, so its value is only as current as
        ' the last assignment made elsewhere in the assembly.
        Return _IsRateStructureValid
      End Get
    End Property

    Public Overridable Property RateStructure() As ICode Implements IProductRateCode.RateStructure
      Get
        Return CType(Getter("RateStructure"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("RateStructure", Value)
      End Set
    End Property

    Public Property RateStructureString() As String Implements IProductRateCode.RateStructureString
      Get
        Return CStr(Getter("RateStructure", True))
      End Get
      Set(ByVal Value As String)
        ' Same lookup pattern as the other String setters, written with an explicit Me. It needs a
        ' non-Nothing RateStructure.
        Me.RateStructure = Me.RateStructure.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property RenewAsRateStructure() As ICode Implements IProductRateCode.RenewAsRateStructure
      Get
        Return CType(Getter("RenewAsRateStructure"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("RenewAsRateStructure", Value)
      End Set
    End Property

    Public Property RenewAsRateStructureString() As String Implements IProductRateCode.RenewAsRateStructureString
      Get
        Return CStr(Getter("RenewAsRateStructure", True))
      End Get
      Set(ByVal Value As String)
        ' Converts the text through the list of the RenewAsRateStructure currently held.
        RenewAsRateStructure = RenewAsRateStructure.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Unlike most properties here, this one reads and writes a plain field, so it does not appear
    ''' in the descriptor order built by PropertyDescriptors.
    ''' </summary>
    Public Overridable Property RateCodeList() As ICodeList Implements IProductRateCode.RateCodeList
      Get
        Return _RateCodeList
      End Get
      Set(ByVal Value As ICodeList)
        _RateCodeList = Value
      End Set
    End Property

    ''' <summary>
    ''' Check whether this RateCode has any Active orders.
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property IsOrderExistsForRate() As Boolean Implements IProductRateCode.IsOrderExistsForRate
      Get
        ' Returns the cached field without running any query. The Orders collection below is
        ' separate and is not consulted.
        Return _IsOrderExistsForRate
      End Get
    End Property

    Public Overridable ReadOnly Property Orders() As IOrderDetails Implements IProductRateCode.Orders
      Get
        ' Read-only order detail collection obtained through Getter; IsOrderExistsForRate does not
        ' read it.
        Return CType(Getter("Orders"), IOrderDetails)
      End Get
    End Property

    ''' <summary>
    ''' Check whether this RateCode has Active cancellation fees.
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property IsCancellationFeeExists() As Boolean Implements IProductRateCode.IsCancellationFeeExists
      Get
        ' Returns the stored flag only. The CancelFees collection is not inspected to produce it.
        Return _IsCancellationFeeExists
      End Get
    End Property

    ''' <summary>
    ''' The name is spelled ComponetPackageId here and in the descriptor list, and the field key
    ''' passed to Getter and Setter uses that same spelling.
    ''' </summary>
    Public Overridable Property ComponetPackageId() As Long Implements IProductRateCode.ComponetPackageId
      Get
        Return CLng(Getter("ComponetPackageId"))
      End Get
      Set(ByVal Value As Long)
        Setter("ComponetPackageId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stores the package object in a field only. Setting it does not update ComponetPackageId, and
    ''' setting ComponetPackageId does not refresh this object.
    ''' </summary>
    Public Overridable Property ComponentPackage() As IProduct Implements IProductRateCode.ComponentPackage
      Get
        Return _ComponentPackage
      End Get
      Set(ByVal Value As IProduct)
        _ComponentPackage = Value
      End Set
    End Property

    Public Overridable Property AgencyCommissionPercent() As Decimal Implements IProductRateCode.AgencyCommissionPercent
      Get
        Return CDec(Getter("AgencyCommissionPercent"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("AgencyCommissionPercent", Value)
      End Set
    End Property

    Public Overridable Property PremiumTypeCode() As ICode Implements IProductRateCode.PremiumTypeCode
      Get
        Return CType(Getter("PremiumTypeCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("PremiumTypeCode", Value)
      End Set
    End Property

    Public Property PremiumTypeCodeString() As String Implements IProductRateCode.PremiumTypeCodeString
      Get
        Return CStr(Getter("PremiumTypeCode", True))
      End Get
      Set(ByVal Value As String)
        ' Converts the text through the list of the PremiumTypeCode currently held, then stores it
        ' through the ICode setter.
        PremiumTypeCode = PremiumTypeCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Property that will formate the RateCode_Description corresponding to RateCode
    ''' </summary>
    ''' <returns></returns>
    Public Overridable ReadOnly Property RateCodeDescriptionDisplay() As String Implements IProductRateCode.RateCodeDescriptionDisplay
      Get
        ' Returns whatever text was last assigned to the field; no formatting happens in this
        ' getter.
        Return _RateCodeDescriptionDisplay
      End Get
    End Property

    Public Overridable ReadOnly Property RateCodeDisplayList() As ICodeList Implements IProductRateCode.RateCodeDisplayList
      Get
        Return _RateCodeDisplayList
      End Get
    End Property

    '''<summary>
    ''' <para>The SubSystemBasedPayFrequencyCode List Property will filter the list of values based on the Subsystem property</para>
    ''' </summary>
    Public Overridable ReadOnly Property SubsystemBasedPayFrequencyCode() As ICodeList Implements IProductRateCode.SubsystemBasedPayFrequencyCode
      Get
        ' Returns the field as assigned; this getter does not read Subsystem and does no
        ' filtering.
        Return _SubsystemBasedPayFrequencyCode
      End Get
    End Property

    Public Overridable ReadOnly Property Subsystem() As String Implements IProductRateCode.Subsystem
      Get
        Return _Subsystem
      End Get
    End Property

    Public Overridable Property DefaultForeignShipViaCode() As ICode Implements IProductRateCode.DefaultForeignShipViaCode
      Get
        Return CType(Getter("DefaultForeignShipViaCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("DefaultForeignShipViaCode", Value)
      End Set
    End Property

    Public Property DefaultForeignShipViaCodeString() As String Implements IProductRateCode.DefaultForeignShipViaCodeString
      Get
        Return CStr(Getter("DefaultForeignShipViaCode", True))
      End Get
      Set(ByVal Value As String)
        ' Needs a current DefaultForeignShipViaCode to reach the list used to convert the text.
        DefaultForeignShipViaCode = DefaultForeignShipViaCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' Overridable so a derived type can supply the behavior; in this class every call throws,
    ''' whatever arguments are passed.
    ''' </summary>
    Public Overridable Function CreateMemberSubscription(ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional ByVal IncludeAssociates As Boolean = False) As IMembershipRateSubscription Implements IProductRateCode.CreateMemberSubscription
      Throw New NotImplementedException(" CreateMemberSubscription is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Also Overridable and throws on every call, so property-change propagation only works in a
    ''' type that overrides it.
    ''' </summary>
    Public Overridable Sub OnProductPropertyChange(ByVal PropertyName As String) Implements IProductRateCode.OnProductPropertyChange
      Throw New NotImplementedException(" OnProductPropertyChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Builds the descriptor collection used for data binding, with the listed properties in a
    ''' fixed order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes() As Attribute
      Dim properties As PropertyDescriptorCollection
      ' Declared with upper bound 37, so the array has 38 slots, indexes 0 to 37, one for each
      ' name assigned below.
      Dim sortNames(37) As String
      ' A one-element array that holds the single filter attribute set at the end.
      attributes = New Attribute(0) {}
      ' Names must match the property names exactly; a misspelled entry just fails to match and
      ' does not raise an error.
      sortNames(0) = "ProductId"
      sortNames(1) = "RateCode"
      sortNames(2) = "Description"
      sortNames(3) = "SortOrder"
      sortNames(4) = "NumberOfUnits"
      sortNames(5) = "ShortPayProcCode"
      sortNames(6) = "RenewAsProductCode"
      sortNames(7) = "RenewAsRateCode"
      sortNames(8) = "ActiveFlag"
      sortNames(9) = "EcommerceFlag"
      sortNames(10) = "DefaultShipViaCode"
      sortNames(11) = "GraceUnits"
      sortNames(12) = "AgencyDiscountPct"
      sortNames(13) = "WaiveShippingFlag"
      sortNames(14) = "BackIssuesFlag"
      sortNames(15) = "ProrateAmountFlag"
      sortNames(16) = "DefaultRateFlag"
      sortNames(17) = "PayFrequencyCode"
      sortNames(18) = "DefaultRateWebFlag"
      sortNames(19) = "AddedBy"
      sortNames(20) = "AddedOn"
      sortNames(21) = "ChangedBy"
      sortNames(22) = "ChangedOn"
      sortNames(23) = "ConcurrencyId"
      sortNames(24) = "MaxBadges"
      sortNames(25) = "IncludeInAuditFlag"
      sortNames(26) = "UseAdvertisingScheduleFlag"
      sortNames(27) = "SalesCommissionPercent"
      sortNames(28) = "PercentFeeFlag"
      sortNames(29) = "AdvertisingFulfillsFrequencyFlag"
      sortNames(30) = "CreditsAdvertisingEarnedPageFlag"
      sortNames(31) = "AuditTypeCode"
      sortNames(32) = "RateStructure"
      sortNames(33) = "RenewAsRateStructure"
      sortNames(34) = "ComponetPackageId"
      sortNames(35) = "AgencyCommissionPercent"
      sortNames(36) = "PremiumTypeCode"
      sortNames(37) = "DefaultForeignShipViaCode"
      ' Only properties carrying Bindable(True) pass this filter, so a property can be left out of
      ' the result even if its name is in the list.
      attributes(0) = New BindableAttribute(True)
      ' Reads properties from the type that App maps to IProductRateCode rather than from
      ' GetType(ProductRateCode), so a derived API type's properties are the ones described.
      properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductRateCode)), attributes)
      ' PropertyDescriptorCollection.Sort with a name array puts matching properties first in
      ' array order, starting with ProductId. Any bindable property not named, such as one added
      ' later, follows in alphabetical order.
      Return properties.Sort(sortNames)
    End Function

  End Class

End Namespace
