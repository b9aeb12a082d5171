' Represents one line of a shopping cart or wish list, adding to its generated base lazily loaded
' product details and the automatic creation of related child lines. Nearly every overridden
' getter checks _transientPropertiesFilled and, when it is False, calls setTransientProperties.
' That method fetches a product view for the current ProductId through the owning
' IWebShoppingCartItems container. fillProductSpecifics then copies names, prices, currency, CE
' credit, inventory and meeting data into private fields. Setting ProductId clears the flag, and
' on a new item marked AddToOrderFlag it also appends membership chapter, component, rate-code
' package and digital-content lines to the same container. GetCommands adds a bulk quantity update
' for component lines.
Imports CALNENIX.API.Interfaces.WebInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Base.Customer
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.API.Base.DigitalContentDeliveryInfo
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Interfaces.ProductInfo
Imports CALNENIX.API.Base.TransactionManagement
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Interfaces.DigitalContentDeliveryInfo
Imports CALNENIX.API.Interfaces.Customer
Imports CALNENIX.VisualBasic
Imports System.Linq
Imports CALNENIX.API.Interfaces.DataServices
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Common.Functions
Imports CALNENIX.Enumerations
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest
Imports UpdateRequest = CALNENIX.DataAccess.UpdateRequest
Namespace WebInfo
''' <summary>
''' Product-derived values live in private fields rather than the data row, so they are rebuilt from
''' the product lookup after deserialization or reload.
''' </summary>
<Serializable>
Public Class WebShoppingCartItem
    Inherits CALNENIX.API.Generated.WebInfo.WebShoppingCartItem
    ''' <summary>
    ''' Deserialization constructor for the Serializable type; it only forwards to the base, so the
    ''' private cached fields start empty and are refilled on first read.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Most members cast Me.Container to IWebShoppingCartItems or IBindingList, so items that read
    ''' product data or add child lines need to be created with one of the container constructors.
    ''' </summary>
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' False means the cached fields below may be stale; the next getter read calls
    ''' setTransientProperties, and the ProductId setter turns it back to False.
    ''' </summary>
    Private _transientPropertiesFilled As Boolean
    ''' <summary>
    ''' ProductId whose data the cached fields were last loaded for; 0 means nothing is loaded.
    ''' </summary>
    Private _webProduct As Int64
    ''' <summary>
    ''' Product view returned by the container's GetProductInfo, or Nothing when the product was not
    ''' found; StartDate and EndDate test its Subsystem.
    ''' </summary>
    Dim currentProductInfo As ICalmedorWebProductView

    ''' <summary>
    ''' Cached values written by fillProductSpecifics and reset by clearTransientProperties; the
    ''' getters expose them instead of base row values.
    ''' </summary>
    Private _ParentProduct As String = String.Empty
    Private _ProductCode As String = String.Empty
    Private _ShortName As String = String.Empty
    Private _LongName As String = String.Empty
    Private _ProductTypeCode As String = String.Empty
    Private _EligibleForFreeShipping As Boolean
    Private _RateStructureDescr As String
    Private _RateCodeDescr As String
    Private _ShoppingCartTag As String
    Private _InvCountAvailable As Integer
    Private _MTGWaitListAvailableCount As Integer
    Private _MTGAvailableCount As Integer
    Private _MaxBadges As Integer
    Private _MaxTickets As Integer
    Private _CECredits As Decimal
    Private _CECreditType As String
    Private _ListPrice As Decimal?
    Private _MemberPrice As Decimal?
    Private _YourPrice As Decimal?
    Private _DirectPriceUpdateFlag As Boolean
    Private _MembersOnlyFlag As Boolean
    Private _BaseCurrencyCode As String
    Private _CurrencyLockCode As String = String.Empty
    Private _CurrencyCode As String = String.Empty
    Private _PreferredCurrencySymbol As String = String.Empty
    Private _ShippableFlag As Boolean
    Private _ProductURL As String
    Private _FacilityMCID As String
    Private _FacilityName As String
    Private _FacilitySCId As Integer
    Private _MeetingBAdgeConfigId As Int64
    Private _SessionRoom As String
    ''' <summary>
    ''' Name read straight from the PRODUCT table when the product view lookup returns Nothing;
    ''' ShortName prefers it while the tag is "NLA".
    ''' </summary>
    Private _NLAShortName As String = String.Empty
    Private _StartDate As Date
    Private _EndDate As Date

    ''' <summary>
    ''' Besides storing the id, the setter is where child lines are generated, so the order of
    ''' assignments matters on a new item: set the customer, quantity, rate and segment properties
    ''' before ProductId, because the child builders copy them at this moment.
    ''' </summary>
    Public Overrides Property ProductId() As Int64
        Get
            Return MyBase.ProductId
        End Get
        Set(ByVal Value As Int64)
            MyBase.ProductId = Value
            ' Forces the next getter read to look up the new product, because
            ' setTransientProperties only runs while this flag is False.
            _transientPropertiesFilled = False
            ' Every routine here that gives a new child a ProductId sets its AddToOrderFlag to
            ' False first, so children skip this block and do not spawn lines of their own.
            If Me.IsNewObjectFlag AndAlso AddToOrderFlag Then
                ' Chapters are added only for a top-level membership line, one with no parent
                ' link.
                If Subsystem = "MBR" AndAlso Me.RelatedWebShoppingCartItemId = 0 Then
                    AddMembershipChapters(Value, ShipMasterCustomerId, ShipSubCustomerId)
                End If
                ' Component lines are added for every subsystem; AddRateCodePackage does its own
                ' MTG check and returns without adding a line otherwise.
                AddComponents(Value)
                AddRateCodePackage()
                ' An ECD product gets one extra line per digital file set up for it.
                If Subsystem = "ECD" Then
                    AddECDFiles(Value)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same lazy pattern as the other getters: the first read after a product change triggers the
    ''' lookup, and later reads return the cached field.
    ''' </summary>
    Public Overrides ReadOnly Property FacilityMCID() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._FacilityMCID
        End Get
    End Property
    Public Overrides ReadOnly Property FacilitySCId() As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._FacilitySCId
        End Get
    End Property
    Public Overrides ReadOnly Property FaciltiyName() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._FacilityName
        End Get
    End Property
    Public Overrides ReadOnly Property MeetingBadgeConfigId() As Long
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._MeetingBAdgeConfigId
        End Get
    End Property
    Public Overrides ReadOnly Property SessionRoom() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._SessionRoom
        End Get
    End Property
    Public Overrides ReadOnly Property DirectPriceUpdateFlag() As Boolean
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _DirectPriceUpdateFlag
        End Get
    End Property

    ''' <summary>
    ''' The setter writes only the cached field; while the flag is False, the next read reloads from
    ''' the product view and replaces a value set here.
    ''' </summary>
    Public Overrides Property ShippableFlag() As Boolean
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _ShippableFlag
        End Get
        Set(ByVal value As Boolean)
            Me._ShippableFlag = value
        End Set
    End Property


    ''' <summary>
    ''' As with ShippableFlag, a value set here survives only until the next product reload.
    ''' </summary>
    Public Overrides Property ProductURL() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _ProductURL
        End Get
        Set(ByVal value As String)
            Me._ProductURL = value
        End Set
    End Property

    Public Overrides ReadOnly Property MembersOnlyFlag() As Boolean
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _MembersOnlyFlag
        End Get
    End Property

    ''' <summary>
    ''' Child lines return 0 so a bundle is counted once, on its parent. A parent sums its own
    ''' YourPrice and that of every line linked to it, skipping MbrSubBenefitFlag lines. Example:
    ''' parent 100, component 20 and a sub-benefit chapter 15 give 120. Each YourPrice read may
    ''' trigger that line's own product lookup.
    ''' </summary>
    Public Overrides ReadOnly Property TotalOfYourPrice As Decimal
        Get
            Dim total As Decimal = 0.0
            If RelatedWebShoppingCartItemId > 0 Then
                Return total
            End If
            ' Uses the whole container, so this total only covers lines held in the same
            ' collection as this item.
            Dim wishList As IWebShoppingCartItems = DirectCast(Me.Container, IWebShoppingCartItems)
            total = Aggregate item As IWebShoppingCartItem In wishList Where (item.RelatedWebShoppingCartItemId = WebShoppingCartItemId Or item.WebShoppingCartItemId = WebShoppingCartItemId) And item.MbrSubBenefitFlag = False Into Sum(CDec(item.YourPrice))
            Return total

        End Get
    End Property

    Public Overrides ReadOnly Property PreferredCurrencySymbol() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._PreferredCurrencySymbol
        End Get
    End Property

    Public Overrides ReadOnly Property CurrencyLockCode() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _CurrencyLockCode
        End Get
    End Property

    Public Overrides ReadOnly Property CurrencyCode() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _CurrencyCode
        End Get
    End Property

    Public Overrides ReadOnly Property RateStructureDescr() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _RateStructureDescr
        End Get
    End Property

    Public Overrides ReadOnly Property RateCodeDescr() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._RateCodeDescr
        End Get
    End Property

    Public Overrides ReadOnly Property ParentProduct() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ParentProduct
        End Get
    End Property

    Public Overrides ReadOnly Property ProductCode() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ProductCode
        End Get
    End Property

    Public Overrides ReadOnly Property ProductTypeCode() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ProductTypeCode
        End Get
    End Property

    ''' <summary>
    ''' The NLA check comes before the lookup, so a line whose product could not be found shows the
    ''' stored database name without another lookup.
    ''' </summary>
    Public Overrides ReadOnly Property ShortName() As String
        Get
            If _ShoppingCartTag = "NLA" AndAlso Not String.IsNullOrEmpty(_NLAShortName) Then
                Return _NLAShortName
            End If
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ShortName
        End Get
    End Property

    Public Overrides ReadOnly Property LongName() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._LongName
        End Get
    End Property

    Public Overrides ReadOnly Property EligibleForFreeShipping() As Boolean
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._EligibleForFreeShipping
        End Get
    End Property

    ''' <summary>
    ''' The field is Decimal? but every path through setTransientProperties assigns it a number
    ''' before this conversion to Decimal.
    ''' </summary>
    Public Overrides ReadOnly Property ListPrice() As Decimal
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ListPrice
        End Get

    End Property

    Public Overrides ReadOnly Property MemberPrice() As Decimal
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._MemberPrice
        End Get
    End Property

    Public Overrides ReadOnly Property YourPrice() As Decimal
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _YourPrice
        End Get
    End Property

    Public Overrides ReadOnly Property CECredits() As Decimal
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._CECredits
        End Get
    End Property

    Public Overrides ReadOnly Property CECreditType() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._CECreditType
        End Get
    End Property

    Public Overrides ReadOnly Property ShoppingCartTag() As String
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return Me._ShoppingCartTag
        End Get
    End Property

    Public Overrides ReadOnly Property InvCountAvailable As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _InvCountAvailable
        End Get
    End Property
    Public Overrides ReadOnly Property MTGWaitListAvailableCount As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _MTGWaitListAvailableCount
        End Get
    End Property
    Public Overrides ReadOnly Property MTGAvailableCount As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _MTGAvailableCount
        End Get
    End Property

    Public Overrides ReadOnly Property MaxBadges As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _MaxBadges
        End Get
    End Property

    Public Overrides ReadOnly Property MaxTickets As Integer
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            Return _MaxTickets
        End Get
    End Property

    ''' <summary>
    ''' For meeting products the meeting start date from the product view replaces the value stored
    ''' on the row; other subsystems return the base value.
    ''' </summary>
    Public Overrides Property StartDate As Date
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            If currentProductInfo IsNot Nothing AndAlso currentProductInfo.Subsystem = "MTG" Then
                Return Me._StartDate
            Else
                Return MyBase.StartDate
            End If
        End Get
        Set(value As Date)
            ' DateTime.MinValue is treated as "not given". For a meeting product the meeting date
            ' is written into the base field instead, so the saved row carries it. Any other date
            ' is stored as passed.
            If value = DateTime.MinValue Then
                If _transientPropertiesFilled = False Then
                    setTransientProperties()
                End If
                If currentProductInfo IsNot Nothing AndAlso currentProductInfo.Subsystem = "MTG" Then
                    MyBase.StartDate = Me._StartDate
                Else
                    MyBase.StartDate = value
                End If
            Else
                MyBase.StartDate = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Mirrors StartDate, using the meeting end date from the product view.
    ''' </summary>
    Public Overrides Property EndDate As Date
        Get
            If _transientPropertiesFilled = False Then
                setTransientProperties()
            End If
            If currentProductInfo IsNot Nothing AndAlso currentProductInfo.Subsystem = "MTG" Then
                Return Me._EndDate
            Else
                Return MyBase.EndDate
            End If
        End Get
        Set(value As Date)
            If value = DateTime.MinValue Then
                If _transientPropertiesFilled = False Then
                    setTransientProperties()
                End If
                If currentProductInfo IsNot Nothing AndAlso currentProductInfo.Subsystem = "MTG" Then
                    MyBase.EndDate = Me._EndDate
                Else
                    MyBase.EndDate = value
                End If
            Else
                MyBase.EndDate = value
            End If
        End Set
    End Property
#Region "Transient Properties"

    ''' <summary>
    ''' Resets product values to empty or zero and sets _webProduct to 0. _ShoppingCartTag,
    ''' _NLAShortName, the currency fields, the flag fields, _ProductURL and the meeting dates are
    ''' left as they were, and so is _transientPropertiesFilled.
    ''' </summary>
    Private Sub clearTransientProperties()
        _webProduct = 0
        _ParentProduct = String.Empty
        _ProductCode = String.Empty
        _MemberPrice = 0.0
        _ListPrice = 0.0
        _YourPrice = 0.0
        _ParentProduct = String.Empty
        _ProductCode = String.Empty
        _ProductTypeCode = String.Empty
        _ShortName = String.Empty
        _LongName = String.Empty
        _EligibleForFreeShipping = False
        _RateStructureDescr = String.Empty
        _RateCodeDescr = String.Empty
        _ListPrice = 0.0
        _MemberPrice = 0.0
        _YourPrice = 0.0
        _CECredits = 0.0
        _CECreditType = String.Empty
        _InvCountAvailable = 0
        _MTGAvailableCount = 0
        _MTGWaitListAvailableCount = 0
        _MaxBadges = 0
        _MaxTickets = 0
        _FacilityMCID = String.Empty
        _FacilitySCId = 0
        _FacilityName = String.Empty
        _MeetingBAdgeConfigId = 0
        _SessionRoom = String.Empty
    End Sub

    ''' <summary>
    ''' Decides whether cached data must be rebuilt. With data loaded, it returns early when the
    ''' loaded product equals UmbrellaOptionProductId (if positive) or ProductId (if the umbrella id
    ''' is 0). Without data and with ProductId 0, it clears and marks filled. Otherwise it reloads.
    ''' Example: first read at ProductId 0 clears; setting ProductId to 500 resets the flag; the
    ''' next read loads product 500.
    ''' </summary>
    Private Sub setTransientProperties()
        If _transientPropertiesFilled Then
            If _webProduct = 0 Then
                clearTransientProperties()
                Return
            Else
                If UmbrellaOptionProductId > 0 Then
                    If UmbrellaOptionProductId = _webProduct Then
                        'The data was already retrieved for the product id
                        Return ' Nothing to do here!
                    End If
                ElseIf UmbrellaOptionProductId = 0 Then
                    If ProductId = _webProduct Then
                        'The data was already retrieved for the product id
                        Return ' Nothing to do here!
                    End If
                End If
            End If
        Else
            ' First load with no product: the fields are cleared and marked filled, so later reads
            ' do no lookup until ProductId is set.
            If ProductId = 0 Then
                clearTransientProperties()
                _transientPropertiesFilled = True
                Return
            End If
        End If
        ' The Wishlist item has been changed and is retrieving new data
        _webProduct = ProductId
        ' The container lookup takes QualifiedRateStructures, so the prices in the view depend on
        ' the rate structures this line qualifies for.
        currentProductInfo = DirectCast(Me.Container, IWebShoppingCartItems).GetProductInfo(_webProduct, QualifiedRateStructures)
        If currentProductInfo Is Nothing Then
            clearTransientProperties()
            ' Only a line with no tag yet is converted to the NLA form, so a later failed lookup
            ' keeps the name found the first time.
            If String.IsNullOrEmpty(_ShoppingCartTag) AndAlso ProductId > 0 Then
                _NLAShortName = GetProductNameofNLAProduct(ProductId)
                _ShoppingCartTag = "NLA"
            End If
        End If
        ' Runs even when the view is Nothing, so umbrella options are still resolved and the flag
        ' still becomes True; otherwise every getter read would repeat the failed lookup.
        fillProductSpecifics()
    End Sub

    ''' <summary>
    ''' Fallback name for a product the view lookup no longer returns: its PRODUCT short_name if a
    ''' row exists, otherwise a message built from the id, e.g. PID 42 gives "Product ID 42 is no
    ''' longer available".
    ''' </summary>
    Private Function GetProductNameofNLAProduct(ByVal PID As Int64) As String

        Dim ProductInfoRequest As SimpleRequest
        Dim ProductInfoResultSet As IResultset
        Dim ProductInfoRequestText As String = String.Format("Select short_name from product where product_id = {0} ", PID)
        ProductInfoRequest = New SimpleRequest("PRODUCT", ProductInfoRequestText, Nothing)
        ProductInfoResultSet = [Global].App.GetData(ProductInfoRequest)
        Dim Product_DataSet As DataSet = ProductInfoResultSet.Unpack
        If Product_DataSet.Tables.Count > 0 AndAlso Product_DataSet.Tables(0).Rows.Count > 0 Then
            Return Product_DataSet.Tables(0).Rows(0)("short_name")
        Else
            Return "Product ID " + PID.ToString + " is no longer available"
        End If
    End Function
    ''' <summary>
    ''' Asked from the container once and cached; an empty answer is not cached, so it is asked
    ''' again on the next read.
    ''' </summary>
    Private ReadOnly Property BaseCurrencyCode As String
        Get
            If String.IsNullOrEmpty(_BaseCurrencyCode) Then

                Dim wishlistItems = DirectCast(Me.Container, IWebShoppingCartItems)
                _BaseCurrencyCode = wishlistItems.GetBaseCurrencyCode()

            End If
            Return _BaseCurrencyCode
        End Get
    End Property


    ''' <summary>
    ''' The view's YourPrice belongs to the view's own YourPriceRateCode. When this line has a
    ''' different RateCode chosen, the price is read from the application cache for that rate
    ''' structure and code in the preferred currency. Example: the view prices code A at 80 while
    ''' the line holds B, so the cached B price is returned.
    ''' </summary>
    Private Function GetYourPrice() As Decimal
        Dim YourPrice = currentProductInfo.YourPrice
        Dim Your_Price_RateCode = currentProductInfo.YourPriceRateCode
        If Not String.IsNullOrEmpty(RateCode) Then
            If RateCode <> Your_Price_RateCode Then
                YourPrice = CachedApplicationData.ApplicationDataCache.GetPriceFromCacheByRateCode(ProductId, RateStructure, RateCode, BaseCurrencyCode, PreferredCurrency)
            End If
        End If
        Return YourPrice
    End Function

    ''' <summary>
    ''' Copies the product view into the cached fields and ends by marking them filled. Umbrella
    ''' options are resolved first, and they are resolved even when no view was found.
    ''' </summary>
    Private Sub fillProductSpecifics()
        If UmbrellaOptionProductId > 0 Then
            SetUmbrellaOptions(UmbrellaOptionProductId, ProductId)
        End If
        If currentProductInfo IsNot Nothing Then
            With currentProductInfo
                _ParentProduct = .ParentProduct
                _ProductCode = .ProductCode
                _ProductTypeCode = .ProductTypeCode.Code
                _ShortName = .ShortName
                _LongName = .LongName
                _EligibleForFreeShipping = .EligibleForFreeShipping
                _CurrencyLockCode = .CurrencyLockCode
                ' The currency code is the container's base currency, not a value from the product
                ' view.
                _CurrencyCode = DirectCast(Me.Container, IWebShoppingCartItems).GetBaseCurrencyCode()
                _MemberPrice = 0.0
                _ListPrice = 0.0
                _YourPrice = 0.0
                ' An empty PreferredCurrency is set to the base currency on the item itself, so
                ' the symbol lookup below always gets a code.
                If String.IsNullOrEmpty(PreferredCurrency) Then
                    PreferredCurrency = _CurrencyCode
                End If
                _PreferredCurrencySymbol = DirectCast(Me.Container, IWebShoppingCartItems).GetCurrencySymbol(PreferredCurrency)
                If RateStructure.Length > 0 Then
                    _RateStructureDescr = DirectCast(Me.Container, IWebShoppingCartItems).GetRateStructureDescription(RateStructure)
                End If
                If RateCode.Length > 0 Then
                    _RateCodeDescr = GetRateCodeDescription()
                End If
                ' Writes to the persisted Quantity, so a line saved with 0 becomes 1 once its
                ' product data is read.
                If Quantity = 0 Then
                    Quantity = 1
                End If
                ' Only a primary line is priced; component lines keep 0, which matches how
                ' TotalOfYourPrice adds children to their parent.
                If ProductId > 0 AndAlso ComponentProductId = 0 Then
                    _ListPrice = .ListPrice
                    _MemberPrice = .MemberPrice
                    _YourPrice = GetYourPrice()
                End If
                _ShoppingCartTag = .ShoppingCartTag


                ' CECredit is expected as "amount type", e.g. "1.5 X" gives 1.5 and "X".
                ' Unparsable amounts reset both fields. Text that does not split into exactly two
                ' parts leaves both fields untouched here.
                If .CECredit.Split(" "c).Length = 2 Then
                    If Decimal.TryParse(.CECredit.Split(" "c)(0), _CECredits) Then
                        Me._CECreditType = .CECredit.Split(" "c)(1)
                    Else
                        _CECredits = 0.0
                        _CECreditType = String.Empty
                    End If
                End If
                _ProductURL = .ProductURL
                _ShippableFlag = .Shippable
                ' Counts are filled only for their own subsystem, so inventory lines carry no
                ' meeting counts and meeting lines carry no inventory count.
                If Subsystem = "INV" Then
                    _InvCountAvailable = .TotalAvailableInventory
                End If
                If Subsystem = "MTG" Then
                    ' Plain subtraction with no floor, e.g. capacity 100 with 103 registrations
                    ' gives -3.
                    _MTGAvailableCount = (.MeetingCapacity - .MeetingRegistrations)
                    _MTGWaitListAvailableCount = (.MeetingWaitListCapacity - .MeetingWaitListRegistrations)
                    _MaxBadges = .YourPriceMaxBadges
                    _MaxTickets = .MaximumTickets
                    _FacilityMCID = .FacilityMasterCustomerId
                    _FacilitySCId = .FacilitySubCustomerId
                    _FacilityName = .FacilityName
                    _SessionRoom = .SessionRoom
                    _MeetingBAdgeConfigId = .MeetingBadgeConfigMasterId
                    _StartDate = .MeetingStartDate
                    _EndDate = .MeetingEndDate
                End If
                ' FND lines allow direct price updates; this flag is only ever set to True in this
                ' class.
                If Subsystem = "FND" Then
                    _DirectPriceUpdateFlag = True
                End If
                _MembersOnlyFlag = .MembersOnlyFlag
            End With
        End If
        ' Set on every path, including when no product view was found.
        _transientPropertiesFilled = True
    End Sub
