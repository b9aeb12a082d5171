' Represents one product price row as a business object: each data property reads or writes a
' named field through the base class's Getter and Setter and converts the result to its declared
' type. Code-valued fields (rate code, currency, rate structure, percent calculation method) also
' have String companions, which read the text form and write by resolving the text against the
' current code's list. The validity flags, SubSystem, PreventRecursion and ScheduleIdList live in
' local fields, not in the row. ContainerType links the object to ProductPricingList. The shared
' PropertyDescriptors returns the bindable properties in a fixed order for data binding.
#Region "Imports..."

Imports System
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo

#End Region

#Region "CALNENIX.API.Generated.ProductInfo"

Namespace ProductInfo

#Region "ProductPricing"
	''' <summary>
	''' ProductPricing Object for the Business Object Model
	''' </summary>
	<Serializable(), System.ComponentModel.Description("Product Pricing")> _
	Public Class ProductPricing
		Inherits BusinessObject
		Implements IProductPricing

#Region "Private Members"

    ''' <summary>
    ''' Starts empty and is exposed read-only through SubSystem; nothing in this class assigns it,
    ''' so only other code in the same assembly can change it, since the field is Friend.
    ''' </summary>
    Friend _SubSystem As String = String.Empty
    ''' <summary>
    ''' These validity flags default to False and are returned as they stand by the matching
    ''' read-only Is...Valid properties; this class never sets them, so their values come from
    ''' Friend access elsewhere in the assembly.
    ''' </summary>
    Friend _IsRateCodeValid As Boolean
    Friend _IsRateStructureValid As Boolean
    Friend _IsCurrencyValid As Boolean
    Friend _IsPriceBeginDateValid As Boolean
    Friend _IsScheduleIdValid As Boolean
    Friend _IsAdvScheduleIdValid As Boolean
    ''' <summary>
    ''' The only local flag with a public setter, through the PreventRecursion property; this class
    ''' stores it but never reads it.
    ''' </summary>
    Friend _PreventRecursion As Boolean
    ''' <summary>
    ''' Exposed read-only by IsOrderExistsForPrice; unlike the Orders collection, it is not fetched
    ''' from the row.
    ''' </summary>
    Friend _IsOrderExistsForPrice As Boolean
    ''' <summary>
    ''' Exposed read-only by IsActive; it stays False unless other assembly code sets it.
    ''' </summary>
    Friend _IsActive As Boolean
    ''' <summary>ScheduleId List</summary>
    Friend _ScheduleIdList As CALNENIX.API.Core.ICodeList

#End Region

#Region "Contructors"

		''' <summary>
		''' Each constructor only forwards its arguments to BusinessObject, so the base class
		''' decides how the object is built: bare, inside a container, from an existing DataRow,
		''' from a schema, or during deserialization.
		''' </summary>
		Public Sub New()
				MyBase.New()
		End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Used when a row already exists, so the property getters read that row's values instead
        ''' of new defaults.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature that .NET deserialization calls for a Serializable type; it restores
        ''' nothing itself and leaves that to the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
        End Sub

#End Region

#Region "Private Members"

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Names the collection type that holds ProductPricing objects, so code working through the
        ''' base class can find the matching list type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(CALNENIX.API.Generated.ProductInfo.ProductPricingList)
            End Get
        End Property

#End Region

