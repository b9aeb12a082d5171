' The class is one shopping cart line item built on BusinessObject, and because the directive
' condition is the constant True, everything between #If True Then and #End If is always compiled.
' Every property comes from one of two sources: a value held by the base object under a string key
' through Getter and Setter, or a Friend field on this class that only code in the same assembly
' can fill. Each constructor only forwards its arguments to the matching base constructor, so any
' row, schema or serialized data reaches the base alone. The Shared PropertyDescriptors function
' needs no instance. It asks App for the type registered for IWebShoppingCartItem, gets that
' type's properties filtered by one Bindable attribute, and returns them in a fixed name order. No
' call order is required beyond constructing the object before using its instance properties.
#If True Then
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.Shared
Imports System.Runtime.Serialization
Namespace WebInfo
  ''' <summary>
  ''' Business object for one shopping cart item. Most properties read and write named fields
  ''' through the base object's Getter and Setter. The rest are served from the Friend fields below.
  ''' The key passed to Getter and Setter is a string literal, not NameOf, so renaming a property
  ''' does not change the field it reads or writes.
  ''' </summary>
  <Description("Web Shopping Cart Item"), Serializable()> Public Class WebShoppingCartItem
    Inherits BusinessObject
    Implements IWebShoppingCartItem
    ''' <summary>
    ''' These Friend fields never pass through Getter or Setter in this class, and nothing in this
    ''' class assigns most of them. String fields start as String.Empty, so their properties return
    ''' "" rather than Nothing until filled. Numeric fields start at 0 and Boolean fields at False.
    ''' </summary>
    Friend _ParentProduct As String = String.Empty
    ''' <summary>
    ''' Because the property over this field is ReadOnly, only code with Friend access can change
    ''' what ProductCode returns. The same holds for each read-only property served from these
    ''' fields.
    ''' </summary>
    Friend _ProductCode As String = String.Empty
    Friend _ShortName As String = String.Empty
    Friend _LongName As String = String.Empty
    Friend _ProductTypeCode As String = String.Empty
    ''' <summary>
    ''' A Decimal that starts at 0, so ListPrice returns 0 both before the field is filled and when
    ''' the price really is zero. Callers cannot tell the two apart from this value alone.
    ''' </summary>
    Friend _ListPrice As Decimal
    Friend _MemberPrice As Decimal
    ''' <summary>
    ''' _YourPrice, like _ListPrice and _MemberPrice, is filled only by code outside this class.
    ''' </summary>
    Friend _YourPrice As Decimal
    ''' <summary>
    ''' _CurrencyCode is independent of PreferredCurrency, which lives in base storage. Setting
    ''' either one leaves the other unchanged.
    ''' </summary>
    Friend _CurrencyCode As String = String.Empty
    Friend _CurrencyLockCode As String = String.Empty
    ''' <summary>
    ''' _MaxBadges and _MaxTickets start at 0, so an unfilled item reports a limit of zero rather
    ''' than no limit.
    ''' </summary>
    Friend _MaxBadges As Integer
    Friend _MaxTickets As Integer
    ''' <summary>
    ''' _DirectPriceUpdateFlag and _MembersOnlyFlag default to False until assembly code sets them.
    ''' </summary>
    Friend _DirectPriceUpdateFlag As Boolean
    Friend _MembersOnlyFlag As Boolean
    Friend _ShoppingCartTag As String = String.Empty
    ''' <summary>
    ''' _InvCountAvailable, _MTGAvailableCount and _MTGWaitListAvailableCount are separate Integer
    ''' counts. Nothing in this class decrements them when Quantity changes.
    ''' </summary>
    Friend _InvCountAvailable As Integer
    Friend _MTGAvailableCount As Integer
    Friend _MTGWaitListAvailableCount As Integer
    Friend _RateCodeDescr As String = String.Empty
    Friend _RateStructureDescr As String = String.Empty
    ''' <summary>
    ''' _UmbrellaOption1 and _UmbrellaOption2 are two of the four fields that a public setter in
    ''' this class writes directly.
    ''' </summary>
    Friend _UmbrellaOption1 As String = String.Empty
    Friend _UmbrellaOption2 As String = String.Empty
    Friend _PreferredCurrencySymbol As String = String.Empty
    ''' <summary>
    ''' _TotalOfYourPrice is a stored Decimal, not a computed one. If YourPrice is 12.50 and
    ''' Quantity is 4, this field still reads 0 unless other code has set it to 50.
    ''' </summary>
    Friend _TotalOfYourPrice As Decimal
    ''' <summary>
    ''' _ProductURL is written through the public ProductURL setter, so outside callers can replace
    ''' it, unlike most of these fields.
    ''' </summary>
    Friend _ProductURL As String = String.Empty
    ''' <summary>
    ''' _ShippableFlag is written by the public ShippableFlag setter. _EligibleForFreeShipping
    ''' further down has no public setter.
    ''' </summary>
    Friend _ShippableFlag As Boolean
    Friend _FacilityMCID As String = String.Empty
    ''' <summary>
    ''' _FacilitySCId is an Integer and _FacilityMCID is a String. They are separate fields, and
    ''' neither is checked against the other here.
    ''' </summary>
    Friend _FacilitySCId As Integer
    Friend _FaciltiyName As String = String.Empty
    ''' <summary>
    ''' _MeetingBadgeConfigId is a Long that starts at 0.
    ''' </summary>
    Friend _MeetingBadgeConfigId As Long
    Friend _SessionRoom As String = String.Empty
    Friend _CECreditType As String = String.Empty
    ''' <summary>
    ''' _CECredits is a Decimal, so it can hold fractional amounts such as 1.5. _CECreditType is a
    ''' separate String.
    ''' </summary>
    Friend _CECredits As Decimal
    ''' <summary>
    ''' Defaults to False. Only Friend-level code can make EligibleForFreeShipping return True.
    ''' </summary>
    Friend _EligibleForFreeShipping As Boolean

    ''' <summary>
    ''' Relies on the implicit call to the base parameterless constructor. The Friend fields keep
    ''' their defaults.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Forwards the owning collection to the base constructor and records nothing of it on this
    ''' class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' The base constructor runs before any Friend field initializer, and then the fields take
      ' their declared defaults.
      MyBase.New(Container)
    End Sub
    ''' <summary>
    ''' Passes the row straight to the base constructor. Nothing here copies row values into the
    ''' Friend fields, so they keep their defaults.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Builds the item from a schema through the base class alone. The Friend fields start at their
    ''' defaults here as well.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      ' The schema is passed through unchanged and nothing in this class keeps a reference to it.
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Hands the serialized state to the base constructor with the same signature. A formatter
    ''' rebuilding an object that controls its own serialization looks for a constructor of exactly
    ''' this (SerializationInfo, StreamingContext) form.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Only the base constructor reads info. Nothing in this constructor copies serialized values
      ' into the Friend fields.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports WebShoppingCartItems as the collection type for this item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' The full qualification selects the type in CALNENIX.API.Generated.WebInfo whatever the
        ' imported namespaces expose under the same name. A new Type object is not built on each
        ' call, because GetType yields the one runtime type.
        Return GetType(CALNENIX.API.Generated.WebInfo.WebShoppingCartItems)
      End Get
    End Property

    ''' <summary>
    ''' The key string matches the property name. A Long result is whatever Getter holds for
    ''' "WebShoppingCartItemId", converted to Long on return.
    ''' </summary>
    Public Overridable Property WebShoppingCartItemId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.WebShoppingCartItemId
      Get
        ' Reads the value stored under "WebShoppingCartItemId". The key is a literal, so it stays
        ' the same if this property is renamed.
        Return Getter("WebShoppingCartItemId")
      End Get
      Set(ByVal Value As Long)
        ' Writes under the same literal that the getter reads. Both strings must change together,
        ' or a value that is set will not be read back.
        Setter("WebShoppingCartItemId", Value)
      End Set
    End Property
    ''' <summary>
    ''' RelatedWebShoppingCartItemId is a separate key from WebShoppingCartItemId. This class does
    ''' not compare the two values.
    ''' </summary>
    Public Overridable Property RelatedWebShoppingCartItemId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RelatedWebShoppingCartItemId
      Get
        Return Getter("RelatedWebShoppingCartItemId")
      End Get
      Set(ByVal Value As Long)
        ' Stores the Long as given, and 0 is passed on like any other value.
        Setter("RelatedWebShoppingCartItemId", Value)
      End Set
    End Property
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are separate string keys. Setting one does not clear
    ''' or check the other.
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    ''' <summary>
    ''' ProductId, UmbrellaOptionProductId and ComponentProductId are three independent Long keys.
    ''' No code here links one to another.
    ''' </summary>
    Public Overridable Property ProductId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ProductId
      Get
        Return Getter("ProductId")
      End Get
      Set(ByVal Value As Long)
        ' Stores the product id without looking up product details. ProductCode, ShortName and the
        ' prices come from Friend fields and do not follow this value.
        Setter("ProductId", Value)
      End Set
    End Property
    Public Overridable Property UmbrellaOptionProductId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.UmbrellaOptionProductId
      Get
        Return Getter("UmbrellaOptionProductId")
      End Get
      Set(ByVal Value As Long)
        Setter("UmbrellaOptionProductId", Value)
      End Set
    End Property
    Public Overridable Property ComponentProductId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ComponentProductId
      Get
        Return Getter("ComponentProductId")
      End Get
      Set(ByVal Value As Long)
        Setter("ComponentProductId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Amount can be set, unlike the price properties that return Friend fields.
    ''' </summary>
    Public Overridable Property Amount As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.Amount
      Get
        Return Getter("Amount")
      End Get
      Set(ByVal Value As Decimal)
        ' The Decimal is stored as passed. This class applies no rounding or sign check.
        Setter("Amount", Value)
      End Set
    End Property
    ''' <summary>
    ''' The rate code is held in base storage, while RateCodeDescr is a Friend field. Setting
    ''' RateCode leaves that description as it was.
    ''' </summary>
    Public Overridable Property RateCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RateCode
      Get
        Return Getter("RateCode")
      End Get
      Set(ByVal Value As String)
        Setter("RateCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' RateStructure and RateStructureDescr follow the same split as RateCode and RateCodeDescr,
    ''' one stored through Setter and one served from a field.
    ''' </summary>
    Public Overridable Property RateStructure As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RateStructure
      Get
        Return Getter("RateStructure")
      End Get
      Set(ByVal Value As String)
        Setter("RateStructure", Value)
      End Set
    End Property
    ''' <summary>
    ''' Quantity goes through Getter and Setter, and nothing here ties it to the stock counts or to
    ''' TotalOfYourPrice.
    ''' </summary>
    Public Overridable Property Quantity As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.Quantity
      Get
        Return Getter("Quantity")
      End Get
      Set(ByVal Value As Integer)
        ' No range check in this class, so 0 or a negative number reaches Setter unchanged.
        Setter("Quantity", Value)
      End Set
    End Property
    ''' <summary>
    ''' AnonymousUserId is its own key, separate from the MasterCustomerId and SubCustomerId pair.
    ''' </summary>
    Public Overridable Property AnonymousUserId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AnonymousUserId
      Get
        Return Getter("AnonymousUserId")
      End Get
      Set(ByVal Value As String)
        Setter("AnonymousUserId", Value)
      End Set
    End Property
    ''' <summary>
    ''' MasterCustomerId is a String and SubCustomerId an Integer, stored under separate keys.
    ''' Setting one leaves the other as it was.
    ''' </summary>
    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property
    Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property
    ''' <summary>
    ''' The shipping pair ShipMasterCustomerId and ShipSubCustomerId uses keys separate from
    ''' MasterCustomerId and SubCustomerId. Nothing here copies the buyer into the ship-to values.
    ''' </summary>
    Public Overridable Property ShipMasterCustomerId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShipMasterCustomerId
      Get
        Return Getter("ShipMasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("ShipMasterCustomerId", Value)
      End Set
    End Property
    Public Overridable Property ShipSubCustomerId As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShipSubCustomerId
      Get
        Return Getter("ShipSubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("ShipSubCustomerId", Value)
      End Set
    End Property
    ''' <summary>
    ''' OrderNumber is a String and OrderLineNumber an Integer, each under its own key.
    ''' </summary>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.OrderNumber
      Get
        Return Getter("OrderNumber")
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property
    Public Overridable Property OrderLineNumber As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.OrderLineNumber
      Get
        Return Getter("OrderLineNumber")
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property
    ''' <summary>
    ''' MarketCode, PayFrequencyCode and DeliveryMethodCode are plain string keys. No lookup or
    ''' validation of the codes happens here.
    ''' </summary>
    Public Overridable Property MarketCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MarketCode
      Get
        Return Getter("MarketCode")
      End Get
      Set(ByVal Value As String)
        Setter("MarketCode", Value)
      End Set
    End Property
    Public Overridable Property PayFrequencyCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.PayFrequencyCode
      Get
        Return Getter("PayFrequencyCode")
      End Get
      Set(ByVal Value As String)
        Setter("PayFrequencyCode", Value)
      End Set
    End Property
    Public Overridable Property DeliveryMethodCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.DeliveryMethodCode
      Get
        Return Getter("DeliveryMethodCode")
      End Get
      Set(ByVal Value As String)
        Setter("DeliveryMethodCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Each flag here returns whatever is stored under its key, converted to Boolean on return.
    ''' </summary>
    Public Overridable Property OptedOutFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.OptedOutFlag
      Get
        Return Getter("OptedOutFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("OptedOutFlag", Value)
      End Set
    End Property
    Public Overridable Property AlwaysRenewFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AlwaysRenewFlag
      Get
        Return Getter("AlwaysRenewFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("AlwaysRenewFlag", Value)
      End Set
    End Property
    Public Overridable Property HasValidScheduledPriceFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.HasValidScheduledPriceFlag
      Get
        Return Getter("HasValidScheduledPriceFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("HasValidScheduledPriceFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' WishListFlag and AddToOrderFlag are independent keys. This class does not stop both from
    ''' being True at once.
    ''' </summary>
    Public Overridable Property WishListFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.WishListFlag
      Get
        Return Getter("WishListFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("WishListFlag", Value)
      End Set
    End Property
    Public Overridable Property AddToOrderFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AddToOrderFlag
      Get
        Return Getter("AddToOrderFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("AddToOrderFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency values have no setter in this class. They are read through Getter
    ''' only and are included in the PropertyDescriptors order.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property
    ''' <summary>
    ''' AddedOn returns the stored value converted to Date. There is no setter, so this class never
    ''' writes it.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property
    ''' <summary>
    ''' ConcurrencyId is read-only here, so callers can read the stored value but cannot replace it
    ''' through this property.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property
    ''' <summary>
    ''' Returns the field and does not look up any product. The value is whatever assembly code last
    ''' assigned.
    ''' </summary>
    Public Overridable ReadOnly Property ParentProduct As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ParentProduct
      Get
        Return _ParentProduct
      End Get
    End Property
    Public Overridable ReadOnly Property ProductCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ProductCode
      Get
        Return _ProductCode
      End Get
    End Property
    ''' <summary>
    ''' ShortName and LongName are separate fields. Neither falls back to the other when it is
    ''' empty.
    ''' </summary>
    Public Overridable ReadOnly Property ShortName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShortName
      Get
        Return _ShortName
      End Get
    End Property
    Public Overridable ReadOnly Property LongName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.LongName
      Get
        Return _LongName
      End Get
    End Property
    ''' <summary>
    ''' ProductTypeCode is served from a field and is not in the PropertyDescriptors order.
    ''' </summary>
    Public Overridable ReadOnly Property ProductTypeCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ProductTypeCode
      Get
        Return _ProductTypeCode
      End Get
    End Property
    Public Overridable ReadOnly Property ListPrice As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ListPrice
      Get
        Return _ListPrice
      End Get
    End Property
    ''' <summary>
    ''' Returns _MemberPrice as stored. This class does not compare it with ListPrice.
    ''' </summary>
    Public Overridable ReadOnly Property MemberPrice As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MemberPrice
      Get
        Return _MemberPrice
      End Get
    End Property
    ''' <summary>
    ''' YourPrice, ListPrice and MemberPrice each return their own field. No code here derives one
    ''' from another or from Amount.
    ''' </summary>
    Public Overridable ReadOnly Property YourPrice As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.YourPrice
      Get
        Return _YourPrice
      End Get
    End Property
    Public Overridable ReadOnly Property CurrencyCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CurrencyCode
      Get
        Return _CurrencyCode
      End Get
    End Property
    ''' <summary>
    ''' CurrencyLockCode and CurrencyCode are independent fields. Neither is set from the other
    ''' here.
    ''' </summary>
    Public Overridable ReadOnly Property CurrencyLockCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CurrencyLockCode
      Get
        Return _CurrencyLockCode
      End Get
    End Property
    Public Overridable ReadOnly Property MaxBadges As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MaxBadges
      Get
        Return _MaxBadges
      End Get
    End Property
    ''' <summary>
    ''' Returns 0 until assembly code sets _MaxTickets.
    ''' </summary>
    Public Overridable ReadOnly Property MaxTickets As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MaxTickets
      Get
        Return _MaxTickets
      End Get
    End Property
    Public Overridable ReadOnly Property DirectPriceUpdateFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.DirectPriceUpdateFlag
      Get
        Return _DirectPriceUpdateFlag
      End Get
    End Property
    ''' <summary>
    ''' MembersOnlyFlag reads only its field. No code here checks it against the customer
    ''' properties.
    ''' </summary>
    Public Overridable ReadOnly Property MembersOnlyFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MembersOnlyFlag
      Get
        Return _MembersOnlyFlag
      End Get
    End Property
    ''' <summary>
    ''' LabelName returns to Getter and Setter storage and appears in the descriptor order at index
    ''' 31.
    ''' </summary>
    Public Overridable Property LabelName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.LabelName
      Get
        Return Getter("LabelName")
      End Get
      Set(ByVal Value As String)
        Setter("LabelName", Value)
      End Set
    End Property
    ''' <summary>
    ''' ShipLabelName is a separate key from LabelName, so setting one leaves the other as it was.
    ''' </summary>
    Public Overridable Property ShipLabelName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShipLabelName
      Get
        Return Getter("ShipLabelName")
      End Get
      Set(ByVal Value As String)
        Setter("ShipLabelName", Value)
      End Set
    End Property
    ''' <summary>
    ''' A single String. Any list it may hold is not split or parsed in this class.
    ''' </summary>
    Public Overridable Property QualifiedRateStructures As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.QualifiedRateStructures
      Get
        Return Getter("QualifiedRateStructures")
      End Get
      Set(ByVal Value As String)
        Setter("QualifiedRateStructures", Value)
      End Set
    End Property
    ''' <summary>
    ''' SegmentRuleCode, the two SegmentQualifier keys and SegmentName are four independent strings.
    ''' </summary>
    Public Overridable Property SegmentRuleCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SegmentRuleCode
      Get
        Return Getter("SegmentRuleCode")
      End Get
      Set(ByVal Value As String)
        Setter("SegmentRuleCode", Value)
      End Set
    End Property
    Public Overridable Property SegmentQualifier1 As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SegmentQualifier1
      Get
        Return Getter("SegmentQualifier1")
      End Get
      Set(ByVal Value As String)
        Setter("SegmentQualifier1", Value)
      End Set
    End Property
    Public Overridable Property SegmentQualifier2 As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SegmentQualifier2
      Get
        Return Getter("SegmentQualifier2")
      End Get
      Set(ByVal Value As String)
        Setter("SegmentQualifier2", Value)
      End Set
    End Property
    Public Overridable Property SegmentName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SegmentName
      Get
        Return Getter("SegmentName")
      End Get
      Set(ByVal Value As String)
        Setter("SegmentName", Value)
      End Set
    End Property
    ''' <summary>
    ''' This read-only collection comes back from Getter typed as ICustomers. It is not named in the
    ''' PropertyDescriptors order, and neither are ShipCustomerInfos, ShoppingCartBadges or
    ''' CartItemQuestionnaires.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfos As ICustomers Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CustomerInfos
      Get
        ' There is no setter, so the collection instance cannot be replaced through this property.
        ' If the stored value does not implement ICustomers, the conversion on return throws
        ' InvalidCastException.
        Return Getter("CustomerInfos")
      End Get
    End Property
    ''' <summary>
    ''' Uses its own key, "ShipCustomerInfos", and so can differ from CustomerInfos.
    ''' </summary>
    Public Overridable ReadOnly Property ShipCustomerInfos As ICustomers Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShipCustomerInfos
      Get
        Return Getter("ShipCustomerInfos")
      End Get
    End Property
    ''' <summary>
    ''' DCDFileName, DCDFileTitle and DCDFileId are stored under separate keys. Setting the id does
    ''' not fill the name or title.
    ''' </summary>
    Public Overridable Property DCDFileName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.DCDFileName
      Get
        Return Getter("DCDFileName")
      End Get
      Set(ByVal Value As String)
        Setter("DCDFileName", Value)
      End Set
    End Property
    Public Overridable Property DCDFileTitle As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.DCDFileTitle
      Get
        Return Getter("DCDFileTitle")
      End Get
      Set(ByVal Value As String)
        Setter("DCDFileTitle", Value)
      End Set
    End Property
    Public Overridable Property DCDFileId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.DCDFileId
      Get
        Return Getter("DCDFileId")
      End Get
      Set(ByVal Value As Long)
        Setter("DCDFileId", Value)
      End Set
    End Property
    ''' <summary>
    ''' ShoppingCartTag is read-only and served from its field. Outside the assembly it cannot be
    ''' set.
    ''' </summary>
    Public Overridable ReadOnly Property ShoppingCartTag As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShoppingCartTag
      Get
        Return _ShoppingCartTag
      End Get
    End Property
    ''' <summary>
    ''' Returns the stored count as is, and it does not change when Quantity changes.
    ''' </summary>
    Public Overridable ReadOnly Property InvCountAvailable As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.InvCountAvailable
      Get
        Return _InvCountAvailable
      End Get
    End Property
    Public Overridable ReadOnly Property MTGAvailableCount As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MTGAvailableCount
      Get
        Return _MTGAvailableCount
      End Get
    End Property
    ''' <summary>
    ''' MTGWaitListAvailableCount and MTGAvailableCount come from two fields and are not summed or
    ''' compared here.
    ''' </summary>
    Public Overridable ReadOnly Property MTGWaitListAvailableCount As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MTGWaitListAvailableCount
      Get
        Return _MTGWaitListAvailableCount
      End Get
    End Property
    Public Overridable ReadOnly Property RateCodeDescr As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RateCodeDescr
      Get
        Return _RateCodeDescr
      End Get
    End Property
    Public Overridable ReadOnly Property RateStructureDescr As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RateStructureDescr
      Get
        Return _RateStructureDescr
      End Get
    End Property
    ''' <summary>
    ''' The setter writes _UmbrellaOption1 directly instead of calling Setter, so the value does not
    ''' pass through the base object's field storage. UmbrellaOption2, ProductURL and ShippableFlag
    ''' follow the same pattern.
    ''' </summary>
    Public Overridable Property UmbrellaOption1 As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.UmbrellaOption1
      Get
        Return _UmbrellaOption1
      End Get
      Set(ByVal Value As String)
        ' A Nothing value is stored as Nothing, so after such a set the getter no longer returns
        ' the "" default.
        _UmbrellaOption1 = Value
      End Set
    End Property
    Public Overridable Property UmbrellaOption2 As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.UmbrellaOption2
      Get
        Return _UmbrellaOption2
      End Get
      Set(ByVal Value As String)
        ' Same direct assignment as UmbrellaOption1. Nothing passed in replaces the "" default.
        _UmbrellaOption2 = Value
      End Set
    End Property
    Public Overridable Property PreferredCurrency As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.PreferredCurrency
      Get
        ' PreferredCurrency is stored through Getter and Setter, while CurrencyCode and
        ' PreferredCurrencySymbol are fields.
        Return Getter("PreferredCurrency")
      End Get
      Set(ByVal Value As String)
        Setter("PreferredCurrency", Value)
      End Set
    End Property
    ''' <summary>
    ''' Served from a field, while PreferredCurrency is stored through Setter. Setting
    ''' PreferredCurrency does not change this symbol anywhere in this class.
    ''' </summary>
    Public Overridable ReadOnly Property PreferredCurrencySymbol As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.PreferredCurrencySymbol
      Get
        Return _PreferredCurrencySymbol
      End Get
    End Property
    ''' <summary>
    ''' Subsystem is a plain string key and is listed at index 42 in the descriptor order.
    ''' </summary>
    Public Overridable Property Subsystem As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.Subsystem
      Get
        Return Getter("Subsystem")
      End Get
      Set(ByVal Value As String)
        Setter("Subsystem", Value)
      End Set
    End Property
    ''' <summary>
    ''' Read-only, and the stored value is returned typed as IWebShoppingCartItemBadges. It is one
    ''' of the collections left out of PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property ShoppingCartBadges As IWebShoppingCartItemBadges Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShoppingCartBadges
      Get
        Return Getter("ShoppingCartBadges")
      End Get
    End Property
    ''' <summary>
    ''' WorkflowId and WorkflowName are separate keys. Setting the id does not look up the name.
    ''' </summary>
    Public Overridable Property WorkflowId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.WorkflowId
      Get
        Return Getter("WorkflowId")
      End Get
      Set(ByVal Value As String)
        Setter("WorkflowId", Value)
      End Set
    End Property
    Public Overridable Property WorkflowName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.WorkflowName
      Get
        Return Getter("WorkflowName")
      End Get
      Set(ByVal Value As String)
        Setter("WorkflowName", Value)
      End Set
    End Property
    ''' <summary>
    ''' StartDate and EndDate are stored independently. This class does not check that EndDate falls
    ''' on or after StartDate.
    ''' </summary>
    Public Overridable Property StartDate As Date Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.StartDate
      Get
        Return Getter("StartDate")
      End Get
      Set(ByVal Value As Date)
        Setter("StartDate", Value)
      End Set
    End Property
    Public Overridable Property EndDate As Date Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.EndDate
      Get
        Return Getter("EndDate")
      End Get
      Set(ByVal Value As Date)
        Setter("EndDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Read from a field. Nothing in this class recomputes it from YourPrice and Quantity, so
    ''' changing Quantity leaves this total as it was.
    ''' </summary>
    Public Overridable ReadOnly Property TotalOfYourPrice As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.TotalOfYourPrice
      Get
        Return _TotalOfYourPrice
      End Get
    End Property
    Public Overridable Property ProductURL As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ProductURL
      Get
        Return _ProductURL
      End Get
      Set(ByVal Value As String)
        ' The string is stored as given. No format check runs, and Nothing replaces the ""
        ' default.
        _ProductURL = Value
      End Set
    End Property
    ''' <summary>
    ''' Setting this flag writes only _ShippableFlag. EligibleForFreeShipping is a separate field
    ''' that this setter does not touch.
    ''' </summary>
    Public Overridable Property ShippableFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ShippableFlag
      Get
        Return _ShippableFlag
      End Get
      Set(ByVal Value As Boolean)
        ' Writes only the field. Nothing here recomputes TotalOfYourPrice or
        ' EligibleForFreeShipping.
        _ShippableFlag = Value
      End Set
    End Property
    Public Overridable ReadOnly Property FacilityMCID As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.FacilityMCID
      Get
        Return _FacilityMCID
      End Get
    End Property
    ''' <summary>
    ''' FacilitySCId returns 0 until _FacilitySCId is assigned.
    ''' </summary>
    Public Overridable ReadOnly Property FacilitySCId As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.FacilitySCId
      Get
        Return _FacilitySCId
      End Get
    End Property
    ''' <summary>
    ''' Returns _FaciltiyName under the same spelling as the field and the interface member it
    ''' implements.
    ''' </summary>
    Public Overridable ReadOnly Property FaciltiyName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.FaciltiyName
      Get
        Return _FaciltiyName
      End Get
    End Property
    ''' <summary>
    ''' MeetingBadgeConfigId is read-only here, and it is not tied to ShoppingCartBadges by any code
    ''' in this class.
    ''' </summary>
    Public Overridable ReadOnly Property MeetingBadgeConfigId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MeetingBadgeConfigId
      Get
        Return _MeetingBadgeConfigId
      End Get
    End Property
    ''' <summary>
    ''' SessionRoom returns its field as stored.
    ''' </summary>
    Public Overridable ReadOnly Property SessionRoom As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.SessionRoom
      Get
        Return _SessionRoom
      End Get
    End Property
    ''' <summary>
    ''' MbrSubBenefitFlag is Getter-backed and listed at index 47.
    ''' </summary>
    Public Overridable Property MbrSubBenefitFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MbrSubBenefitFlag
      Get
        Return Getter("MbrSubBenefitFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("MbrSubBenefitFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' QuestionnaireWorkflowId is a key separate from WorkflowId. The two are not kept in step.
    ''' </summary>
    Public Overridable Property QuestionnaireWorkflowId As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.QuestionnaireWorkflowId
      Get
        Return Getter("QuestionnaireWorkflowId")
      End Get
      Set(ByVal Value As String)
        Setter("QuestionnaireWorkflowId", Value)
      End Set
    End Property
    Public Overridable ReadOnly Property CECreditType As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CECreditType
      Get
        Return _CECreditType
      End Get
    End Property
    ''' <summary>
    ''' CECredits returns the Decimal field, 0 until set.
    ''' </summary>
    Public Overridable ReadOnly Property CECredits As Decimal Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CECredits
      Get
        Return _CECredits
      End Get
    End Property
    ''' <summary>
    ''' AwardNomineeNominationId is a Long stored through Setter.
    ''' </summary>
    Public Overridable Property AwardNomineeNominationId As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AwardNomineeNominationId
      Get
        Return Getter("AwardNomineeNominationId")
      End Get
      Set(ByVal Value As Long)
        Setter("AwardNomineeNominationId", Value)
      End Set
    End Property
    Public Overridable ReadOnly Property EligibleForFreeShipping As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.EligibleForFreeShipping
      Get
        ' Returns the field without reading ShippableFlag. The two flags can disagree.
        Return _EligibleForFreeShipping

      End Get
    End Property
    ''' <summary>
    ''' AppealCode, PledgePeriods and RecurringGiftFlag are independent keys. No rule here links
    ''' PledgePeriods to RecurringGiftFlag.
    ''' </summary>
    Public Overridable Property AppealCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AppealCode
      Get
        Return Getter("AppealCode")
      End Get
      Set(ByVal Value As String)
        Setter("AppealCode", Value)
      End Set
    End Property
    Public Overridable Property PledgePeriods As Integer Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.PledgePeriods
      Get
        Return Getter("PledgePeriods")
      End Get
      Set(ByVal Value As Integer)
        ' Any Integer is passed through, including 0 or a negative number.
        Setter("PledgePeriods", Value)
      End Set
    End Property
    Public Overridable Property RecurringGiftFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.RecurringGiftFlag
      Get
        Return Getter("RecurringGiftFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("RecurringGiftFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' TributeTypeCode and InTributeToDescription are separate strings. Neither is required when
    ''' the other is set.
    ''' </summary>
    Public Overridable Property TributeTypeCode As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.TributeTypeCode
      Get
        Return Getter("TributeTypeCode")
      End Get
      Set(ByVal Value As String)
        Setter("TributeTypeCode", Value)
      End Set
    End Property
    Public Overridable Property InTributeToDescription As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.InTributeToDescription
      Get
        Return Getter("InTributeToDescription")
      End Get
      Set(ByVal Value As String)
        Setter("InTributeToDescription", Value)
      End Set
    End Property
    ''' <summary>
    ''' ListDonorAs is stored as a plain string under its own key.
    ''' </summary>
    Public Overridable Property ListDonorAs As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.ListDonorAs
      Get
        Return Getter("ListDonorAs")
      End Get
      Set(ByVal Value As String)
        Setter("ListDonorAs", Value)
      End Set
    End Property
    ''' <summary>
    ''' MatchingGiftCompanyName and MatchingGiftEmployeeName are independent keys.
    ''' </summary>
    Public Overridable Property MatchingGiftCompanyName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MatchingGiftCompanyName
      Get
        Return Getter("MatchingGiftCompanyName")
      End Get
      Set(ByVal Value As String)
        Setter("MatchingGiftCompanyName", Value)
      End Set
    End Property
    Public Overridable Property MatchingGiftEmployeeName As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.MatchingGiftEmployeeName
      Get
        Return Getter("MatchingGiftEmployeeName")
      End Get
      Set(ByVal Value As String)
        Setter("MatchingGiftEmployeeName", Value)
      End Set
    End Property
    ''' <summary>
    ''' AnonymousFlag is a Boolean key unrelated to the AnonymousUserId string.
    ''' </summary>
    Public Overridable Property AnonymousFlag As Boolean Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.AnonymousFlag
      Get
        Return Getter("AnonymousFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("AnonymousFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' Read-only and typed as IWebShoppingCartItemQuestionnaires. It is the last property declared
    ''' and is not named in the sort order.
    ''' </summary>
    Public Overridable ReadOnly Property CartItemQuestionnaires As IWebShoppingCartItemQuestionnaires Implements CALNENIX.API.WebInfo.IWebShoppingCartItem.CartItemQuestionnaires
      Get
        Return Getter("CartItemQuestionnaires")
      End Get
    End Property

    ''' <summary>
    ''' Shared and keeps no state; the filter and the order array are rebuilt on every call. The
    ''' order lists every scalar Getter-backed property in declaration order, including the
    ''' read-only audit ones. The Getter-backed collections and everything served from the Friend
    ''' fields are left out.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Declared without bounds, so props is Nothing until the ReDim below gives it one element.
      Dim props() As System.Attribute
      ' Holds the unsorted descriptors fetched below. Only the sorted copy is returned.
      Dim pds As PropertyDescriptorCollection
      ' Sort(58) declares 59 slots, indexes 0 to 58, one for each name assigned below. To add a
      ' property to the order, raise this bound and fill the new slot. A slot left unfilled stays
      ' Nothing inside the array handed to Sort.
      Dim Sort(58) As String

      ' After this ReDim, slot 0 holds Nothing until SetValue fills it further down.
      ReDim props(0)

      ' NameOf yields only the member name, for example "WebShoppingCartItemId", with no interface
      ' prefix. Renaming an interface member updates these strings at compile time, and removing
      ' one stops the build here.
      Sort(0) = NameOf(IWebShoppingCartItem.WebShoppingCartItemId)
      ' Each index is one more than the one before it. Inserting a name in the middle means
      ' shifting every later slot and raising the bound of Sort.
      Sort(1) = NameOf(IWebShoppingCartItem.RelatedWebShoppingCartItemId)
      Sort(2) = NameOf(IWebShoppingCartItem.OrganizationId)
      Sort(3) = NameOf(IWebShoppingCartItem.OrganizationUnitId)
      Sort(4) = NameOf(IWebShoppingCartItem.ProductId)
      Sort(5) = NameOf(IWebShoppingCartItem.UmbrellaOptionProductId)
      Sort(6) = NameOf(IWebShoppingCartItem.ComponentProductId)
      Sort(7) = NameOf(IWebShoppingCartItem.Amount)
      Sort(8) = NameOf(IWebShoppingCartItem.RateCode)
      Sort(9) = NameOf(IWebShoppingCartItem.RateStructure)
      Sort(10) = NameOf(IWebShoppingCartItem.Quantity)
      Sort(11) = NameOf(IWebShoppingCartItem.AnonymousUserId)
      Sort(12) = NameOf(IWebShoppingCartItem.MasterCustomerId)
      Sort(13) = NameOf(IWebShoppingCartItem.SubCustomerId)
      Sort(14) = NameOf(IWebShoppingCartItem.ShipMasterCustomerId)
      Sort(15) = NameOf(IWebShoppingCartItem.ShipSubCustomerId)
      Sort(16) = NameOf(IWebShoppingCartItem.OrderNumber)
      Sort(17) = NameOf(IWebShoppingCartItem.OrderLineNumber)
      Sort(18) = NameOf(IWebShoppingCartItem.MarketCode)
      Sort(19) = NameOf(IWebShoppingCartItem.PayFrequencyCode)
      Sort(20) = NameOf(IWebShoppingCartItem.DeliveryMethodCode)
      Sort(21) = NameOf(IWebShoppingCartItem.OptedOutFlag)
      Sort(22) = NameOf(IWebShoppingCartItem.AlwaysRenewFlag)
      Sort(23) = NameOf(IWebShoppingCartItem.HasValidScheduledPriceFlag)
      Sort(24) = NameOf(IWebShoppingCartItem.WishListFlag)
      Sort(25) = NameOf(IWebShoppingCartItem.AddToOrderFlag)
      ' Indexes 26 to 30 hold the audit properties AddedBy through ConcurrencyId, in the same
      ' order they are declared.
      Sort(26) = NameOf(IWebShoppingCartItem.AddedBy)
      Sort(27) = NameOf(IWebShoppingCartItem.AddedOn)
      Sort(28) = NameOf(IWebShoppingCartItem.ChangedBy)
      Sort(29) = NameOf(IWebShoppingCartItem.ChangedOn)
      Sort(30) = NameOf(IWebShoppingCartItem.ConcurrencyId)
      ' LabelName follows ConcurrencyId because the field-backed properties declared between them,
      ' ParentProduct through MembersOnlyFlag, are not named.
      Sort(31) = NameOf(IWebShoppingCartItem.LabelName)
      Sort(32) = NameOf(IWebShoppingCartItem.ShipLabelName)
      Sort(33) = NameOf(IWebShoppingCartItem.QualifiedRateStructures)
      Sort(34) = NameOf(IWebShoppingCartItem.SegmentRuleCode)
      Sort(35) = NameOf(IWebShoppingCartItem.SegmentQualifier1)
      Sort(36) = NameOf(IWebShoppingCartItem.SegmentQualifier2)
      Sort(37) = NameOf(IWebShoppingCartItem.SegmentName)
      ' DCDFileName comes right after SegmentName because CustomerInfos and ShipCustomerInfos,
      ' declared between them, are collections and are skipped.
      Sort(38) = NameOf(IWebShoppingCartItem.DCDFileName)
      Sort(39) = NameOf(IWebShoppingCartItem.DCDFileTitle)
      Sort(40) = NameOf(IWebShoppingCartItem.DCDFileId)
      ' PreferredCurrency directly follows DCDFileId. ShoppingCartTag through RateStructureDescr
      ' and the two UmbrellaOption properties between them are field-backed and not listed.
      Sort(41) = NameOf(IWebShoppingCartItem.PreferredCurrency)
      Sort(42) = NameOf(IWebShoppingCartItem.Subsystem)
      Sort(43) = NameOf(IWebShoppingCartItem.WorkflowId)
      Sort(44) = NameOf(IWebShoppingCartItem.WorkflowName)
      Sort(45) = NameOf(IWebShoppingCartItem.StartDate)
      ' Visual Basic identifiers ignore case, so the lowercase interface name is the same
      ' reference and NameOf still yields "EndDate".
      Sort(46) = NameOf(iwebshoppingcartitem.EndDate)
      ' MbrSubBenefitFlag follows EndDate because TotalOfYourPrice, ProductURL, ShippableFlag, the
      ' Facility properties, MeetingBadgeConfigId and SessionRoom are all left out.
      Sort(47) = NameOf(IWebShoppingCartItem.MbrSubBenefitFlag)
      Sort(48) = NameOf(IWebShoppingCartItem.QuestionnaireWorkflowId)
      ' AwardNomineeNominationId follows QuestionnaireWorkflowId, skipping CECreditType and
      ' CECredits.
      Sort(49) = NameOf(IWebShoppingCartItem.AwardNomineeNominationId)
      ' AppealCode follows AwardNomineeNominationId, skipping EligibleForFreeShipping.
      Sort(50) = NameOf(IWebShoppingCartItem.AppealCode)
      Sort(51) = NameOf(IWebShoppingCartItem.PledgePeriods)
      Sort(52) = NameOf(IWebShoppingCartItem.RecurringGiftFlag)
      Sort(53) = NameOf(IWebShoppingCartItem.TributeTypeCode)
      Sort(54) = NameOf(IWebShoppingCartItem.InTributeToDescription)
      Sort(55) = NameOf(IWebShoppingCartItem.ListDonorAs)
      Sort(56) = NameOf(IWebShoppingCartItem.MatchingGiftCompanyName)
      Sort(57) = NameOf(IWebShoppingCartItem.MatchingGiftEmployeeName)
      ' Index 58 is the upper bound of Sort, so this is the final named slot. The next name needs
      ' Dim Sort(59).
      Sort(58) = NameOf(IWebShoppingCartItem.AnonymousFlag)

      ' ReDim props(0) left exactly one slot, index 0, and this fills it. A second attribute needs
      ' a larger ReDim first, or SetValue throws IndexOutOfRangeException.
      props.SetValue(New BindableAttribute(True), 0)

      ' The descriptors come from the type App maps to IWebShoppingCartItem, not from
      ' GetType(WebShoppingCartItem). Whatever type is registered for the interface supplies the
      ' list. The one-element props array is passed along as the attribute filter.
      pds = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebShoppingCartItem)), props)
      ' PropertyDescriptorCollection.Sort with a name array puts the named properties first, in
      ' array order, and the rest after them in alphabetical order. Properties not named here,
      ' such as ListPrice, ProductCode or CustomerInfos, are placed by that tail rule if the
      ' collection holds them. Sort returns a new collection and leaves pds in its original order.
      Return pds.Sort(Sort)

    End Function


  End Class
End Namespace
#End If