#End Region

    ''' <summary>
    ''' Called as SetUmbrellaOptions(UmbrellaOptionProductId, ProductId), so options are filtered by
    ''' ProductId = umbrella product and OptionProductId = this line's product. Only the first
    ''' matching row is used, and each option becomes "code: subcode", e.g. "Size: Large". With no
    ''' matching rows, UmbrellaOption1 and UmbrellaOption2 keep their previous values.
    ''' </summary>
    Private Sub SetUmbrellaOptions(ByVal PID As Int64, ByVal UmbrellaProductId As Int64)
        Dim ProductOptions As IProductOptions = DirectCast(Me.GetCollection(NamespaceEnum.ProductInfo, "ProductOptions"), IProductOptions)
        Dim Option1 As String = String.Empty
        Dim Option2 As String = String.Empty
        ProductOptions.Filter.Add("ProductId", PID)
        ProductOptions.Filter.Add("OptionProductId", UmbrellaProductId)
        ProductOptions.Fill()
        If ProductOptions.Count > 0 Then
            If ProductOptions.Item(0).ProductOption1CodeString.Length > 0 Then
                Option1 = ProductOptions.Item(0).ProductOption1Code.Description
            End If
            If ProductOptions.Item(0).ProductOption1SubcodeString.Length > 0 Then
                Option1 = Option1 + ": " + ProductOptions.Item(0).ProductOption1Subcode.Description
            End If
            If ProductOptions.Item(0).ProductOption2CodeString.Length > 0 Then
                Option2 = ProductOptions.Item(0).ProductOption2Code.Description
            End If
            If ProductOptions.Item(0).ProductOption2SubcodeString.Length > 0 Then
                Option2 = Option2 + ": " + ProductOptions.Item(0).ProductOption2Subcode.Description
            End If
            UmbrellaOption1 = Option1
            UmbrellaOption2 = Option2
        End If
    End Sub

    ''' <summary>
    ''' For a meeting line with both rate structure and rate code, the application cache may map
    ''' that rate to one package component, returned as a tuple of product id and subsystem. A
    ''' single child line is added for it. Its ComponentProductId is set, so fillProductSpecifics
    ''' leaves it unpriced.
    ''' </summary>
    Private Sub AddRateCodePackage()
        If Subsystem = "MTG" AndAlso ProductId > 0 AndAlso RateStructure.Length > 0 AndAlso RateCode.Length > 0 Then
            Dim Component_Id As Int64 = 0
            Dim cache = CachedApplicationData.ApplicationDataCache.RateCodePackageComponent(ProductId, RateStructure, RateCode)
            Dim Component_Subsystem As String
            If Not cache Is Nothing Then
                Component_Id = cache.Item1
                Component_Subsystem = cache.Item2
            End If

            If Component_Id > 0 Then
                ' AddNew on the container's IBindingList creates the child and appends it to the
                ' same collection; the cast to IWebShoppingCartItem relies on that list holding
                ' cart items.
                Dim newItem As IWebShoppingCartItem = CType(Me.Container, System.ComponentModel.IBindingList).AddNew
                newItem.AddToOrderFlag = False
                ' The parent link is what TotalOfYourPrice and the quantity update command use to
                ' find this line's children.
                newItem.RelatedWebShoppingCartItemId = WebShoppingCartItemId
                newItem.Subsystem = Component_Subsystem
                newItem.OrganizationId = OrganizationId
                newItem.OrganizationUnitId = OrganizationUnitId
                newItem.MasterCustomerId = MasterCustomerId
                newItem.SubCustomerId = SubCustomerId
                newItem.PreferredCurrency = PreferredCurrency
                newItem.AnonymousUserId = AnonymousUserId
                newItem.WorkflowId = WorkflowId
                newItem.WorkflowName = WorkflowName
                newItem.Quantity = Quantity
                newItem.ShipMasterCustomerId = ShipMasterCustomerId
                newItem.ShipSubCustomerId = ShipSubCustomerId
                newItem.ProductId = Component_Id
                newItem.QualifiedRateStructures = QualifiedRateStructures
                newItem.ComponentProductId = Component_Id
                newItem.RateStructure = RateStructure
                newItem.MarketCode = MarketCode
                newItem.SegmentName = SegmentName
                newItem.SegmentQualifier1 = SegmentQualifier1
                newItem.SegmentQualifier2 = SegmentQualifier2
                newItem.SegmentName = SegmentName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds one child line per component from the application cache. Each component is a set of
    ''' name/value pairs, and its Subsystem, ComponentProductID and ComponentQty are read from them.
    ''' </summary>
    Private Sub AddComponents(ByVal PID As Int64)
        ' Non DB Called method
        Dim AllComponents = CachedApplicationData.ApplicationDataCache.GetProductComponentsFromCache(PID, False)
        For Each member In AllComponents
            Dim newItem As IWebShoppingCartItem = CType(Me.Container, System.ComponentModel.IBindingList).AddNew
            newItem.AddToOrderFlag = False
            newItem.RelatedWebShoppingCartItemId = WebShoppingCartItemId
            newItem.Subsystem = member.Where(Function(oc) oc.PropertyName = "Subsystem").FirstOrDefault.PropertyValue
            newItem.OrganizationId = OrganizationId
            newItem.OrganizationUnitId = OrganizationUnitId
            newItem.MasterCustomerId = MasterCustomerId
            newItem.SubCustomerId = SubCustomerId
            newItem.PreferredCurrency = PreferredCurrency
            newItem.AnonymousUserId = AnonymousUserId
            newItem.WorkflowId = WorkflowId
            newItem.WorkflowName = WorkflowName
            newItem.Quantity = Quantity
            newItem.ShipMasterCustomerId = ShipMasterCustomerId
            newItem.ShipSubCustomerId = ShipSubCustomerId
            newItem.ProductId = member.Where(Function(oc) oc.PropertyName = "ComponentProductID").FirstOrDefault.PropertyValue
            ' The copied parent Quantity is replaced by the component's own quantity, which is not
            ' multiplied by the parent's. Example: parent 3 and component 2 give 2, while a
            ' component quantity of 0 falls back to 3.
            newItem.Quantity = member.Where(Function(oc) oc.PropertyName = "ComponentQty").FirstOrDefault.PropertyValue
            If newItem.Quantity = 0 Then
                newItem.Quantity = Quantity
            End If
            newItem.QualifiedRateStructures = QualifiedRateStructures
            newItem.ComponentProductId = member.Where(Function(oc) oc.PropertyName = "ComponentProductID").FirstOrDefault.PropertyValue
            newItem.RateStructure = RateStructure
            newItem.MarketCode = MarketCode
            newItem.SegmentName = SegmentName
            newItem.SegmentQualifier1 = SegmentQualifier1
            newItem.SegmentQualifier2 = SegmentQualifier2
            newItem.SegmentName = SegmentName
            ' File lines for an ECD component are linked to this parent line, not to the component
            ' line, because AddECDFiles uses this item's id.
            If String.Equals(newItem.Subsystem, "ECD", StringComparison.InvariantCultureIgnoreCase) Then
                AddECDFiles(newItem.ComponentProductId)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Builds a select of a product's active components joined to PRODUCT and WEB_PRODUCT_INFO on
    ''' component_product_id. Both joins are inner, so a component lacking a WEB_PRODUCT_INFO row is
    ''' left out. The web product id is aliased so it does not clash with PRODUCT's product_id.
    ''' </summary>
    Private Function GetSelectRequest_GetAllProductComponents(ByVal PID As Int64) As IBaseRequest

        Dim selectrequest As ISelectRequest = New SelectRequest("GetAllProductComponents")


        Dim SelectComponentTable As ISelectTable = New SelectTable("PRODUCT_COMPONENT", "PC")
        SelectComponentTable.ResultColumns.Add("component_product_id")
        SelectComponentTable.ResultColumns.Add("component_qty")
        SelectComponentTable.ResultColumns.Add("RATE_METHOD_CODE")
        SelectComponentTable.ResultColumns.Add("RATE_STRUCTURE")
        SelectComponentTable.ResultColumns.Add("RATE_CODE")

        Dim SelectPicProduct As ISelectTable = New SelectTable("PRODUCT", "p")
        SelectPicProduct.ResultColumns.Add("product_id")
        SelectPicProduct.ResultColumns.Add("short_name")
        SelectPicProduct.ResultColumns.Add("long_name")
        SelectPicProduct.ResultColumns.Add("product_id")
        SelectPicProduct.ResultColumns.Add("product_code")
        SelectPicProduct.ResultColumns.Add("parent_product")
        SelectPicProduct.ResultColumns.Add("subsystem")
        SelectPicProduct.ResultColumns.Add("product_type_code")
        SelectPicProduct.ResultColumns.Add("product_class_code")

        Dim SelectWebProductTable As ISelectTable = New SelectTable("WEB_PRODUCT_INFO", "t")
        SelectWebProductTable.ResultColumns.Add("product_id", "web_product_id")
        SelectWebProductTable.ResultColumns.Add("web_long_description")
        SelectWebProductTable.ResultColumns.Add("web_short_description")

        selectrequest.Tables.Add(SelectComponentTable)
        selectrequest.Tables.Add(SelectPicProduct)
        selectrequest.Tables.Add(SelectWebProductTable)
        Dim PCDefaultJoin As ITableJoin = New TableJoin("Inner join", SelectComponentTable, SelectPicProduct, JoinType.InnerJoin)
        PCDefaultJoin.ColumnJoins.Add(New ColumnJoin("component_product_id", "product_id"))
        selectrequest.TableJoins.Add(PCDefaultJoin)

        Dim pcWebProductJoin As ITableJoin = New TableJoin("Inner join2", SelectComponentTable, SelectWebProductTable, JoinType.InnerJoin)
        pcWebProductJoin.ColumnJoins.Add(New ColumnJoin("component_product_id", "product_id"))
        selectrequest.TableJoins.Add(pcWebProductJoin)

        selectrequest.Parameters.Add("PC", "product_id", "P_ProductId", PID)
        selectrequest.Parameters.Add("PC", "active_flag", "P_ActiveFlag", "Y")

        Return selectrequest
    End Function

    ''' <summary>
    ''' Adds one ECD child per currently valid digital content setup, carrying the file id, name and
    ''' title plus the parent's rate structure and code. These children are given no ProductId, so
    ''' the ProductId setter never runs for them.
    ''' </summary>
    Private Sub AddECDFiles(ByVal PID As Int64)
        Dim DCD_SetupList As IDigitalContentDeliverySetupList = GetECDFilesForProduct(PID)
        If DCD_SetupList.Count > 0 Then
            For Each ECD_DCD_Setup As IDigitalContentDeliverySetup In DCD_SetupList
                Dim newItem As IWebShoppingCartItem = CType(Me.Container, System.ComponentModel.IBindingList).AddNew
                newItem.AddToOrderFlag = False
                newItem.RelatedWebShoppingCartItemId = WebShoppingCartItemId
                newItem.OrganizationId = OrganizationId
                newItem.OrganizationUnitId = OrganizationUnitId
                newItem.Subsystem = "ECD"
                newItem.MasterCustomerId = MasterCustomerId
                newItem.SubCustomerId = SubCustomerId
                newItem.AnonymousUserId = AnonymousUserId
                newItem.WorkflowId = WorkflowId
                newItem.WorkflowName = WorkflowName
                newItem.Quantity = Quantity
                newItem.ShipMasterCustomerId = ShipMasterCustomerId
                newItem.ShipSubCustomerId = ShipSubCustomerId
                newItem.QualifiedRateStructures = QualifiedRateStructures
                newItem.RateStructure = RateStructure
                newItem.RateCode = RateCode
                newItem.DCDFileId = ECD_DCD_Setup.FileId
                newItem.DCDFileName = ECD_DCD_Setup.FileName
                newItem.DCDFileTitle = ECD_DCD_Setup.DocumentTitle
                newItem.Quantity = Quantity
                newItem.SegmentName = SegmentName
                newItem.SegmentQualifier1 = SegmentQualifier1
                newItem.SegmentQualifier2 = SegmentQualifier2
                newItem.SegmentName = SegmentName
            Next
        End If
    End Sub
    ''' <summary>
    ''' Filters setups by product and by validity on the server's current date: ValidFrom on or
    ''' before today and VALID_TO null or on or after today. Because only the date is compared, a
    ''' setup ending today stays valid all day.
    ''' </summary>
    Private Function GetECDFilesForProduct(ByVal PID As Int64) As IDigitalContentDeliverySetupList
        Dim DCD_SetupList As IDigitalContentDeliverySetupList = CType([Global].GetCollection(OrganizationId, OrganizationUnitId, NamespaceEnum.DigitalContentDeliveryInfo, "DigitalContentDeliverySetupList"), IDigitalContentDeliverySetupList)
        DCD_SetupList.Filter.Add("ProductId", PID.ToString)
        DCD_SetupList.Filter.Add("ValidFrom", QueryOperatorEnum.LessorEqual, [Global].App.ServerDateTime.Date)
        DCD_SetupList.Filter.Add(New FilterItem("((VALID_TO IS NULL ) OR (VALID_TO >= '" & InvariantDateFormat([Global].App.ServerDateTime.Date) & "' ))"))
        DCD_SetupList.Fill()
        Return DCD_SetupList
    End Function

    ''' <summary>
    ''' Adds one membership child per chapter returned for the product and the ship-to customer ids
    ''' passed by the ProductId setter.
    ''' </summary>
    Private Sub AddMembershipChapters(ByVal PID As Int64, ByVal MCID As String, ByVal SCID As Int32)

        Dim ChapterDS As DataSet = GetMembershipChapters(PID, MCID, SCID)

        If ChapterDS.Tables.Count > 0 AndAlso ChapterDS.Tables(0).Rows.Count > 0 Then
            For Each Row As DataRow In ChapterDS.Tables(0).Rows
                Dim newItem As IWebShoppingCartItem = CType(Me.Container, System.ComponentModel.IBindingList).AddNew
                newItem.AddToOrderFlag = False
                newItem.RelatedWebShoppingCartItemId = WebShoppingCartItemId
                newItem.OrganizationId = OrganizationId
                newItem.OrganizationUnitId = OrganizationUnitId
                newItem.Subsystem = "MBR"
                newItem.MasterCustomerId = MasterCustomerId
                newItem.SubCustomerId = SubCustomerId
                newItem.AnonymousUserId = AnonymousUserId
                newItem.WorkflowId = WorkflowId
                newItem.WorkflowName = WorkflowName
                newItem.PreferredCurrency = PreferredCurrency
                newItem.Quantity = Quantity
                newItem.ShipMasterCustomerId = ShipMasterCustomerId
                newItem.ShipSubCustomerId = ShipSubCustomerId
                newItem.QualifiedRateStructures = QualifiedRateStructures
                newItem.ProductId = Row.Item("CHAPTER_PRODUCT_ID")
                newItem.RateStructure = RateStructure
                ' Runs after the child's ProductId is set, because the chapter's price list is
                ' looked up by that id.
                newItem.RateCode = GetRateCode(newItem.ProductId.ToString())
                newItem.Quantity = Quantity
                newItem.SegmentName = SegmentName
                newItem.SegmentQualifier1 = SegmentQualifier1
                newItem.SegmentQualifier2 = SegmentQualifier2
                newItem.SegmentName = SegmentName
            Next
        End If
    End Sub

    ''' <summary>
    ''' Picks a rate code for a product using this line's RateStructure and RateCode. The price list
    ''' is walked in order, and the first entry that matches RateCode or is marked default wins.
    ''' Example: entries A (default) then B with RateCode B returns A. With no match and no default,
    ''' RateCode is returned unchanged.
    ''' </summary>
    Public Function GetRateCode(ProductId As String) As String
        Dim PricingList = CachedApplicationData.ApplicationDataCache.LoadProductPricesFromCache(ProductId, RateStructure)
        Dim Rate_Code = RateCode
        For Each item In PricingList
            If RateCode = item.RateCode Then
                Rate_Code = RateCode
                Exit For
            ElseIf item.IsDefault Then
                Rate_Code = item.RateCode
                Exit For
            End If
        Next
        Return Rate_Code
    End Function

    ''' <summary>
    ''' Calls udf_GetZipLinkedChapters with product id, customer id, sub id and a fixed "EN-US"
    ''' language. A Nothing MCID becomes empty, and any single quotes are doubled so the value stays
    ''' inside its quoted literal.
    ''' </summary>
    Private Function GetMembershipChapters(ByVal PID As Int64, ByVal MCID As String, ByVal SCID As Int32) As DataSet
        Dim language As String = "EN-US"
        Dim MembershipChaptersRequestText As String = "Select * from udf_GetZipLinkedChapters( {0}, '{1}',{2},'{3}' )"
        Dim MemberhsipChaptersRequest As SimpleRequest
        Dim MemberhsipChaptersResult As IResultset
        Dim safeMCID As String = If(MCID, String.Empty).Replace("'", "''")
        Dim text As String = String.Format(MembershipChaptersRequestText, PID, safeMCID, SCID, language)

        MemberhsipChaptersRequest = New SimpleRequest("PRODUCT", text, Nothing)
        MemberhsipChaptersResult = [Global].App.GetData(MemberhsipChaptersRequest)
        Dim ChaptersDS As DataSet = MemberhsipChaptersResult.Unpack
        Return ChaptersDS
    End Function
    ''' <summary>
    ''' Description of the first price entry whose code equals RateCode; empty when none matches.
    ''' </summary>
    Private Function GetRateCodeDescription() As String
        Dim PricingList = CachedApplicationData.ApplicationDataCache.LoadProductPricesFromCache(ProductId, RateStructure)
        Dim RateCodeDesc As String = String.Empty
        For Each item In PricingList
            If RateCode = item.RateCode Then
                RateCodeDesc = item.RateCodeDescr
                Exit For
            End If
        Next
        Return RateCodeDesc
    End Function
    ''' <summary>
    ''' Adds a quantity update to the base commands when a modified, ordered line has a changed
    ''' Quantity. The update is applied to its component rows.
    ''' </summary>
    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
        Dim CommandSet As IRequestSet = Nothing
        CommandSet = MyBase.GetCommands()
        ' Example: a parent changed from 1 to 3 sets every linked row with COMPONENT_PRODUCT_ID
        ' above 0 to 3, whatever ComponentQty gave them when they were added.
        If ((Me.ObjectState = BusinessObjectState.Modified) AndAlso AddToOrderFlag AndAlso Quantity <> GetOriginalPropertyValue("Quantity")) Then
            CommandSet.Add(GetCommandForUpdateQuantity(WebShoppingCartItemId, Quantity))
        End If
        Return CommandSet
    End Function


    ''' <summary>
    ''' Updates rows by their parent link rather than by their own id, and stamps MODOPER and
    ''' MODDATE with quoted values using the server time in invariant format.
    ''' </summary>
    Private Function GetCommandForUpdateQuantity(ByVal CartItemId As Int64, ByVal QtyToUpdate As Int32) As UpdateRequest
        Dim updateRequest As New UpdateRequest
        With updateRequest
            .TableName = "WEB_SHOPPING_CART_ITEM"
            .AddColumn("Quantity", QtyToUpdate)
            .AddColumn("MODOPER", QuoteString(AddModOperatorAlias))
            .AddColumn("MODDATE", QuoteString(InvariantDateFormat([Global].App.ServerDateTime)))
            .AddCondition($" RELATED_WEB_SHOPPING_CART_ITEM_ID={CartItemId} AND COMPONENT_PRODUCT_ID > 0 ")
        End With
        Return updateRequest
    End Function
    ''' <summary>
    ''' Updates CE credit amount and type on the single row with the given id; the type is wrapped
    ''' in quotes with inner quotes doubled, and Nothing becomes an empty string.
    ''' </summary>
    Private Function GetCommandForUpdateCECredits(ByVal pCartItemId As Int64, ByVal pCECreditType As String, ByVal pCECredit As Decimal) As UpdateRequest
        Dim updateRequest As New UpdateRequest
        With updateRequest
            .TableName = "WEB_SHOPPING_CART_ITEM"
            .AddColumn("CE_CREDITS", pCECredit)
            .AddColumn("CE_CREDIT_TYPE_CODE", "'" + If(pCECreditType, String.Empty).Replace("'", "''") + "'")
            .AddColumn("MODOPER", QuoteString(AddModOperatorAlias))
            .AddColumn("MODDATE", QuoteString(InvariantDateFormat([Global].App.ServerDateTime)))
            .AddCondition($" {"WEB_SHOPPING_CART_ITEM_ID"}={pCartItemId} ")
        End With
        Return updateRequest
    End Function

    ''' <summary>
    ''' Returns at most one CE credit row for the product, preferring the lowest DISPLAY_ORDER among
    ''' active TRN credit-type codes and then the code itself.
    ''' </summary>
    Private Function GetCECredits(ByVal PID As Int64) As DataSet
        Dim language As String = "EN-US"
        Dim CECreditsRequest As SimpleRequest
        Dim CECreditsResult As IResultset
        Dim text As String = String.Format("select top 1 PCE.CE_CREDITS, PCE.CE_CREDIT_TYPE_CODE from PRODUCT_EDUCATION_CE PCE INNER JOIN APP_CODE AC ON PCE.CE_CREDIT_TYPE_CODE = AC.CODE AND AC.TYPE='CE_CREDIT_TYPE' AND AC.SUBSYSTEM='TRN' and AC.ACTIVE_FLAG = 'Y' where PCE.PRODUCT_ID = {0}  ORDER BY AC.DISPLAY_ORDER, PCE.CE_CREDIT_TYPE_CODE", PID, language)

        CECreditsRequest = New SimpleRequest("PRODUCT", text, Nothing)
        CECreditsResult = [Global].App.GetData(CECreditsRequest)
        Dim CECreditsDS As DataSet = CECreditsResult.Unpack
        Return CECreditsDS
    End Function

End Class
End Namespace