#Region "Properties"

    ''' <summary>
    ''' If the stored value were Nothing, CLng would return 0, so a missing ProductId reads as 0
    ''' rather than raising an error.
    ''' </summary>
    Public Overridable Property ProductId As Long Implements IProductPricing.ProductId
      Get
        Return CLng(Getter("ProductId"))
      End Get
      Set(Value As Long)
        ' Writes go through the base Setter under the same field name the getter reads, so a
        ' change is visible at once through ProductId.
        Setter("ProductId", Value)
      End Set
    End Property

    Public Overridable Property RateCode As ICode Implements IProductPricing.RateCode
      Get
        Return CType(Getter("RateCode"), ICode)
      End Get
      Set(Value As ICode)
        Setter("RateCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' The getter passes True to Getter, which this class uses for every code field to get the text
    ''' form instead of the ICode. The setter looks Value up in the list that the current RateCode
    ''' belongs to and assigns through RateCode, so it ends in the same Setter call. RateCode must
    ''' therefore already hold a code, because its List is needed.
    ''' </summary>
    Public Property RateCodeString As String Implements IProductPricing.RateCodeString
      Get
        Return CStr(Getter("RateCode", True))
      End Get
      Set(Value As String)
        RateCode = RateCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property PriceBeginDate As Date Implements IProductPricing.PriceBeginDate
      Get
        ' CDate of Nothing gives the minimum Date value, so an unset date reads as midnight on the
        ' first day of year 1, not as an error.
        Return CDate(Getter("PriceBeginDate"))
      End Get
      Set(Value As Date)
        Setter("PriceBeginDate", Value)
      End Set
    End Property

    Public Overridable Property PriceEndDate As Date Implements IProductPricing.PriceEndDate
      Get
        Return CDate(Getter("PriceEndDate"))
      End Get
      Set(Value As Date)
        Setter("PriceEndDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' MinPrice and MaxPrice are stored separately; nothing here checks that MinPrice is at most
    ''' MaxPrice, or that Price lies between them.
    ''' </summary>
    Public Overridable Property MinPrice As Decimal Implements IProductPricing.MinPrice
      Get
        Return CDec(Getter("MinPrice"))
      End Get
      Set(Value As Decimal)
        Setter("MinPrice", Value)
      End Set
    End Property

    Public Overridable Property MaxPrice As Decimal Implements IProductPricing.MaxPrice
      Get
        Return CDec(Getter("MaxPrice"))
      End Get
      Set(Value As Decimal)
        Setter("MaxPrice", Value)
      End Set
    End Property

    Public Overridable Property WriteoffTolerance As Decimal Implements IProductPricing.WriteoffTolerance
      Get
        Return CDec(Getter("WriteoffTolerance"))
      End Get
      Set(Value As Decimal)
        Setter("WriteoffTolerance", Value)
      End Set
    End Property

    Public Overridable Property Price As Decimal Implements IProductPricing.Price
      Get
        Return CDec(Getter("Price"))
      End Get
      Set(Value As Decimal)
        Setter("Price", Value)
      End Set
    End Property

    Public Overridable Property UseScheduleFlag As Boolean Implements IProductPricing.UseScheduleFlag
      Get
        Return CBool(Getter("UseScheduleFlag"))
      End Get
      Set(Value As Boolean)
        Setter("UseScheduleFlag", Value)
      End Set
    End Property

    Public Overridable Property FairMarketValue As Decimal Implements IProductPricing.FairMarketValue
      Get
        Return CDec(Getter("FairMarketValue"))
      End Get
      Set(Value As Decimal)
        Setter("FairMarketValue", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so callers can
    ''' only read what the row already holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IProductPricing.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IProductPricing.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IProductPricing.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IProductPricing.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    ''' <summary>
    ''' Read-only here, so the value read from the row cannot be overwritten through this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductPricing.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable Property PercentFeeAmount As Decimal Implements IProductPricing.PercentFeeAmount
      Get
        Return CDec(Getter("PercentFeeAmount"))
      End Get
      Set(Value As Decimal)
        Setter("PercentFeeAmount", Value)
      End Set
    End Property

    Public Overridable Property UseAdvertisingScheduleFlag As Boolean Implements IProductPricing.UseAdvertisingScheduleFlag
      Get
        Return CBool(Getter("UseAdvertisingScheduleFlag"))
      End Get
      Set(Value As Boolean)
        Setter("UseAdvertisingScheduleFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stored as plain text through Setter; IsAdvScheduleIdValid is a separate local flag and is
    ''' not updated when this value changes.
    ''' </summary>
    Public Overridable Property AdvertisingScheduleId As String Implements IProductPricing.AdvertisingScheduleId
      Get
        Return CStr(Getter("AdvertisingScheduleId"))
      End Get
      Set(Value As String)
        Setter("AdvertisingScheduleId", Value)
      End Set
    End Property

    Public Overridable Property PercentCalculationMethodCode As ICode Implements IProductPricing.PercentCalculationMethodCode
      Get
        Return CType(Getter("PercentCalculationMethodCode"), ICode)
      End Get
      Set(Value As ICode)
        Setter("PercentCalculationMethodCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Works like RateCodeString: it reads the text form with Getter's True argument and writes by
    ''' resolving Value in the current PercentCalculationMethodCode's list, which must not be
    ''' Nothing.
    ''' </summary>
    Public Property PercentCalculationMethodCodeString As String Implements CALNENIX.API.ProductInfo.IProductPricing.PercentCalculationMethodCodeString
      Get
        Return CStr(Getter("PercentCalculationMethodCode", True))
      End Get
      Set(Value As String)
        PercentCalculationMethodCode = PercentCalculationMethodCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property PricePercent As Decimal Implements IProductPricing.PricePercent
      Get
        Return CDec(Getter("PricePercent"))
      End Get
      Set(Value As Decimal)
        Setter("PricePercent", Value)
      End Set
    End Property

    ''' <summary>
    ''' Related collections such as this one are fetched by name through Getter and cast with CType,
    ''' which raises InvalidCastException if the returned object does not implement the expected
    ''' interface.
    ''' </summary>
    Public Overridable ReadOnly Property Schedules As CALNENIX.API.MembershipInfo.IMembershipDuesSchedules Implements IProductPricing.Schedules
      Get
        Return CType(Getter("Schedules"), CALNENIX.API.MembershipInfo.IMembershipDuesSchedules)
      End Get
    End Property

    ''' <summary>
    ''' Returns the local field, so its value does not depend on the row's contents.
    ''' </summary>
    Public Overridable ReadOnly Property SubSystem As String Implements IProductPricing.SubSystem
      Get
        Return _SubSystem
      End Get
    End Property

    ''' <summary>
    ''' These validity properties only report their local flags; reading them runs no check.
    ''' </summary>
    Public Overridable ReadOnly Property IsRateCodeValid As Boolean Implements IProductPricing.IsRateCodeValid
      Get
        Return _IsRateCodeValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsRateStructureValid As Boolean Implements IProductPricing.IsRateStructureValid
      Get
        Return _IsRateStructureValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsCurrencyValid As Boolean Implements IProductPricing.IsCurrencyValid
      Get
        Return _IsCurrencyValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsPriceBeginDateValid As Boolean Implements IProductPricing.IsPriceBeginDateValid
      Get
        Return _IsPriceBeginDateValid
      End Get
    End Property

    Public Overridable ReadOnly Property IsScheduleIdValid As Boolean Implements IProductPricing.IsScheduleIdValid
      Get
        Return _IsScheduleIdValid
      End Get
    End Property

    ''' <summary>
    ''' ProductRateCode is an object fetched through Getter, separate from the RateCode ICode;
    ''' setting RateCode does not replace this value anywhere in this class.
    ''' </summary>
    Public Overridable ReadOnly Property ProductRateCode As CALNENIX.API.ProductInfo.IProductRateCode Implements IProductPricing.ProductRateCode
      Get
        Return CType(Getter("ProductRateCode"), CALNENIX.API.ProductInfo.IProductRateCode)
      End Get
    End Property

    Public Overridable ReadOnly Property Product As CALNENIX.API.ProductInfo.IProduct Implements IProductPricing.Product
      Get
        Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property

    Public Overridable ReadOnly Property IsAdvScheduleIdValid As Boolean Implements IProductPricing.IsAdvScheduleIdValid
      Get
        Return _IsAdvScheduleIdValid
      End Get
    End Property

    ''' <summary>
    ''' The getter and setter both use the local field, so the value is kept only on this instance
    ''' and never reaches the row.
    ''' </summary>
    Public Overridable Property PreventRecursion As Boolean Implements IProductPricing.PreventRecursion
      Get
        Return _PreventRecursion
      End Get
      Set(Value As Boolean)
        _PreventRecursion = Value
      End Set
    End Property

    Public Overridable ReadOnly Property Orders As CALNENIX.API.OrderInfo.IOrderDetails Implements IProductPricing.Orders
      Get
        Return CType(Getter("Orders"), CALNENIX.API.OrderInfo.IOrderDetails)
      End Get
    End Property

    Public Overridable ReadOnly Property IsOrderExistsForPrice As Boolean Implements IProductPricing.IsOrderExistsForPrice
      Get
        Return _IsOrderExistsForPrice
      End Get
    End Property

    Public Overridable ReadOnly Property CancelFees As CALNENIX.API.ProductInfo.IProductCancelFees Implements IProductPricing.CancelFees
      Get
        Return CType(Getter("CancelFees"), CALNENIX.API.ProductInfo.IProductCancelFees)
      End Get
    End Property

    Public Overridable Property CurrencyCode As ICode Implements IProductPricing.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), ICode)
      End Get
      Set(Value As ICode)
        Setter("CurrencyCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Works like RateCodeString: the lookup uses CurrencyCode.List, so a currency code must
    ''' already be set before a text value can be assigned.
    ''' </summary>
    Public Property CurrencyCodeString As String Implements IProductPricing.CurrencyCodeString
      Get
        Return CStr(Getter("CurrencyCode", True))
      End Get
      Set(Value As String)
        CurrencyCode = CurrencyCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property RateStructure As ICode Implements IProductPricing.RateStructure
      Get
        Return CType(Getter("RateStructure"), ICode)
      End Get
      Set(Value As ICode)
        Setter("RateStructure", Value)
      End Set
    End Property

    Public Property RateStructureString As String Implements IProductPricing.RateStructureString
      Get
        Return CStr(Getter("RateStructure", True))
      End Get
      Set(Value As String)
        ' The Me qualifier changes nothing; it resolves in the current RateStructure's list and
        ' assigns through RateStructure, as the other String companions do.
        Me.RateStructure = Me.RateStructure.List.Item(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable ReadOnly Property IsActive As Boolean Implements IProductPricing.IsActive
      Get
        Return _IsActive
      End Get
    End Property

    ''' <summary>
    ''' The list is kept in a local field and its setter does not call Setter, so replacing it does
    ''' not touch ScheduleId or the row.
    ''' </summary>
    Public Overridable Property ScheduleIdList As CALNENIX.API.Core.ICodeList Implements IProductPricing.ScheduleIdList
      Get
        Return _ScheduleIdList
      End Get
      Set(value As CALNENIX.API.Core.ICodeList)
        _ScheduleIdList = value
      End Set
    End Property

    ''' <summary>
    ''' The selected schedule is a row field, while ScheduleIdList is a separate local list;
    ''' assigning one leaves the other unchanged.
    ''' </summary>
    Public Overridable Property ScheduleId As String Implements IProductPricing.ScheduleId
      Get
        Return CStr(Getter("ScheduleId"))
      End Get
      Set(Value As String)
        Setter("ScheduleId", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property AdvertisingScheduleInfo As CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules Implements IProductPricing.AdvertisingScheduleInfo
      Get
        Return CType(Getter("AdvertisingScheduleInfo"), CALNENIX.API.AdvertisingInfo.IAdvertisingSchedules)
      End Get
    End Property

    Public Overridable ReadOnly Property AdvertisingScheduleDetailYears As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears Implements IProductPricing.AdvertisingScheduleDetailYears
      Get
        Return CType(Getter("AdvertisingScheduleDetailYears"), CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
      End Get
    End Property

    ''' <summary>
    ''' Together with AdvertisingRateCardBeginYearCode and AdvertisingRateCardEndYearCode, these are
    ''' stored as they are; this class does not check that the begin year comes before the end year.
    ''' </summary>
    Public Overridable Property UseAdvertisingRateCardPricingFlag As Boolean Implements IProductPricing.UseAdvertisingRateCardPricingFlag
      Get
        Return CBool(Getter("UseAdvertisingRateCardPricingFlag"))
      End Get
      Set(Value As Boolean)
        Setter("UseAdvertisingRateCardPricingFlag", Value)
      End Set
    End Property

    Public Overridable Property AdvertisingRateCardBeginYearCode As String Implements IProductPricing.AdvertisingRateCardBeginYearCode
      Get
        Return CStr(Getter("AdvertisingRateCardBeginYearCode"))
      End Get
      Set(Value As String)
        Setter("AdvertisingRateCardBeginYearCode", Value)
      End Set
    End Property

    Public Overridable Property AdvertisingRateCardEndYearCode As String Implements IProductPricing.AdvertisingRateCardEndYearCode
      Get
        Return CStr(Getter("AdvertisingRateCardEndYearCode"))
      End Get
      Set(Value As String)
        Setter("AdvertisingRateCardEndYearCode", Value)
      End Set
    End Property

    Public Overridable Property DisplaySalePriceFlag As Boolean Implements IProductPricing.DisplaySalePriceFlag
      Get
        Return CBool(Getter("DisplaySalePriceFlag"))
      End Get
      Set(Value As Boolean)
        Setter("DisplaySalePriceFlag", Value)
      End Set
    End Property

    Public Overridable Property DisplayEndDateFlag As Boolean Implements IProductPricing.DisplayEndDateFlag
      Get
        Return CBool(Getter("DisplayEndDateFlag"))
      End Get
      Set(Value As Boolean)
        Setter("DisplayEndDateFlag", Value)
      End Set
    End Property

    Public Overridable Property ComparisonPrice As Decimal Implements IProductPricing.ComparisonPrice
      Get
        Return CDec(Getter("ComparisonPrice"))
      End Get
      Set(Value As Decimal)
        Setter("ComparisonPrice", Value)
      End Set
    End Property

#End Region

#Region "Static"
    ''' <summary>
    ''' Shared, so binding code can get the descriptors without an instance. It asks for the
    ''' properties of the API type registered for IProductPricing that carry Bindable(True), then
    ''' sorts them so that the names in filter come first, in array order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' A VB array bound of 28 gives 29 slots, indices 0 to 28. Adding a name to the order means
      ' raising this bound as well as adding the assignment.
      Dim filter(28) As String
      filter(0) = "ProductId"
      filter(1) = "RateCode"
      filter(2) = "PriceBeginDate"
      filter(3) = "PriceEndDate"
      filter(4) = "MinPrice"
      filter(5) = "MaxPrice"
      filter(6) = "WriteoffTolerance"
      filter(7) = "Price"
      filter(8) = "UseScheduleFlag"
      filter(9) = "FairMarketValue"
      filter(10) = "AddedBy"
      filter(11) = "AddedOn"
      filter(12) = "ChangedBy"
      filter(13) = "ChangedOn"
      filter(14) = "ConcurrencyId"
      filter(15) = "PercentFeeAmount"
      filter(16) = "UseAdvertisingScheduleFlag"
      filter(17) = "AdvertisingScheduleId"
      filter(18) = "PercentCalculationMethodCode"
      filter(19) = "PricePercent"
      filter(20) = "CurrencyCode"
      filter(21) = "RateStructure"
      filter(22) = "ScheduleId"
      filter(23) = "UseAdvertisingRateCardPricingFlag"
      filter(24) = "AdvertisingRateCardBeginYearCode"
      filter(25) = "AdvertisingRateCardEndYearCode"
      filter(26) = "DisplaySalePriceFlag"
      filter(27) = "DisplayEndDateFlag"
      filter(28) = "ComparisonPrice"
      ' Bindable properties not named in filter still come back from GetProperties;
      ' PropertyDescriptorCollection.Sort puts them after the named ones. Sort returns a new
      ' collection, so this cached result is not changed.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductPricing)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(filter)
    End Function
#End Region

	End Class
#End Region

End Namespace

#End Region
