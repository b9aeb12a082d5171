' Declares the lookups one shared reference-data source must answer: organizations and units,
' application types, codes and subcodes, rate structures, countries, currencies and exchange
' rates, product pricing and discounts, membership groups, ledger and receipt accounts, shipping
' setup, reports, roles and web product prices. Most members are read-only properties taking
' parameters, so callers read them like indexed values keyed by organization and unit ids or code
' strings; singular names return one record and plural names a collection narrowed by the same
' keys. CacheExpireInterval, the Expire overloads, ExpireAll and DeleteFromWebProductCache take an
' interval, a table name, a type, no argument or one product id.
Imports CALNENIX.API.Base
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.WebInfo

Namespace Global.CALNENIX.API.DataCache
    ''' <summary>
    ''' Only CacheExpireInterval can be set; every other property is ReadOnly, and the contract
    ''' declares no events.
    ''' </summary>
    Public Interface IApplicationDataCache

        ''' <summary>
        ''' Default lets VB callers write cache(orgId) for this property; only one property name per
        ''' type can be Default, and it must take parameters.
        ''' </summary>
        Default ReadOnly Property ApplicationOrganizations(ByVal OrganizationID As String) As IApplicationOrganizations
        ''' <summary>
        ''' Same key as the default property, but one organization record instead of a collection.
        ''' </summary>
        ReadOnly Property ApplicationOrganization(ByVal OrganizationID As String) As IApplicationOrganization
        ''' <summary>
        ''' Organization id comes before unit id; both are String, so swapped arguments still
        ''' compile.
        ''' </summary>
        ReadOnly Property ApplicationOrganizationUnits(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IApplicationOrganizationUnits
        ReadOnly Property ApplicationOrganizationUnit(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IApplicationOrganizationUnit
        ReadOnly Property ApplicationTypes(ByVal Subsystem As String, ByVal Type As String) As IApplicationTypes
        ReadOnly Property ApplicationType(ByVal Subsystem As String, ByVal Type As String) As IApplicationType
        ReadOnly Property ApplicationCodes(ByVal Subsystem As String, ByVal Type As String) As IApplicationCodes
        ReadOnly Property ApplicationCode(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String) As IApplicationCode
        ReadOnly Property ApplicationSubCodes(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String) As IApplicationSubcodes
        ''' <summary>
        ''' ApplicationSubCodes is overloaded by argument count: three keys, or four with Subcode.
        ''' </summary>
        ReadOnly Property ApplicationSubCodes(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String, ByVal Subcode As String) As IApplicationSubcodes
        ReadOnly Property ApplicationSubCode(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String, ByVal SubCode As String) As IApplicationSubcode
        ReadOnly Property RateStructures(ByVal OrganizationID As String, ByVal OrganizationUnit As String) As IRateStructures
        ReadOnly Property RateStructure(ByVal OrganizationID As String, ByVal OrganizationUnit As String, ByVal RateStructureCode As String) As IRateStructure
        ''' <summary>
        ''' DefaultRateStructure and MemberRateStructure take only organization and unit, so the
        ''' caller names no rate structure code.
        ''' </summary>
        ReadOnly Property DefaultRateStructure(ByVal OrganizationID As String, ByVal OrganizationUnit As String) As IRateStructure
        ReadOnly Property MemberRateStructure(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IRateStructure
        ReadOnly Property Countries() As IApplicationCountries
        ReadOnly Property Country(ByVal CountryCode As String) As IApplicationCountry
        ReadOnly Property PhoneStructures(ByVal CountryCode As String) As ICustomerPhoneStructures
        ''' <summary>
        ''' Currencies takes a code yet returns a collection, unlike Countries, which takes none.
        ''' </summary>
        ReadOnly Property Currencies(ByVal CurrencyCode As String) As IApplicationCurrencies
        ReadOnly Property Currency(ByVal CurrencyCode As String) As IApplicationCurrency
        ReadOnly Property SubSystems() As IApplicationSubsystems
        ''' <summary>
        ''' The parameterless and one-code SubSystems forms are picked by argument count.
        ''' </summary>
        ReadOnly Property SubSystems(ByVal SubsystemCode As String) As IApplicationSubsystems
        ReadOnly Property SubSystem(ByVal SubSystemCode As String) As IApplicationSubsystem
        ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String) As IApplicationExchangeRates
        ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String) As IApplicationExchangeRates
        ''' <summary>
        ''' ExchangeRates narrows step by step: base currency, then target currency, then a Date;
        ''' ExchangeRate needs all three and returns one record. Date is System.DateTime, so the
        ''' value passed carries a time of day as well.
        ''' </summary>
        ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String, ByVal ExchangeRateDate As Date) As IApplicationExchangeRates
        ReadOnly Property ExchangeRate(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String, ByVal ExchangeRateDate As Date) As IApplicationExchangeRate
        ReadOnly Property ProductDiscounts(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IProductDiscounts
        ''' <summary>
        ''' These return IEnumerable(Of DiscountDTO) rather than a collection interface, so callers
        ''' can enumerate but not index the result directly.
        ''' </summary>
        ReadOnly Property ProductDiscountsForWeb(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IEnumerable(Of DiscountDTO)
        ''' <summary>
        ''' After organization and unit, SybsystemParam, ParentProduct and ProductCode follow in
        ''' that order.
        ''' </summary>
        ReadOnly Property ProductDiscountsForProduct(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal SybsystemParam As String, ByVal ParentProduct As String, ByVal ProductCode As String) As IEnumerable(Of DiscountDTO)
        ''' <summary>
        ''' Product ids are Long here but String in the web pricing members below, so callers moving
        ''' between them convert the id.
        ''' </summary>
        ReadOnly Property ProductPricingList(ByVal ProductID As Long) As IProductPricingList
        ReadOnly Property ProductPricingList(ByVal ProductID As Long, ByVal RateStructure As String) As IProductPricingList
        ''' <summary>
        ''' One price is chosen by rate structure, rate code and a begin and end Date together.
        ''' </summary>
        ReadOnly Property ProductPrice(ByVal ProductID As Long, ByVal RateStructure As String, ByVal RateCode As String, ByVal PriceBeginDate As Date, ByVal PriceEndDate As Date) As IProductPricing
        ReadOnly Property MembershipGroups(ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As IMembershipGroups
        ReadOnly Property MembershipGroup(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String) As IMembershipGroup
        ReadOnly Property MembershipGroupDetails(ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As IMembershipGroupDetails
        ''' <summary>
        ''' MemberGroup and Level1 are added to organization and unit to name one detail record.
        ''' </summary>
        ReadOnly Property MembershipGroupDetail(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String, ByVal Level1 As String) As IMembershipGroupDetail
        ReadOnly Property RateStructureDefaults(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IRateStructureDefaults
        ''' <summary>
        ''' Returns the general IBusinessObjectCollection, so callers get no typed discount-detail
        ''' collection from this signature.
        ''' </summary>
        ReadOnly Property ProductDiscountDetailsForDiscountId(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal ProductDiscountId As String) As CALNENIX.API.Core.IBusinessObjectCollection
        ReadOnly Property CustomerAddressStructuresAll() As ICustomerAddressStructures
        ReadOnly Property CustomerAddressStructures(ByVal CountryCode As String) As ICustomerAddressStructures
        ''' <summary>
        ''' Keyed by a record type string, whereas the address structures above are keyed by country
        ''' code or take nothing.
        ''' </summary>
        ReadOnly Property CustomerAddressDetailStructures(ByVal RecordType As String) As ICustomerAddressDetailStructures
        ReadOnly Property GLSystemAccounts(ByVal OrganizationID As String, ByVal OrganizationUnit As String) As IGLSystemAccounts
        ''' <summary>
        ''' Ledger and receipt lookups use OrganizationUnit where other members say
        ''' OrganizationUnitID; both are plain strings.
        ''' </summary>
        ReadOnly Property GLSystemAccount(ByVal OrganizationID As String, ByVal OrganizationUnit As String, ByVal SystemAccount As String) As IGLSystemAccount
        ReadOnly Property GLCashAccounts(ByVal OrganizationID As String, ByVal OrganizationUnit As String) As IGLCashAccounts
        ReadOnly Property GLCashAccount(ByVal OrganizationID As String, ByVal OrganizationUnit As String, ByVal CashAccount As String) As IGLCashAccount
        ReadOnly Property ARReceiptTypes(ByVal OrganizationID As String, ByVal OrganizationUnit As String) As IARReceiptTypes
        ReadOnly Property ARReceiptType(ByVal OrganizationID As String, ByVal OrganizationUnit As String, ByVal ReceiptTypeCode As String) As IARReceiptType

        ''' <summary>
        ''' Integer with no unit fixed by the contract.
        ''' </summary>
        Property CacheExpireInterval() As Integer

        Sub Expire(ByVal TableName As String)
        ''' <summary>
        ''' Expire(Nothing) does not compile: Nothing converts to both String and Type, so neither
        ''' overload wins.
        ''' </summary>
        Sub Expire(ByVal CacheType As Type)
        Sub ExpireAll()

        ''' <summary>
        ''' Clean Web Customer Product
        ''' </summary>
        Sub DeleteFromWebProductCache(productId As Long)
#Region "Marketing Info - Order Info"

        ReadOnly Property OrderShippingMasters(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IOrderShippingMasters
        ReadOnly Property OrderShippingMaster(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal ShipViaCode As String, ByVal CountryCode As String) As IOrderShippingMaster
        ReadOnly Property OrderShippingSimpleDetails(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IOrderShippingSimpleDetails
        ReadOnly Property OrderShippingSimpleDetails(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal ShipViaCode As String, ByVal CountryCode As String) As IOrderShippingSimpleDetails
        ''' <summary>
        ''' OrderShippingSimpleDetails has two-, four- and five-key forms, the last adding
        ''' ShippingCalculationCode.
        ''' </summary>
        ReadOnly Property OrderShippingSimpleDetails(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal ShipViaCode As String, ByVal CountryCode As String, ByVal ShippingCalculationCode As String) As IOrderShippingSimpleDetails
        ReadOnly Property OrderDomesticShipCountries(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IOrderDomesticShipCountries
        ReadOnly Property OrderDomesticShipCountry(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal CountryCode As String) As IOrderDomesticShipCountry
        ReadOnly Property OrderShippingSchedules(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, Optional ByVal additionalFilter As String = "") As IOrderShippingSchedules
        ''' <summary>
        ''' With three strings only the first OrderShippingSchedules overload fits, so the third
        ''' becomes additionalFilter, not ShipViaCode; two strings leave the filter as an empty
        ''' string.
        ''' </summary>
        ReadOnly Property OrderShippingSchedules(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal ShipViaCode As String, ByVal CountryCode As String) As IOrderShippingSchedules
        ReadOnly Property OrderFreeShippings(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IOrderFreeShippings
        ReadOnly Property OrderFreeShipping(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal FreeShippingId As String) As IOrderFreeShipping

#End Region

#Region "MarketingInfo - OnlineReports"
        ''' <summary>
        ''' Keyed by one screen string, with no organization or unit.
        ''' </summary>
        ReadOnly Property ReportsLinkedToScreen(ByVal ScreenLinked As String) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList

#End Region

#Region "Product Info/ABR - User Interface Info"

        ReadOnly Property PWFParameter(ByVal parameterName As String) As IWebPwfParameter
        ReadOnly Property ProductDiscountCategories(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IProductDiscountCategories
        Sub LoadProductsFromCache(ByVal ProductIds() As String)
        ''' <summary>
        ''' Both Functions take an API parameter object and return an APIReturnCollection; one adds
        ''' a filter string, the other organization and unit ids.
        ''' </summary>
        Function GetProductPricingInfoFromCacheForEntities(ByVal apiParams As Milerel.DataServices.Common.Interfaces.MilerelApiParams, filter As String) As Milerel.DataServices.Common.MilerelAPIIntegration.APIReturnCollection
        Function GetProductPriceCacheForEntities(ByVal apiParams As Milerel.DataServices.Common.Interfaces.MilerelApiParams, ByVal OrgId As String, ByVal OrgUnitId As String) As Milerel.DataServices.Common.MilerelAPIIntegration.APIReturnCollection

        ''' <summary>
        ''' A read-only property despite the Get prefix, so it cannot be assigned; rateStructures is
        ''' an array while listRS and memberRS are single codes.
        ''' </summary>
        ReadOnly Property GetWebEnabledProductsWithPriceFromCache(ByVal productIds() As String, ByVal rateStructures() As String, ByVal requestedCurrencyCode As String, ByVal baseCurrencyCode As String, ByVal listRS As String, ByVal memberRS As String) As CALNENIX.API.WebInfo.ICalmedorWebProductViewList

        ''' <summary>
        ''' Both return a List(Of YourPriceItem), which callers can modify.
        ''' </summary>
        ReadOnly Property LoadProductPricesFromCache(ByVal productId As String, ByVal rateStructure As String) As List(Of YourPriceItem)
        ReadOnly Property LoadProductPricesFromCacheByCurrency(ByVal productId As String, ByVal rateStructure As String, ByVal BaseCurrencyCode As String, ByVal RequestedCurrencyCode As String) As List(Of YourPriceItem)
        ''' <summary>
        ''' The tuple's parts are unnamed: Item1 is Long, Item2 and Item3 are String.
        ''' </summary>
        ReadOnly Property RateCodePackageComponent(ByVal productId As Long, ByVal rateStructure As String, ByVal rateCode As String) As Tuple(Of Long, String, String)
        ''' <summary>
        ''' Decimal is a value type, so this signature cannot return Nothing for a missing price;
        ''' Nothing would arrive as 0.
        ''' </summary>
        Function GetPriceFromCacheByRateCode(ByVal ProductId As String, ByVal RateStructure As String, ByVal RateCode As String, ByVal BaseCurrencyCode As String, ByVal RequestedCurrencyCode As String) As Decimal
        ''' <summary>
        ''' ForceFill is Optional and defaults to False on both the component and icon lookups.
        ''' </summary>
        ReadOnly Property GetProductComponentsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As Milerel.DataServices.Common.MilerelAPIIntegration.APIReturnCollection
        ReadOnly Property GetProductIconsFromCache(ByVal productId As String, Optional ByVal ForceFill As Boolean = False) As Milerel.DataServices.Common.MilerelAPIIntegration.APIReturnCollection
#End Region

        ReadOnly Property ApplicationIMSRoles() As IApplicationIMSRoles
        ''' <summary>
        ''' Role ids arrive in one String, not an array.
        ''' </summary>
        ReadOnly Property ApplicationIMSRolesByIds(ByVal RolesIds As String) As IApplicationIMSRoles
        ReadOnly Property ApplicationOrganizationUnitLinkCustomer(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ICustomer

    End Interface

End Namespace
