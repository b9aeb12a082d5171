' Serves cached reference and pricing data: application codes, organizations, shipping rules,
' currencies, exchange rates, ledger accounts, membership groups, discounts and rate structures,
' plus prices built from cached product price rows. Most lookups put CacheFilterItem name/value
' pairs in an array and pass it to the inherited LoadBOCFromCache. Single-item getters narrow that
' collection with Filter.Add and Fill or with FindObject. Several results are memoized in
' synchronized hashtables under a double-checked SyncLock and emptied by CleanUpLocalVariables
' when the base raises RefreshCache. Price requests go through CalculateProductYourPrice and
' GetYourPriceWithAllCurrencies into the shared ProductPriceCache, keyed by product, rate
' structures and currency.
Imports CALNENIX.API.Base
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.API.Core.Web
Imports CALNENIX.API.CommunicationLayer
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.WebInfo
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common
Imports Milerel.DataServices.Common.Interfaces
Imports CALNENIX.API.Base.ProductInfo
Imports Milerel.DataServices.Common.MilerelAPIIntegration
Imports DiscountDTO = Milerel.DataServices.Common.MilerelAPIIntegration.Discount
Imports System.Web.Script.Serialization
Imports CALNENIX.Shared
Imports CALNENIX.Common.Logger

Namespace Global.CALNENIX.API.DataCache


    ''' <summary>
    ''' Implements IApplicationDataCache on top of CacheLoader, which does the loading and expiry.
    ''' The hashtables below keep their own copies of some results. Once a key is stored it is
    ''' returned as-is until CleanUpLocalVariables or Expire(Type) clears that table, so expiring
    ''' only the loader's table does not refresh data already held here.
    ''' </summary>
    <Serializable()>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.ListBindable(True)>
    Public Class ApplicationDataCache
        Inherits CacheLoader
        Implements IApplicationDataCache

#Region "Locals"
        ''' <summary>
        ''' Keyed by organization ID and filled by ApplicationOrganizations. Hashtable.Synchronized
        ''' makes each single read or write synchronized. The getters still wrap check-then-add in
        ''' SyncLock, because two threads adding the same key would make Hashtable.Add throw.
        ''' </summary>
        Private appOrgHash As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for application organization
        ''' <summary>
        ''' Keyed as OrganizationID__OrganizationUnitId, for example ORG1 and UNIT1 give
        ''' ORG1__UNIT1. Holds the membership group collection loaded for that pair. Cleared by the
        ''' MBR_GROUP and ALL cases of CleanUpLocalVariables.
        ''' </summary>
        Private mbrGroups As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for membership groups
        ''' <summary>
        ''' Same OrganizationID__OrganizationUnitId key as mbrGroups, but holds membership group
        ''' detail collections. Cleared by the MBR_GROUP_DETAIL and ALL cases.
        ''' </summary>
        Private mbrGroupDetails As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for membership group details
        ''' <summary>
        ''' Active product discounts per OrganizationID__OrganizationUnitID, filled by
        ''' ProductDiscounts and cleared together with the two tables that follow.
        ''' </summary>
        Private discounts As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for discounts
        ''' <summary>
        ''' Keyed by organization, unit, parent product and product code joined with double
        ''' underscores. The value is a materialized List(Of DiscountDTO) built from the web
        ''' discount list of the same organization.
        ''' </summary>
        Private discountsForProduct As Hashtable = Hashtable.Synchronized(New Hashtable())
        ''' <summary>
        ''' Per organization and unit, a List(Of DiscountDTO) copied from active PRODUCT_DISCOUNT
        ''' rows. ProductDiscountsForProduct reads it, so it must be cleared whenever
        ''' discountsForProduct is.
        ''' </summary>
        Private discountsForWeb As Hashtable = Hashtable.Synchronized(New Hashtable())
        ''' <summary>
        ''' Active discount categories per organization and unit. Only the ALL case of
        ''' CleanUpLocalVariables clears it; the PRODUCT_DISCOUNT case does not.
        ''' </summary>
        Private discountCategories As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for product discount categories
        ''' <summary>
        ''' Keyed as productId_rateStructure_rateCode and filled by RateCodePackageComponent. A
        ''' stored value of Nothing records that the query found no package, so that result is not
        ''' queried again. No case of CleanUpLocalVariables clears this table.
        ''' </summary>
        Private rateCodePackageComponents As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for rate code package components
        ''' <summary>
        ''' Mixes two kinds of key: the INITIALIZED flag, which marks that the one-time preload has
        ''' run, and OrganizationID__OrganizationUnitId__ProductDiscountId keys for detail
        ''' collections. Data keys always contain double underscores, so they cannot equal the flag.
        ''' </summary>
        Private _DiscountDetailsOnDiscountId As Hashtable = Hashtable.Synchronized(New Hashtable()) 'hash table for discount details with discount as the key .... as we need to query for all the discounts..

        ''' <summary>
        ''' Loaded once by PWFParameters and then reused for every call. CleanUpLocalVariables does
        ''' not reset it.
        ''' </summary>
        Private pwfParametersTable As IWebPwfParameters
        ''' <summary>
        ''' A private lock object for the one-time pwfParametersTable load, kept separate from the
        ''' hashtable locks.
        ''' </summary>
        Private pwfParametersSyncLock As Object = New Object()

#End Region

        ''' <summary>
        ''' A list of MissingKey pairs that also carries its own list of product ID strings through
        ''' ProductIds. The two lists are separate objects, so adding an item does not add its ID to
        ''' ProductIds.
        ''' </summary>
        Private Class MissingKeyList
            Inherits List(Of MissingKey)

            Private _ids As New List(Of String)
            ''' <summary>
            ''' Returns the live inner list, not a copy, so callers add product IDs to it directly.
            ''' </summary>
            Public ReadOnly Property ProductIds() As List(Of String)
                Get
                    Return _ids
                End Get
            End Property

        End Class

        ''' <summary>
        ''' A serializable pair of a product ID and the cache key under which its data is expected.
        ''' The members are public fields set by the constructor.
        ''' </summary>
        <Serializable()>
        Public Class MissingKey
            Public ProductID As String
            Public CacheKey As String

            Public Sub New(productId As String, cachekey As String)
                Me.CacheKey = cachekey
                Me.ProductID = productId
            End Sub
        End Class

#Region "Cache Properties/Methods"

        ''' <summary>
        ''' total number of seconds to wait before we expire objects from regular cache
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CacheExpireInterval() As Integer Implements IApplicationDataCache.CacheExpireInterval
            Get
                ' Reads and writes the shared CacheLoader setting, so a change made through any
                ' instance applies to all of them.
                Return CacheLoader.CacheExpireInterval
            End Get
            Set(value As Integer)
                CacheLoader.CacheExpireInterval = value
            End Set
        End Property

        ''' <summary>
        ''' Delegates to the shared loader. The local hashtables of this class are emptied only
        ''' through CleanUpLocalVariables, which runs from the RefreshCache handler.
        ''' </summary>
        Public Sub ExpireAll() Implements IApplicationDataCache.ExpireAll
            CacheLoader.ExpireAllCache()
        End Sub

        ''' <summary>
        ''' Expires a single loader table by name. Local hashtables follow only if the loader raises
        ''' RefreshCache with that name.
        ''' </summary>
        Public Sub Expire(ByVal TableName As String) Implements IApplicationDataCache.Expire
            CacheLoader.ExpireCacheItem(TableName)
        End Sub

        ''' <summary>
        ''' Maps an API collection type to its table through the schema from the type cache. The
        ''' schema is looked up before the Select even though the organization branch does not use
        ''' it.
        ''' </summary>
        Public Sub Expire(ByVal CacheType As Type) Implements IApplicationDataCache.Expire
            Dim CacheTypeSchema As ISchema

            CacheTypeSchema = [Global].App.TypeCache.GetAPISchema(CacheType)

            ' The match compares the full interface name as text. A renamed or moved interface
            ' falls into Case Else and expires its table by schema name, leaving appOrgHash
            ' filled.
            Select Case CacheType.FullName
                Case "CALNENIX.API.ApplicationInfo.IApplicationOrganizations"
                    'clear the collection hash object
                    appOrgHash.Clear()
                Case Else
                    ' Every other type is expired in the loader by the table name its schema
                    ' declares.
                    Expire(CacheTypeSchema.TableName)
            End Select

        End Sub



        ''' <summary>
        ''' Clean up the Local Variables in ApplicationDataCache
        ''' </summary>
        ''' <param name="TableName"></param>
        ''' <remarks>Date: 26 June 2014 Purpose: Added new function</remarks>
        Private Sub RefreshCacheForLocalVariables(TableName As String) Handles MyBase.RefreshCache
            ' Runs for each RefreshCache event of the base. It forwards the table name so local
            ' copies built from that table are dropped along with the loader's data.
            CleanUpLocalVariables(TableName)
        End Sub

        ''' <summary>
        ''' Deleting product record from WEB_PRODUCT_CACHE during Daily Full Synchronization.
        ''' </summary>
        ''' <param name="productId"></param>
        ''' <remarks>Date: 08 Jul 2014 Purpose: Added new function</remarks>
        Public Sub DeleteFromWebProductCache(productId As Long) Implements IApplicationDataCache.DeleteFromWebProductCache
            ' Forwards to the shared loader, which removes the given product's row from the web
            ' product cache.
            CacheLoader.DeleteFromWebProductCache(productId)
        End Sub

        ''' <summary>
        ''' Clean up Local variable in ApplicationDataCache based on the parameter (TableName)
        ''' </summary>
        ''' <param name="strTable"></param>
        ''' <remarks>Date: 26 June 2014 Purpose: Added new function</remarks>
        Private Sub CleanUpLocalVariables(strTable As String)
            ' Upper-casing first lets any casing of a table name match. Each case clears only the
            ' hashtables whose contents come from that table. Names with no case fall through and
            ' change nothing, because those tables are served straight from the loader.
            Dim strTableName As String
            strTableName = strTable.ToUpper()
            Select Case strTableName
                ' All three discount tables are cleared together: discountsForWeb is copied from
                ' PRODUCT_DISCOUNT rows, and discountsForProduct is filtered from discountsForWeb.
                ' Clearing only one would leave the others returning old discounts.
                Case "PRODUCT_DISCOUNT"
                    discounts.Clear()
                    discountsForWeb.Clear()
                    discountsForProduct.Clear()
                ' Clearing this table also removes the INITIALIZED flag, so the next call to
                ' ProductDiscountDetailsForDiscountId runs the preload again before loading
                ' details.
                Case "PRODUCT_DISCOUNT_DETAIL"
                    If Not _DiscountDetailsOnDiscountId Is Nothing AndAlso _DiscountDetailsOnDiscountId.Count > 0 Then
                        _DiscountDetailsOnDiscountId.Clear()
                    End If
                ' Only mbrGroups is cleared here; the detail table has its own case.
                Case "MBR_GROUP"
                    mbrGroups.Clear()
                Case "MBR_GROUP_DETAIL"
                    mbrGroupDetails.Clear()
                ' The only case that also empties discountCategories, appOrgHash and the shared
                ' ProductPriceCache. Calculated prices and organization data are therefore
                ' refreshed only through ALL, or for organizations through Expire(Type).
                Case "ALL"
                    'Clearing all Local Variable
                    If Not discounts Is Nothing AndAlso discounts.Count > 0 Then
                        discounts.Clear()
                    End If
                    If Not discountsForWeb Is Nothing AndAlso discountsForWeb.Count > 0 Then
                        discountsForWeb.Clear()
                    End If
                    If Not discountsForProduct Is Nothing AndAlso discountsForProduct.Count > 0 Then
                        discountsForProduct.Clear()
                    End If
                    If Not _DiscountDetailsOnDiscountId Is Nothing AndAlso _DiscountDetailsOnDiscountId.Count > 0 Then
                        _DiscountDetailsOnDiscountId.Clear()
                    End If
                    If Not mbrGroups Is Nothing AndAlso mbrGroups.Count > 0 Then
                        mbrGroups.Clear()
                    End If
                    If Not mbrGroupDetails Is Nothing AndAlso mbrGroupDetails.Count > 0 Then
                        mbrGroupDetails.Clear()
                    End If
                    If Not discountCategories Is Nothing AndAlso discountCategories.Count > 0 Then
                        discountCategories.Clear()
                    End If
                    ' ProductPriceCache belongs to CacheLoader, so clearing it drops calculated
                    ' prices for every user of the loader, not just this instance.
                    If Not CacheLoader.ProductPriceCache Is Nothing AndAlso CacheLoader.ProductPriceCache.Count > 0 Then
                        CacheLoader.ProductPriceCache.Clear()
                    End If
                    If Not appOrgHash Is Nothing AndAlso appOrgHash.Count > 0 Then
                        appOrgHash.Clear()
                    End If
                ' Unlisted tables have no local copy here, so nothing needs clearing.
                Case Else
            End Select
        End Sub



#End Region

        ''' <summary>
        ''' Passes the literal value [ALL] as the CountryCode filter instead of omitting the filter,
        ''' so the result depends on how the loader matches that value.
        ''' </summary>
        Public ReadOnly Property CustomerAddressStructuresAll() As CustomerInfo.ICustomerAddressStructures Implements IApplicationDataCache.CustomerAddressStructuresAll
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("CountryCode", "[ALL]")
                Return LoadBOCFromCache(GetType(CustomerInfo.ICustomerAddressStructures), FilterList)
            End Get
        End Property
        ''' <summary>
        ''' A single RecordType filter. The collection comes straight from the loader without local
        ''' memoization.
        ''' </summary>
        Public ReadOnly Property CustomerAddressDetailStructures(ByVal RecordType As String) As CustomerInfo.ICustomerAddressDetailStructures Implements IApplicationDataCache.CustomerAddressDetailStructures
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("RecordType", RecordType)
                Return LoadBOCFromCache(GetType(CustomerInfo.ICustomerAddressDetailStructures), FilterList)
            End Get
        End Property
        ''' <summary>
        ''' Same type as CustomerAddressStructuresAll but filtered by the caller's country code.
        ''' </summary>
        Public ReadOnly Property CustomerAddressStructures(ByVal CountryCode As String) As CustomerInfo.ICustomerAddressStructures Implements IApplicationDataCache.CustomerAddressStructures
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("CountryCode", CountryCode)
                Return LoadBOCFromCache(GetType(CustomerInfo.ICustomerAddressStructures), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Phone structures for one country code, loaded through the loader with one filter.
        ''' </summary>
        Public ReadOnly Property PhoneStructures(ByVal CountryCode As String) As CustomerInfo.ICustomerPhoneStructures Implements IApplicationDataCache.PhoneStructures
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("CountryCode", CountryCode)
                Return LoadBOCFromCache(GetType(CustomerInfo.ICustomerPhoneStructures), FilterList)
            End Get
        End Property


        ''' <summary>
        ''' Reuses the cached Subsystem/Type collection and searches it for the code, so every code
        ''' of one type shares one cache entry instead of one entry per code.
        ''' </summary>
        Public ReadOnly Property ApplicationCode(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String) As ApplicationInfo.IApplicationCode Implements IApplicationDataCache.ApplicationCode
            Get
                Dim col As IBusinessObjectCollection
                col = ApplicationCodes(Subsystem, Type)
                ' FindObject searches the already loaded collection by the Code property.
                Return col.FindObject("Code", Code)
            End Get
        End Property

        ''' <summary>
        ''' Two filters, Subsystem and Type, in that order. ApplicationCode depends on this
        ''' collection for its search.
        ''' </summary>
        Public ReadOnly Property ApplicationCodes(ByVal Subsystem As String, ByVal Type As String) As ApplicationInfo.IApplicationCodes Implements IApplicationDataCache.ApplicationCodes
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("Subsystem", Subsystem)
                FilterList(1) = New CacheFilterItem("Type", Type)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationCodes), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Returns the organization only when exactly one row matches. Zero rows or several rows
        ''' both give Nothing.
        ''' </summary>
        Public ReadOnly Property ApplicationOrganization(ByVal OrganizationID As String) As ApplicationInfo.IApplicationOrganization Implements IApplicationDataCache.ApplicationOrganization
            Get
                Dim col As IBusinessObjectCollection = Me.ApplicationOrganizations(OrganizationID)
                If col IsNot Nothing AndAlso col.Count = 1 Then
                    Return col.Item(0)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Uses double-checked locking: the first ContainsKey skips the lock on the common path,
        ''' and the second one, inside the lock, stops a second thread from adding a key the first
        ''' has just added. Keys are organization IDs.
        ''' </summary>
        Public ReadOnly Property ApplicationOrganizations(ByVal OrganizationID As String) As ApplicationInfo.IApplicationOrganizations Implements IApplicationDataCache.ApplicationOrganizations
            Get
                If Not Me.appOrgHash.ContainsKey(OrganizationID) Then
                    SyncLock appOrgHash
                        If Not Me.appOrgHash.ContainsKey(OrganizationID) Then
                            Dim valCol As ApplicationInfo.IApplicationOrganizations
                            Dim valProp As IValuePropertyInfo
                            Dim FilterList As CacheFilterItem()
                            Dim strCode As String
                            Dim n As Integer
                            Dim filters(0) As CacheFilterItem
                            filters(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                            FilterList = filters
                            valCol = LoadBOCFromCache(GetType(ApplicationInfo.IApplicationOrganizations), FilterList)
                            'For each property with property type type id, loading the code list which will load the code property
                            For n = 0 To valCol.Schema.ValueProperties.Count - 1
                                valProp = valCol.Schema.ValueProperties(n)
                                ' The Count test keeps valCol(0) from being read on an empty
                                ' result. With no rows the loop only walks the schema.
                                If valProp.PropertyType = PropertyTypeEnum.TypeId AndAlso valCol.Count > 0 Then
                                    strCode = CType(valCol(0).GetPropertyValue(valProp.Name), Code).Code
                                End If

                            Next
                            ' Stored even when the collection is empty, so an organization with no
                            ' rows is not reloaded on later calls.
                            Me.appOrgHash.Add(OrganizationID, valCol)
                        End If
                    End SyncLock
                End If
                ' Checks again before reading, because CleanUpLocalVariables or Expire may clear
                ' appOrgHash between the add and this read. In that case the getter returns
                ' Nothing.
                If appOrgHash.ContainsKey(OrganizationID) Then
                    Return CType(Me.appOrgHash.Item(OrganizationID), ApplicationInfo.IApplicationOrganizations)
                End If

                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Same rule as ApplicationOrganization: a single match is returned, and zero or several
        ''' give Nothing. Here the collection is used without a Nothing check.
        ''' </summary>
        Public ReadOnly Property ApplicationOrganizationUnit(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ApplicationInfo.IApplicationOrganizationUnit Implements IApplicationDataCache.ApplicationOrganizationUnit
            Get
                Dim _col As IBusinessObjectCollection = Me.ApplicationOrganizationUnits(OrganizationID, OrganizationUnitID)
                If _col.Count = 1 Then
                    Return _col.Item(0)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Filtered by organization and unit ID. This is not memoized locally, so each call goes
        ''' through the loader.
        ''' </summary>
        Public ReadOnly Property ApplicationOrganizationUnits(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ApplicationInfo.IApplicationOrganizationUnits Implements IApplicationDataCache.ApplicationOrganizationUnits
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationOrganizationUnits), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Get the Customer Instance associated with the OrgLink... by specifying a SubCustomerId of NONE
        ''' </summary>
        ''' <param name="OrganizationID"></param>
        ''' <param name="OrganizationUnitID"></param>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ApplicationOrganizationUnitLinkCustomer(OrganizationID As String, OrganizationUnitID As String) As CustomerInfo.ICustomer Implements IApplicationDataCache.ApplicationOrganizationUnitLinkCustomer
            Get
                ' The organization and unit must resolve to exactly one row, because the next line
                ' reads MasterCustomerId from the result without a Nothing check.
                Dim applicationOrgUnitObj As IApplicationOrganizationUnit = ApplicationOrganizationUnit(OrganizationID, OrganizationUnitID)
                ' A unit whose MasterCustomerId is empty or only whitespace has no linked
                ' customer, so the getter returns Nothing without a customer lookup.
                If Not String.IsNullOrWhiteSpace(applicationOrgUnitObj.MasterCustomerId) Then
                    Dim customers As CustomerInfo.ICustomers
                    Dim filterList(1) As CacheFilterItem
                    filterList(0) = New CacheFilterItem("MasterCustomerID", applicationOrgUnitObj.MasterCustomerId)
                    ' SubCustomerId is passed as stored on the unit, so the customer is matched on
                    ' both parts of its ID.
                    filterList(1) = New CacheFilterItem("SubCustomerID", applicationOrgUnitObj.SubCustomerId)

                    customers = CacheLoader.LoadBOCFromCache(GetType(CustomerInfo.ICustomers), filterList)

                    ' Only a single matching customer is returned; duplicates or no match give
                    ' Nothing.
                    If customers.Count = 1 Then
                        Return customers(0)
                    End If
                    Return Nothing
                End If
                Return Nothing

            End Get
        End Property
        ''' <summary>
        ''' Three filters: Subsystem, Type and Code. The four-argument overload builds on this
        ''' result.
        ''' </summary>
        Public ReadOnly Property ApplicationSubCodes(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String) As ApplicationInfo.IApplicationSubcodes Implements IApplicationDataCache.ApplicationSubCodes
            Get
                Dim FilterList(2) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("Subsystem", Subsystem)
                FilterList(1) = New CacheFilterItem("Type", Type)
                FilterList(2) = New CacheFilterItem("Code", Code)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationSubcodes), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Takes the three-key collection and adds a Subcode filter, then Fill re-applies the
        ''' filters to narrow it.
        ''' </summary>
        Public ReadOnly Property ApplicationSubCodes(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String, ByVal Subcode As String) As ApplicationInfo.IApplicationSubcodes Implements IApplicationDataCache.ApplicationSubCodes
            Get
                Dim col As IBusinessObjectCollection
                col = ApplicationSubCodes(Subsystem, Type, Code)
                col.Filter.Add("Subcode", Subcode)
                col.Fill()
                Return col
            End Get
        End Property

        ''' <summary>
        ''' Returns the subcode only when the narrowed collection has exactly one row.
        ''' </summary>
        Public ReadOnly Property ApplicationSubCode(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String, ByVal SubCode As String) As ApplicationInfo.IApplicationSubcode Implements IApplicationDataCache.ApplicationSubCode
            Get
                Dim col As IBusinessObjectCollection
                col = ApplicationSubCodes(Subsystem, Type, Code, SubCode)
                If col.Count = 1 Then
                    Return CType(col.Item(0), IApplicationSubcode)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Filtered by Subsystem and Type. ApplicationType takes its single result from here.
        ''' </summary>
        Public ReadOnly Property ApplicationTypes(ByVal Subsystem As String, ByVal Type As String) As ApplicationInfo.IApplicationTypes Implements IApplicationDataCache.ApplicationTypes
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("Subsystem", Subsystem)
                FilterList(1) = New CacheFilterItem("Type", Type)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationTypes), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Exactly one type row is returned; zero or several give Nothing.
        ''' </summary>
        Public ReadOnly Property ApplicationType(ByVal Subsystem As String, ByVal Type As String) As ApplicationInfo.IApplicationType Implements IApplicationDataCache.ApplicationType
            Get
                Dim col As IBusinessObjectCollection
                col = ApplicationTypes(Subsystem, Type)
                If col.Count = 1 Then
                    Return CType(col.Item(0), IApplicationType)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Passing Nothing as the filter list asks the loader for the whole country table.
        ''' </summary>
        Public ReadOnly Property Countries() As ApplicationInfo.IApplicationCountries Implements IApplicationDataCache.Countries
            Get
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationCountries), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' Unlike most single-item getters here, this returns the first row whenever at least one
        ''' row matches, rather than requiring exactly one.
        ''' </summary>
        Public ReadOnly Property Country(ByVal CountryCode As String) As ApplicationInfo.IApplicationCountry Implements IApplicationDataCache.Country
            Get
                Dim cols As ApplicationInfo.IApplicationCountries
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("CountryCode", CountryCode)
                cols = LoadBOCFromCache(GetType(ApplicationInfo.IApplicationCountries), FilterList)
                If cols.Count > 0 Then
                    Return cols.Item(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Shipping master rows for one organization and unit. OrderShippingMaster narrows them
        ''' further.
        ''' </summary>
        Public ReadOnly Property OrderShippingMasters(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As OrderInfo.IOrderShippingMasters Implements IApplicationDataCache.OrderShippingMasters
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return CacheLoader.LoadBOCFromCache(GetType(OrderInfo.IOrderShippingMasters), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Narrows the organization's shipping masters by ship-via code and country code. Only a
        ''' unique match is returned.
        ''' </summary>
        Public ReadOnly Property OrderShippingMaster(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal ShipViaCode As String, ByVal CountryCode As String) As OrderInfo.IOrderShippingMaster Implements IApplicationDataCache.OrderShippingMaster
            Get
                Dim Col As IBusinessObjectCollection
                Col = OrderShippingMasters(OrganizationID, OrganizationUnitID)
                Col.Filter.Add("ShipViaCode", ShipViaCode)
                Col.Filter.Add("CountryCode", CountryCode)
                Col.Fill()
                If Col.Count = 1 Then
                    Return CType(Col.Item(0), OrderInfo.IOrderShippingMaster)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The base collection for the two overloads below, which add filters to it.
        ''' </summary>
        Public ReadOnly Property OrderShippingSimpleDetails(OrganizationID As String, OrganizationUnitID As String) As OrderInfo.IOrderShippingSimpleDetails Implements IApplicationDataCache.OrderShippingSimpleDetails
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return CacheLoader.LoadBOCFromCache(GetType(OrderInfo.IOrderShippingSimpleDetails), FilterList)
            End Get
        End Property
        ''' <summary>
        ''' Adds ShipViaCode and CountryCode filters to the organization's simple details and
        ''' refills. The whole narrowed collection is returned, so several rows are possible.
        ''' </summary>
        Public ReadOnly Property OrderShippingSimpleDetails(OrganizationID As String, OrganizationUnitID As String, ShipViaCode As String, CountryCode As String) As OrderInfo.IOrderShippingSimpleDetails Implements IApplicationDataCache.OrderShippingSimpleDetails
            Get
                Dim col As IBusinessObjectCollection = OrderShippingSimpleDetails(OrganizationID, OrganizationUnitID)
                col.Filter.Add("ShipViaCode", ShipViaCode)
                col.Filter.Add("CountryCode", CountryCode)
                col.Fill()
                Return col
            End Get
        End Property

        ''' <summary>
        ''' Same as the four-argument overload plus a ShippingCalculationCode filter.
        ''' </summary>
        Public ReadOnly Property OrderShippingSimpleDetails(OrganizationID As String, OrganizationUnitID As String, ShipViaCode As String, CountryCode As String, ShippingCalculationCode As String) As OrderInfo.IOrderShippingSimpleDetails Implements IApplicationDataCache.OrderShippingSimpleDetails
            Get
                Dim col As IBusinessObjectCollection = OrderShippingSimpleDetails(OrganizationID, OrganizationUnitID)
                col.Filter.Add("ShipViaCode", ShipViaCode)
                col.Filter.Add("CountryCode", CountryCode)
                col.Filter.Add("ShippingCalculationCode", ShippingCalculationCode)

                col.Fill()
                Return col
            End Get
        End Property


        ''' <summary>
        ''' additionalFilter is a comma list read by position. Example:
        ''' SHIP_VIA_CODE,UPS,COUNTRY_CODE,USA splits into four parts, giving ShipViaCode UPS from
        ''' part 1 and CountryCode USA from part 3. Empty parts are dropped by the split, so a blank
        ''' value leaves three parts, neither extra filter is set, and array entries 2 and 3 stay
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property OrderShippingSchedules(OrganizationID As String, OrganizationUnitID As String, Optional additionalFilter As String = "") As OrderInfo.IOrderShippingSchedules Implements IApplicationDataCache.OrderShippingSchedules
            Get
                Dim filters As String() = Nothing
                Dim FilterList As CacheFilterItem()
                Dim upperBound As Integer

                ' An upper bound of 3 sizes the array for four filters and 1 sizes it for two; the
                ' next lines fill slots 0 and 1 in both cases.
                If Not String.IsNullOrWhiteSpace(additionalFilter) Then
                    upperBound = 3
                    filters = additionalFilter.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
                Else
                    upperBound = 1
                End If

                FilterList = New CacheFilterItem(upperBound) {}
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                ' Both the marker text and exactly four parts are required before a part is used,
                ' so part positions 1 and 3 must hold the values.
                If additionalFilter.Contains("SHIP_VIA_CODE") AndAlso filters IsNot Nothing AndAlso filters.Length = 4 Then
                    FilterList(2) = New CacheFilterItem("ShipViaCode", filters(1))
                End If
                If additionalFilter.Contains("COUNTRY_CODE") AndAlso filters IsNot Nothing AndAlso filters.Length = 4 Then
                    FilterList(3) = New CacheFilterItem("CountryCode", filters(3))
                End If

                Return CacheLoader.LoadBOCFromCache(GetType(OrderInfo.IOrderShippingSchedules), FilterList)
            End Get
        End Property

        Public ReadOnly Property OrderShippingSchedules(OrganizationID As String, OrganizationUnitID As String, ShipViaCode As String, CountryCode As String) As OrderInfo.IOrderShippingSchedules Implements IApplicationDataCache.OrderShippingSchedules
            Get
                ' Builds the positional string parsed by the overload above, with the ship-via
                ' value second and the country fourth.
                Return OrderShippingSchedules(OrganizationID, OrganizationUnitID, $"SHIP_VIA_CODE,{ShipViaCode},COUNTRY_CODE,{CountryCode}")
            End Get
        End Property

        ''' <summary>
        ''' Domestic ship countries for an organization and unit, loaded without local memoization.
        ''' </summary>
        Public ReadOnly Property OrderDomesticShipCountries(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As OrderInfo.IOrderDomesticShipCountries Implements IApplicationDataCache.OrderDomesticShipCountries
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return CacheLoader.LoadBOCFromCache(GetType(OrderInfo.IOrderDomesticShipCountries), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Narrows the domestic countries by country code and returns the row only if exactly one
        ''' matches.
        ''' </summary>
        Public ReadOnly Property OrderDomesticShipCountry(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, CountryCode As String) As OrderInfo.IOrderDomesticShipCountry Implements IApplicationDataCache.OrderDomesticShipCountry
            Get
                Dim Col As IBusinessObjectCollection
                Col = OrderDomesticShipCountries(OrganizationID, OrganizationUnitID)
                Col.Filter.Add("CountryCode", CountryCode)
                Col.Fill()
                If Col.Count = 1 Then
                    Return CType(Col.Item(0), OrderInfo.IOrderDomesticShipCountry)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' The ActiveFlag filter set to Y means inactive free-shipping offers never reach
        ''' OrderFreeShipping.
        ''' </summary>
        Public ReadOnly Property OrderFreeShippings(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As OrderInfo.IOrderFreeShippings Implements IApplicationDataCache.OrderFreeShippings
            Get
                Dim FilterList(2) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")

                Return CacheLoader.LoadBOCFromCache(GetType(OrderInfo.IOrderFreeShippings), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' An empty ID selects the active offer that needs neither a coupon nor a market code; any
        ''' other ID selects that offer directly. In both cases only a unique match is returned. The
        ''' ID must not be Nothing, because its Length is read.
        ''' </summary>
        Public ReadOnly Property OrderFreeShipping(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal FreeShippinId As String) As OrderInfo.IOrderFreeShipping Implements IApplicationDataCache.OrderFreeShipping
            Get
                Dim col As IBusinessObjectCollection
                col = OrderFreeShippings(OrganizationID, OrganizationUnitID)
                If FreeShippinId.Length = 0 Then
                    col.Filter.Add("CouponOnlyFlag", "N")
                    col.Filter.Add("MarketCodeOnlyFlag", "N")
                Else
                    col.Filter.Add("FreeShippingId", FreeShippinId)
                End If
                col.Fill()
                If col.Count = 1 Then
                    Return CType(col.Item(0), OrderInfo.IOrderFreeShipping)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Filtered by one currency code. Currency returns the single match.
        ''' </summary>
        Public ReadOnly Property Currencies(ByVal CurrencyCode As String) As ApplicationInfo.IApplicationCurrencies Implements IApplicationDataCache.Currencies
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("CurrencyCode", CurrencyCode)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationCurrencies), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Returns the currency only for exactly one match. GetCurrencySymbol and the pricing code
        ''' depend on this Nothing result for unknown codes.
        ''' </summary>
        Public ReadOnly Property Currency(ByVal CurrencyCode As String) As ApplicationInfo.IApplicationCurrency Implements IApplicationDataCache.Currency
            Get
                Dim col As IBusinessObjectCollection
                col = Currencies(CurrencyCode)
                If col.Count = 1 Then
                    Return CType(col.Item(0), IApplicationCurrency)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Rates are sorted with the newest XrateDate first, both in the load request and again on
        ''' the result. Callers can then take Item(0) as the latest rate.
        ''' </summary>
        Public ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String) As ApplicationInfo.IApplicationExchangeRates Implements IApplicationDataCache.ExchangeRates
            Get
                Dim FilterList(0) As CacheFilterItem
                Dim Cols As ApplicationInfo.IApplicationExchangeRates
                FilterList(0) = New CacheFilterItem("BaseCurrencyCode", BaseCurrencyCode)
                Cols = LoadBOCFromCache(GetType(ApplicationInfo.IApplicationExchangeRates), FilterList, "XrateDate", System.ComponentModel.ListSortDirection.Descending)
                Cols.Sort("XrateDate", System.ComponentModel.ListSortDirection.Descending)
                Return Cols
            End Get
        End Property

        ''' <summary>
        ''' Same ordering as the single-currency overload, narrowed to one base and target pair.
        ''' </summary>
        Public ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String) As ApplicationInfo.IApplicationExchangeRates Implements IApplicationDataCache.ExchangeRates
            Get
                Dim FilterList(1) As CacheFilterItem
                Dim Cols As ApplicationInfo.IApplicationExchangeRates
                FilterList(0) = New CacheFilterItem("BaseCurrencyCode", BaseCurrencyCode)
                FilterList(1) = New CacheFilterItem("CurrencyCode", CurrencyCode)
                Cols = LoadBOCFromCache(GetType(ApplicationInfo.IApplicationExchangeRates), FilterList, "XrateDate", System.ComponentModel.ListSortDirection.Descending)
                Cols.Sort("XrateDate", System.ComponentModel.ListSortDirection.Descending)
                Return Cols
            End Get
        End Property

        ''' <summary>
        ''' Keeps rates dated on or before the given day, with the time part stripped, and re-sorts
        ''' newest first, so Item(0) is the rate in force on that day. Example: with rates on days
        ''' 1, 10 and 20 and a request for day 15, the result is day 10 then day 1.
        ''' </summary>
        Public ReadOnly Property ExchangeRates(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String, ByVal ExchangeRateDate As Date) As ApplicationInfo.IApplicationExchangeRates Implements IApplicationDataCache.ExchangeRates
            Get
                Dim Cols As ApplicationInfo.IApplicationExchangeRates
                Cols = ExchangeRates(BaseCurrencyCode, CurrencyCode)
                Cols.Filter.Add("XrateDate", QueryOperatorEnum.LessThanOrEqualAny, CStr(ExchangeRateDate.Date))
                Cols.Fill()
                Cols.Sort("XrateDate", System.ComponentModel.ListSortDirection.Descending)
                Return Cols
            End Get
        End Property

        ''' <summary>
        ''' Walks the newest-first list and returns the first rate dated on or before the requested
        ''' day whose EndDate is unset or not earlier than that day. Example: a rate from day 10
        ''' ending day 12, asked for day 15, is skipped, and an older open-ended rate is returned
        ''' instead.
        ''' </summary>
        Public ReadOnly Property ExchangeRate(ByVal BaseCurrencyCode As String, ByVal CurrencyCode As String, ByVal ExchangeRateDate As Date) As ApplicationInfo.IApplicationExchangeRate Implements IApplicationDataCache.ExchangeRate
            Get
                Dim Cols As ApplicationInfo.IApplicationExchangeRates
                Cols = ExchangeRates(BaseCurrencyCode, CurrencyCode)
                For Each rate As IApplicationExchangeRate In Cols
                    ' Nothing for a Date is its default value, so a request with no date matches
                    ' no rate and the getter returns Nothing.
                    If ExchangeRateDate.Date <> Nothing Then
                        If rate.XrateDate.Date <= ExchangeRateDate.Date Then
                            If rate.EndDate.Date <> Nothing Then
                                If rate.EndDate.Date < ExchangeRateDate.Date Then
                                    GoTo GoToNextExchangeRate
                                End If
                            End If
                            Return rate
                        End If
                    End If
' The GoTo lands on this label just before Next, which skips a rate whose end date has passed and
' moves on to the next one.
GoToNextExchangeRate:
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Cash accounts for one organization and unit. GLCashAccount narrows them.
        ''' </summary>
        Public ReadOnly Property GLCashAccounts(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As GeneralLedgerInfo.IGLCashAccounts Implements IApplicationDataCache.GLCashAccounts
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return LoadBOCFromCache(GetType(GeneralLedgerInfo.IGLCashAccounts), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Adds a CashAccount filter and refills; a single match is returned, otherwise Nothing.
        ''' </summary>
        Public ReadOnly Property GLCashAccount(ByVal OrganizationID As String, ByVal OrganizationUnitid As String, ByVal CashAccount As String) As GeneralLedgerInfo.IGLCashAccount Implements IApplicationDataCache.GLCashAccount
            Get
                Dim AccountList As GeneralLedgerInfo.IGLCashAccounts
                AccountList = GLCashAccounts(OrganizationID, OrganizationUnitid)
                AccountList.Filter.Add("CashAccount", CashAccount)
                AccountList.Fill()
                If AccountList.Count = 1 Then
                    Return AccountList.Item(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' System accounts for one organization and unit. GLSystemAccount narrows them.
        ''' </summary>
        Public ReadOnly Property GLSystemAccounts(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As GeneralLedgerInfo.IGLSystemAccounts Implements IApplicationDataCache.GLSystemAccounts
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return LoadBOCFromCache(GetType(GeneralLedgerInfo.IGLSystemAccounts), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Narrows by SystemAccount and returns the account only when it is unique.
        ''' </summary>
        Public ReadOnly Property GLSystemAccount(ByVal OrganizationID As String, ByVal OrganizationUnitid As String, ByVal SystemAccount As String) As GeneralLedgerInfo.IGLSystemAccount Implements IApplicationDataCache.GLSystemAccount
            Get
                Dim AccountList As GeneralLedgerInfo.IGLSystemAccounts
                AccountList = GLSystemAccounts(OrganizationID, OrganizationUnitid)
                AccountList.Filter.Add("SystemAccount", SystemAccount)
                AccountList.Fill()
                If AccountList.Count = 1 Then
                    Return AccountList.Item(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Searches the memoized group collection by MemberGroup, so repeated lookups for one
        ''' organization cost one load.
        ''' </summary>
        Public ReadOnly Property MembershipGroup(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String) As MembershipInfo.IMembershipGroup Implements IApplicationDataCache.MembershipGroup
            <DebuggerStepThrough> Get
                Dim col As MembershipInfo.IMembershipGroups
                col = MembershipGroups(OrganizationID, OrganizationUnitId)
                Return DirectCast(col.FindObject("MemberGroup", MemberGroup), MembershipInfo.IMembershipGroup)
            End Get
        End Property

        ''' <summary>
        ''' The filter array is built before taking the lock to keep the locked section short. The
        ''' inner ContainsKey stops a second thread from adding the key again.
        ''' </summary>
        Public ReadOnly Property MembershipGroups(ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As MembershipInfo.IMembershipGroups Implements IApplicationDataCache.MembershipGroups
            Get
                Dim key As String = $"{OrganizationID}__{OrganizationUnitId}"
                If Not mbrGroups.ContainsKey(key) Then
                    Dim FilterList(1) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitId)
                    SyncLock mbrGroups
                        If Not mbrGroups.ContainsKey(key) Then
                            mbrGroups.Add(key, LoadBOCFromCache(GetType(MembershipInfo.IMembershipGroups), FilterList))
                        End If
                    End SyncLock
                End If
                ' The Hashtable indexer returns Nothing for a missing key, so if the table is
                ' cleared right after the add, the caller gets Nothing rather than an exception.
                Return CType(mbrGroups.Item(key), MembershipInfo.IMembershipGroups)
            End Get
        End Property

        ''' <summary>
        ''' A ListDictionary carries the two property names and values, so FindObject matches rows
        ''' where both MemberGroup and Level1 agree.
        ''' </summary>
        Public ReadOnly Property MembershipGroupDetail(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal MemberGroup As String, ByVal Level1 As String) As MembershipInfo.IMembershipGroupDetail Implements IApplicationDataCache.MembershipGroupDetail
            Get
                Dim col As MembershipInfo.IMembershipGroupDetails
                col = MembershipGroupDetails(OrganizationID, OrganizationUnitId)
                Dim mcol As New Specialized.ListDictionary()
                mcol("MemberGroup") = MemberGroup
                mcol("Level1") = Level1
                Return DirectCast(col.FindObject(mcol), MembershipInfo.IMembershipGroupDetail)
            End Get
        End Property
        ''' <summary>
        ''' Same memoization pattern and key form as MembershipGroups, using the mbrGroupDetails
        ''' table.
        ''' </summary>
        Public ReadOnly Property MembershipGroupDetails(ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As MembershipInfo.IMembershipGroupDetails Implements IApplicationDataCache.MembershipGroupDetails
            Get
                Dim key As String = $"{OrganizationID}__{OrganizationUnitId}"
                If Not mbrGroupDetails.ContainsKey(key) Then
                    Dim FilterList(1) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitId)
                    SyncLock mbrGroupDetails
                        If Not mbrGroupDetails.ContainsKey(key) Then
                            mbrGroupDetails.Add(key, LoadBOCFromCache(GetType(MembershipInfo.IMembershipGroupDetails), FilterList))
                        End If
                    End SyncLock
                End If
                Return CType(mbrGroupDetails.Item(key), MembershipInfo.IMembershipGroupDetails)
            End Get
        End Property

        ''' <summary>
        ''' Report views linked to one screen, loaded through the loader with no local copy.
        ''' </summary>
        Public ReadOnly Property ReportsLinkedToScreen(ByVal ScreenLinked As String) As PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList Implements IApplicationDataCache.ReportsLinkedToScreen
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("ScreenLinked", ScreenLinked)
                Return LoadBOCFromCache(GetType(PersonaSecurityInfo.IPersonaSecurityOnlineReportViewList), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Memoizes active discounts per organization and unit. Inactive rows are filtered out by
        ''' the loader and never stored here.
        ''' </summary>
        Public ReadOnly Property ProductDiscounts(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ProductInfo.IProductDiscounts Implements IApplicationDataCache.ProductDiscounts
            Get
                Dim key As String = $"{OrganizationID}__{OrganizationUnitID}"
                If Not discounts.ContainsKey(key) Then
                    Dim FilterList(2) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                    FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")

                    SyncLock discounts
                        If Not discounts.ContainsKey(key) Then
                            discounts.Add(key, LoadBOCFromCache(GetType(ProductInfo.IProductDiscounts), FilterList))
                        End If
                    End SyncLock
                End If
                Return CType(discounts.Item(key), ProductInfo.IProductDiscounts)
            End Get
        End Property

        ''' <summary>
        ''' Loads the product's active discount detail rows, takes their distinct discount IDs, and
        ''' keeps the web discounts whose ID is in that set and whose Subsystem is empty or equal to
        ''' the given one. Example: details for discounts 5 and 7, with web discount 7 for another
        ''' subsystem, give just discount 5.
        ''' </summary>
        Public ReadOnly Property ProductDiscountsForProduct(ByVal OrganizationID As String, ByVal OrganizationUnitID As String, ByVal SybsystemParam As String, ByVal ParentProduct As String, ByVal ProductCode As String) As IEnumerable(Of DiscountDTO) Implements IApplicationDataCache.ProductDiscountsForProduct
            Get
                Dim key As String = $"{OrganizationID}__{OrganizationUnitID}__{ParentProduct}__{ProductCode}"
                If Not discountsForProduct.ContainsKey(key) Then
                    Dim FilterList(4) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                    FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")
                    FilterList(3) = New CacheFilterItem("ProductCode", ProductCode)
                    FilterList(4) = New CacheFilterItem("ParentProduct", ParentProduct)

                    ' While this lock is held, ProductDiscountsForWeb may take the discountsForWeb
                    ' lock. Any new code that holds both must take them in that same order so two
                    ' threads cannot wait on each other.
                    SyncLock discountsForProduct
                        If Not discountsForProduct.ContainsKey(key) Then
                            Dim discountDetails = CType(LoadBOCFromCache(GetType(ProductInfo.IProductDiscountDetails), FilterList), ProductInfo.IProductDiscountDetails)
                            Dim discountIds = (From discountDetail As ProductInfo.IProductDiscountDetail In discountDetails Select discountDetail.ProductDiscountId).Distinct()

                            Dim discounts As IEnumerable(Of DiscountDTO) = From discount In Me.ProductDiscountsForWeb(OrganizationID, OrganizationUnitID)
                                                                           Where discountIds.Contains(discount.DiscountId) AndAlso _
                                                                           (String.IsNullOrEmpty(discount.Subsystem) OrElse discount.Subsystem = SybsystemParam)
                                                                           Select discount

                            ' ToList runs the deferred query while the lock is held. Storing the
                            ' query itself would re-run it, against whatever the web table holds
                            ' then, each time the result is enumerated.
                            discountsForProduct.Add(key, discounts.ToList())
                        End If
                    End SyncLock
                End If

                Return CType(discountsForProduct(key), IEnumerable(Of DiscountDTO))
            End Get
        End Property

        ''' <summary>
        ''' Copies active discounts into DiscountDTO objects once per organization and unit, so
        ''' later readers get plain objects instead of business objects.
        ''' </summary>
        Public ReadOnly Property ProductDiscountsForWeb(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IEnumerable(Of DiscountDTO) Implements IApplicationDataCache.ProductDiscountsForWeb
            Get
                Dim key = $"{OrganizationID}__{OrganizationUnitID}"
                If Not discountsForWeb.ContainsKey(key) Then
                    Dim FilterList(2) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                    FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")

                    SyncLock discountsForWeb

                        If Not discountsForWeb.ContainsKey(key) Then
                            Dim discounts As ProductInfo.IProductDiscounts = LoadBOCFromCache(GetType(ProductInfo.IProductDiscounts), FilterList)
                            ' The collection is read by index through Enumerable.Range, one DTO
                            ' per row. ProductClassCode is read through its Code, so each discount
                            ' row must carry a class code object.
                            Dim discountDtos = From index In Enumerable.Range(0, discounts.Count) Let discount = discounts.Item(index) Select New DiscountDTO() With {.ActiveFlag = discount.ActiveFlag, .CanDisplayOnline = discount.QuantityDiscountDisplayForOnlineCustomersFlag,
                                        .Description = discount.Description, .DiscountId = discount.ProductDiscountId, .Percentage = discount.DiscountPercentage,
                                        .ProductClassCode = discount.ProductClassCode.Code, .QuantityFrom = discount.QuantityFrom, .QuantityTo = discount.QuantityTo, .Subsystem = discount.SubsystemString}

                            ' Materialized with ToList under the lock for the same reason as in
                            ' ProductDiscountsForProduct.
                            discountsForWeb.Add(key, discountDtos.ToList())
                        End If
                    End SyncLock
                End If

                Return CType(discountsForWeb(key), IEnumerable(Of DiscountDTO))
            End Get
        End Property

        ''' <summary>
        ''' Active discount categories per organization and unit. Only the ALL refresh clears them.
        ''' </summary>
        Public ReadOnly Property ProductDiscountCategories(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ProductInfo.IProductDiscountCategories Implements IApplicationDataCache.ProductDiscountCategories
            Get
                Dim key As String = $"{OrganizationID}__{OrganizationUnitID}"
                If Not discountCategories.ContainsKey(key) Then
                    Dim FilterList(2) As CacheFilterItem
                    FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                    FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                    FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")

                    SyncLock discountCategories
                        If Not discountCategories.ContainsKey(key) Then
                            discountCategories.Add(key, LoadBOCFromCache(GetType(ProductInfo.IProductDiscountCategories), FilterList))
                        End If
                    End SyncLock
                End If
                Return CType(discountCategories.Item(key), ProductInfo.IProductDiscountCategories)
            End Get
        End Property


        ''' <summary>
        ''' Looks up the component package behind a rate code and returns its package ID, subsystem
        ''' and short name, or Nothing if there is none. Example key: product 1001, structure LIST,
        ''' code STD give 1001_LIST_STD.
        ''' </summary>
        Public ReadOnly Property RateCodePackageComponent(ByVal productId As Long, ByVal rateStructure As String, ByVal rateCode As String) As Tuple(Of Long, String, String) Implements IApplicationDataCache.RateCodePackageComponent
            Get
                ' Key is productid + ratestructure + ratecode
                Dim key As String = $"{productId}_{rateStructure}_{rateCode}"
                Dim result As Tuple(Of Long, String, String) = Nothing
                ' The query runs outside the lock, so two threads missing the same key may both
                ' run it. Only the first result is stored, because the add is rechecked under the
                ' lock.
                If Not rateCodePackageComponents.ContainsKey(key) Then

                    Dim selectRequest As ISelectRequest = New SelectRequest("RateCodePackage")
                    Dim compPackageId As Long = 0
                    selectRequest.Tables.Add("PRODUCT_RATE_CODE")
                    selectRequest.Tables.Add("PRODUCT")
                    selectRequest.TableJoins.Add("PRODUCT_RATE_CODE_PRODUCT", "PRODUCT_RATE_CODE", "PRODUCT")
                    ' Joins COMPONENT_PACKAGE_ID on the rate code row with PRODUCT_ID, so the
                    ' PRODUCT columns read below belong to that package product.
                    selectRequest.TableJoins("PRODUCT_RATE_CODE_PRODUCT").ColumnJoins.Add("COMPONENT_PACKAGE_ID", "COMPONENT_PACKAGE_ID", "PRODUCT_ID", "PRODUCT_ID")

                    selectRequest.Tables("PRODUCT_RATE_CODE").ResultColumns.Add("COMPONENT_PACKAGE_ID")
                    selectRequest.Tables("PRODUCT").ResultColumns.Add("SUBSYSTEM")
                    selectRequest.Tables("PRODUCT").ResultColumns.Add("SHORT_NAME")

                    selectRequest.Parameters.Add(New ParameterItem("PRODUCT_RATE_CODE", "PRODUCT_ID", "PRODUCT_ID", productId.ToString()))
                    selectRequest.Parameters.Add(New ParameterItem("PRODUCT_RATE_CODE", "RATE_STRUCTURE", "RATE_STRUCTURE", rateStructure))
                    selectRequest.Parameters.Add(New ParameterItem("PRODUCT_RATE_CODE", "RATE_CODE", "RATE_CODE", rateCode))

                    Dim queryResult As IQueryResult = [Global].App.Execute(selectRequest)

                    ' Only the first row is used, and only when the query succeeded, returned a
                    ' table with rows and the package ID is not DBNull. Every other outcome leaves
                    ' result as Nothing.
                    If queryResult.Success AndAlso queryResult.DataSet IsNot Nothing AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 AndAlso
                        Not queryResult.DataSet.Tables(0).Rows(0)("COMPONENT_PACKAGE_ID") Is DBNull.Value Then
                        compPackageId = CType(queryResult.DataSet.Tables(0).Rows(0)("COMPONENT_PACKAGE_ID"), Int64)
                        Dim subsystem As String = CType(queryResult.DataSet.Tables(0).Rows(0)("SUBSYSTEM"), String)
                        Dim productShortName As String = CType(queryResult.DataSet.Tables(0).Rows(0)("SHORT_NAME"), String)
                        result = Tuple.Create(Of Long, String, String)(compPackageId, subsystem, productShortName)
                    End If

                    SyncLock rateCodePackageComponents
                        If Not rateCodePackageComponents.ContainsKey(key) Then
                            ' A miss is stored as Nothing, so a rate code without a package is not
                            ' queried again. ContainsKey then succeeds and the indexer returns
                            ' Nothing.
                            If (result Is Nothing) Then
                                rateCodePackageComponents.Add(key, Nothing)
                            Else
                                rateCodePackageComponents.Add(key, result)
                            End If
                        End If
                    End SyncLock
                End If

                ' Reads through the key, so a stored Nothing comes back as Nothing without a new
                ' query.
                Return CType(rateCodePackageComponents(key), Tuple(Of Long, String, String))

            End Get
        End Property



        ''' <summary>
        ''' Preloads discount details for every active discount of the organization in one loader
        ''' request, using the raw SQL condition passed to the loader. The returned collection is
        ''' not kept here.
        ''' </summary>
        Protected Sub InitializeBOCCacheDiscounts(ByVal OrganizationID As String, ByVal OrganizationUnitID As String)
            Dim FilterList(1) As CacheFilterItem
            FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
            FilterList(1) = New CacheFilterItem("OrganizationUnitId", OrganizationUnitID)

            CacheLoader.LoadBOCFromCache(GetType(IProductDiscountDetails), FilterList, Nothing, "PRODUCT_DISCOUNT_ID IN (select PRODUCT_DISCOUNT_ID from PRODUCT_DISCOUNT where ACTIVE_FLAG='Y') ", False)
        End Sub

        ''' <summary>
        ''' On the first call for any organization, runs the bulk preload once and sets the
        ''' INITIALIZED flag; that call's organization is the one preloaded. Each detail set is then
        ''' memoized under OrganizationID__OrganizationUnitId__ProductDiscountId, for example
        ''' ORG1__UNIT1__42.
        ''' </summary>
        Public ReadOnly Property ProductDiscountDetailsForDiscountId(ByVal OrganizationID As String, ByVal OrganizationUnitId As String, ByVal ProductDiscountId As String) As IBusinessObjectCollection Implements IApplicationDataCache.ProductDiscountDetailsForDiscountId
            Get

                Dim key As String


                Dim FilterList(2) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitId", OrganizationUnitId)
                FilterList(2) = New CacheFilterItem("ProductDiscountId", ProductDiscountId)


                key = $"{OrganizationID}__{OrganizationUnitId}__{ProductDiscountId}"

                'check if that initialized flag exists in the hash.
                If Not _DiscountDetailsOnDiscountId.ContainsKey("INITIALIZED") Then
                    SyncLock _DiscountDetailsOnDiscountId
                        If Not _DiscountDetailsOnDiscountId.ContainsKey("INITIALIZED") Then
                            'check if the initialized flag exists in the hash.....if not initialize for ALL active discounts
                            'This is one time initialization for all Active PROCUCT_DISCOUNT and PRODUCT_DISCOUNT_DETAILS rows
                            InitializeBOCCacheDiscounts(OrganizationID, OrganizationUnitId)
                            ' The flag is set only after the preload returns. If the preload
                            ' throws, the flag stays absent and the next call tries again.
                            _DiscountDetailsOnDiscountId("INITIALIZED") = True
                        End If
                    End SyncLock
                End If

                ' Discount Detail come from the same table... hence placing the results into one hash with many keys instead.
                If Not _DiscountDetailsOnDiscountId.ContainsKey(key) Then
                    SyncLock _DiscountDetailsOnDiscountId
                        If Not _DiscountDetailsOnDiscountId.ContainsKey(key) Then
                            ' Discount Details for a given discount: for each category of product:

                            _DiscountDetailsOnDiscountId.Add(key, LoadBOCFromCache(GetType(IProductDiscountDetails), FilterList))
                        End If
                    End SyncLock
                End If

                ' Returns Nothing if a refresh cleared the table after the add.
                Return CType(_DiscountDetailsOnDiscountId.Item(key), IBusinessObjectCollection)
            End Get
        End Property


        ''' <summary>
        ''' Pricing rows for one product, loaded through the loader by ProductID.
        ''' </summary>
        Public ReadOnly Property ProductPricingList(ByVal ProductID As Long) As IProductPricingList Implements IApplicationDataCache.ProductPricingList
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("ProductID", ProductID)
                Return LoadBOCFromCache(GetType(IProductPricingList), FilterList)
            End Get
        End Property
        ''' <summary>
        ''' Narrows the product's pricing rows to one rate structure by adding a filter and
        ''' refilling.
        ''' </summary>
        Public ReadOnly Property ProductPricingList(ByVal ProductID As Long, ByVal RateStructure As String) As IProductPricingList Implements IApplicationDataCache.ProductPricingList
            Get
                Dim col As IProductPricingList
                col = ProductPricingList(ProductID)
                col.Filter.Add("RateStructure", RateStructure)
                col.Fill()
                Return col
            End Get
        End Property

        ''' <summary>
        ''' Narrows to one rate structure and rate code, then tests the given PriceBeginDate and
        ''' PriceEndDate arguments against today's server date. The first row is returned when the
        ''' begin date is on or before today and the end date is today or later or Date.MinValue. A
        ''' default begin date returns Nothing.
        ''' </summary>
        Public ReadOnly Property ProductPrice(ByVal ProductID As Long, ByVal RateStructure As String, ByVal RateCode As String, ByVal PriceBeginDate As Date, ByVal PriceEndDate As Date) As IProductPricing Implements IApplicationDataCache.ProductPrice
            Get
                Dim col As IProductPricingList
                col = ProductPricingList(ProductID)
                col.Filter.Add("RateStructure", RateStructure)
                col.Filter.Add("RateCode", RateCode)
                col.Fill()
                If PriceBeginDate.Date <> Nothing Then
                    For Each Price As IProductPricing In col
                        If PriceBeginDate.Date <= [Global].App.ServerDateTime.Date _
                        AndAlso (PriceEndDate.Date >= [Global].App.ServerDateTime.Date Or PriceEndDate.Date = Date.MinValue.Date) Then
                            Return Price
                        End If
                    Next
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Rate structures are loaded through the CachedRateStructs type and sorted by SortOrder
        ''' ascending. The FindObject lookups below therefore see the lowest SortOrder first.
        ''' </summary>
        Public ReadOnly Property RateStructures(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As IRateStructures Implements IApplicationDataCache.RateStructures
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return CacheLoader.LoadBOCFromCache(GetType(CachedRateStructs), FilterList, "SortOrder", System.ComponentModel.ListSortDirection.Ascending)
            End Get
        End Property

        ''' <summary>
        ''' Finds a rate structure by its code within the sorted organization list.
        ''' </summary>
        Public ReadOnly Property RateStructure(ByVal OrganizationID As String, ByVal OrganizationUnitid As String, ByVal RateStructureCode As String) As IRateStructure Implements IApplicationDataCache.RateStructure
            Get
                Dim AccountList As IBusinessObjectCollection
                AccountList = CType(RateStructures(OrganizationID, OrganizationUnitid), IBusinessObjectCollection)
                Return CType(AccountList.FindObject("RateStructure", RateStructureCode), IRateStructure)
            End Get
        End Property

        ''' <summary>
        ''' Returns the structure flagged as default, searching in SortOrder order.
        ''' </summary>
        Public ReadOnly Property DefaultRateStructure(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ProductInfo.IRateStructure Implements IApplicationDataCache.DefaultRateStructure
            Get
                Dim AccountList As IBusinessObjectCollection
                AccountList = CType(RateStructures(OrganizationID, OrganizationUnitID), IBusinessObjectCollection)
                Return CType(AccountList.FindObject("DefaultStructureFlag", True), IRateStructure)
            End Get
        End Property

        ''' <summary>
        ''' Returns the structure flagged for member pricing, searched in the same sorted list.
        ''' </summary>
        Public ReadOnly Property MemberRateStructure(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ProductInfo.IRateStructure Implements IApplicationDataCache.MemberRateStructure
            Get
                Dim AccountList As IBusinessObjectCollection
                AccountList = CType(RateStructures(OrganizationID, OrganizationUnitID), IBusinessObjectCollection)
                Return CType(AccountList.FindObject("MemberPriceFlag", True), IRateStructure)
            End Get
        End Property

        ''' <summary>
        ''' Only active rate structure defaults are loaded, using the ActiveFlag value Y.
        ''' </summary>
        Public ReadOnly Property RateStructureDefaults(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As ProductInfo.IRateStructureDefaults Implements IApplicationDataCache.RateStructureDefaults
            Get
                Dim FilterList(2) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                FilterList(2) = New CacheFilterItem("ActiveFlag", "Y")
                Return LoadBOCFromCache(GetType(IRateStructureDefaults), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Receipt types for one organization and unit. ARReceiptType narrows them.
        ''' </summary>
        Public ReadOnly Property ARReceiptTypes(ByVal OrganizationID As String, ByVal OrganizationUnitID As String) As AccountingInfo.IARReceiptTypes Implements IApplicationDataCache.ARReceiptTypes
            Get
                Dim FilterList(1) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("OrganizationID", OrganizationID)
                FilterList(1) = New CacheFilterItem("OrganizationUnitID", OrganizationUnitID)
                Return LoadBOCFromCache(GetType(AccountingInfo.IARReceiptTypes), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' Adds a ReceiptTypeCode filter and refills; a unique match is returned, otherwise
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property ARReceiptType(ByVal OrganizationID As String, ByVal OrganizationUnitid As String, ByVal ReceiptTypeCode As String) As AccountingInfo.IARReceiptType Implements IApplicationDataCache.ARReceiptType
            Get
                Dim List As AccountingInfo.IARReceiptTypes
                List = ARReceiptTypes(OrganizationID, OrganizationUnitid)
                List.Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
                List.Fill()
                If List.Count = 1 Then
                    Return List.Item(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the subsystem only when the code matches exactly one row.
        ''' </summary>
        Public ReadOnly Property SubSystem(ByVal SubSystemCode As String) As ApplicationInfo.IApplicationSubsystem Implements IApplicationDataCache.SubSystem
            Get
                Dim col As IBusinessObjectCollection
                col = SubSystems(SubSystemCode)
                If col.Count = 1 Then
                    Return CType(col.Item(0), IApplicationSubsystem)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Nothing as the filter list loads every subsystem row.
        ''' </summary>
        Public ReadOnly Property SubSystems() As ApplicationInfo.IApplicationSubsystems Implements IApplicationDataCache.SubSystems
            Get
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationSubsystems), Nothing)
            End Get
        End Property

        ''' <summary>
        ''' One Subsystem filter; SubSystem uses this collection for its single-row check.
        ''' </summary>
        Public ReadOnly Property SubSystems(ByVal SubsystemCode As String) As ApplicationInfo.IApplicationSubsystems Implements IApplicationDataCache.SubSystems
            Get
                Dim FilterList(0) As CacheFilterItem
                FilterList(0) = New CacheFilterItem("Subsystem", SubsystemCode)
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationSubsystems), FilterList)
            End Get
        End Property

        ''' <summary>
        ''' The first call loads and fills the collection for the organization passed then, and it
        ''' is kept from that point on. Later calls return the same object whatever arguments they
        ''' pass.
        ''' </summary>
        Private ReadOnly Property PWFParameters(ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As WebInfo.IWebPwfParameters
            Get
                If Me.pwfParametersTable Is Nothing Then
                    SyncLock pwfParametersSyncLock
                        If Me.pwfParametersTable Is Nothing Then
                            Me.pwfParametersTable = [Global].GetCollection(OrganizationID, OrganizationUnitId, NamespaceEnum.WebInfo, "WebPwfParameters")
                            Me.pwfParametersTable.Fill()
                        End If
                    End SyncLock
                End If
                Return Me.pwfParametersTable
            End Get
        End Property

        Public ReadOnly Property PWFParameter(ByVal parameterName As String) As WebInfo.IWebPwfParameter Implements IApplicationDataCache.PWFParameter
            Get
                ' Always asks with the literal values NULL for organization and unit, then
                ' searches the shared collection by ParameterName.
                Return DirectCast(Me.PWFParameters("NULL", "NULL").FindObject("ParameterName", parameterName), WebInfo.IWebPwfParameter)

            End Get
        End Property
#Region "Product/Connect Related Functions"

        ''' <summary>
        ''' Forwards product IDs to the loader so their product rows are in its cache before pricing
        ''' reads them.
        ''' </summary>
        Public Sub LoadProductsFromCache(ByVal ProductIds() As String) Implements IApplicationDataCache.LoadProductsFromCache
            CacheLoader.LoadProductsFromCache(ProductIds)
        End Sub

        ''' <summary>
        ''' Primary Entry Point for Decoupled API's to get the product YourPrices
        ''' </summary>
        ''' <param name="apiParams"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Date: 16 June 2014
        ''' </remarks>
        Public Function GetProductPricingInfoFromCacheForEntities(apiParams As MilerelApiParams, filter As String) As MilerelAPIIntegration.APIReturnCollection Implements IApplicationDataCache.GetProductPricingInfoFromCacheForEntities

            ' The product view schema must be in place before any product or price cache read, so
            ' every product entry point here checks it first.
            If Not CacheLoader.IsProductViewSchemaEnforced Then
                CacheLoader.EnforceProductViewSchema(GetType(ICalmedorWebProductViewList))
            End If


            ' Reads price rows matching the filter from the cache only. The organization's default
            ' currency comes from the data-services organization, which must resolve to a single
            ' row.
            Dim dataRows As Data.DataRow() = CacheLoader.LoadProductPricesBasedOnFilterFromCacheOnly(filter)
            Dim applicationDefaultCurrencyCode As String = Me.ApplicationOrganization(Core.BusinessObjectCollection.GetDataServicesOrgID()).CurrencyCodeString
            Dim productAttributes As Data.DataRow
            Dim currencyFilterItem As MilerelApiFilterParam = apiParams.Filters.FirstOrDefault(Function(f) f.ColumnName = "CurrencyCodeString")

            Dim currencyCode As String
            Dim formattedPrice As String
            Dim currencySymbol As String
            ' Without a CurrencyCodeString filter the requested currency is USD.
            ' GetProductPriceCacheForEntities, in contrast, falls back to the organization's
            ' default currency.
            If (currencyFilterItem Is Nothing) Then
                currencyCode = "USD"
            Else
                currencyCode = currencyFilterItem.Value
            End If

            Dim apiReturnCollection = New APIReturnCollection()
            For Each row As Data.DataRow In dataRows
                ' Each price row's product is read from the product cache; rows whose product is
                ' not cached are skipped.
                productAttributes = CacheLoader.LoadProductsFromCache(row("PRODUCT_ID").ToString())
                If productAttributes IsNot Nothing Then

                    ' Appending String.Empty turns a DBNull lock code into an empty string. A
                    ' product is priced only when it has no currency lock or is locked to the
                    ' requested currency.
                    If (productAttributes("CURRENCY_LOCK_CODE") & String.Empty) = currencyCode OrElse (productAttributes("CURRENCY_LOCK_CODE") & String.Empty) = String.Empty Then
                        Dim apiReturnValues = New APIReturnValues()
                        apiReturnValues.Add(New APIReturnValue("ProductId", row("PRODUCT_ID")))
                        apiReturnValues.Add(New APIReturnValue("RateStructureString", row("RATE_STRUCTURE")))
                        apiReturnValues.Add(New APIReturnValue("RateCodeString", row("RATE_CODE")))
                        apiReturnValues.Add(New APIReturnValue("RateCodeDescription", row("RATE_CODE_DESCR")))
                        currencySymbol = String.Empty

                        ' Every price row is returned. A row already in the requested currency
                        ' keeps its stored price, and any other row is converted. Example: a rate
                        ' code priced in USD and in CAD, requested in CAD, gives two entries, both
                        ' in CAD.
                        If (row("CURRENCY_CODE") = currencyCode) Then
                            apiReturnValues.Add(New APIReturnValue("CurrencyCodeString", row("CURRENCY_CODE")))
                            If (Me.Currency(CType(row("CURRENCY_CODE") & String.Empty, String)) IsNot Nothing) Then
                                currencySymbol = Me.Currency(CType(row("CURRENCY_CODE") & String.Empty, String)).CurrencySymbol
                            End If
                            apiReturnValues.Add(New APIReturnValue("CurrencySymbol", currencySymbol))
                            apiReturnValues.Add(New APIReturnValue("Price", row("PRICE")))
                            ' The price is formatted with two decimals after the symbol. Example:
                            ' a price of 15 with symbol S gives S15.00; with no symbol, the
                            ' currency code is used, as in CAD15.00.
                            formattedPrice = String.Format("{0}{1:0.00}", GetCurrencySymbol(row("CURRENCY_CODE").ToString()), row("PRICE"))

                        Else

                            apiReturnValues.Add(New APIReturnValue("CurrencyCodeString", currencyCode))
                            If (Me.Currency(currencyCode) IsNot Nothing) Then
                                currencySymbol = Me.Currency(currencyCode).CurrencySymbol
                            End If
                            apiReturnValues.Add(New APIReturnValue("CurrencySymbol", currencySymbol))

                            ' Converts from the row's currency to the requested one through the
                            ' organization's default currency; see
                            ' GetProductPriceWithExchangedRate for the two paths.
                            Dim calculatedPrice As Decimal = GetProductPriceWithExchangedRate(CType(row("PRICE"), Decimal), CType(row("CURRENCY_CODE"), String), currencyCode, applicationDefaultCurrencyCode)
                            apiReturnValues.Add(New APIReturnValue("Price", calculatedPrice))
                            formattedPrice = String.Format("{0}{1:0.00}", GetCurrencySymbol(currencyCode), calculatedPrice)
                        End If

                        apiReturnValues.Add(New APIReturnValue("DefaultWebRate", row("DEFAULT_RATE_WEB_FLAG")))
                        apiReturnValues.Add(New APIReturnValue("FormattedPrice", formattedPrice))
                        apiReturnValues.Add(New APIReturnValue("SortOrder", row("RATE_CODE_SORT_ORDER")))
                        apiReturnValues.Add(New APIReturnValue("NumberOfMonths", row("NO_OF_UNITS")))
                        apiReturnValues.Add(New APIReturnValue("ProrateAmountFlag", row("PRORATE_AMOUNT_FLAG")))
                        apiReturnCollection.Add(apiReturnValues)

                    End If
                End If
            Next
            Return apiReturnCollection

        End Function


        ''' <summary>
        ''' Get the Currency Symbol to be displayed with the QB Price
        ''' </summary>
        ''' <param name="currencyCode"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetCurrencySymbol(ByVal currencyCode As String) As String
            ' Shared, so it cannot use Me and reads the currency through
            ' CachedApplicationData.ApplicationDataCache instead. An unknown code, or a currency
            ' with an empty symbol, falls back to the code itself.
            Dim currencySymbol As String = String.Empty
            Dim applicationCurrecy As IApplicationCurrency
            applicationCurrecy = CachedApplicationData.ApplicationDataCache.Currency(currencyCode)
            If applicationCurrecy IsNot Nothing Then currencySymbol = applicationCurrecy.CurrencySymbol
            If (String.IsNullOrEmpty(currencySymbol)) Then
                currencySymbol = currencyCode
            End If
            Return currencySymbol
        End Function

        ''' <summary>
        ''' Deals with the NEW Product Price being introduced for the orchestration Apis
        ''' </summary>
        ''' <param name="apiParams"></param>
        ''' <param name="OrgId"></param>
        ''' <param name="OrgUnitId"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Date: 16 June 2014
        ''' </remarks>
        Public Function GetProductPriceCacheForEntities(apiParams As MilerelApiParams, OrgId As String, OrgUnitId As String) As MilerelAPIIntegration.APIReturnCollection Implements IApplicationDataCache.GetProductPriceCacheForEntities

            If Not CacheLoader.IsProductViewSchemaEnforced Then
                CacheLoader.EnforceProductViewSchema(GetType(ICalmedorWebProductViewList))
            End If

            Dim productIds As New List(Of String)


            Dim orgIdToApply As String = OrgId
            Dim orgUnitIdToApply As String = OrgUnitId

            Dim requestedCurrencyToApply As String = Nothing

            Dim applicationDefaultCurrency As String
            Dim productCacheKeys As New List(Of String)()
            Dim returnCollection As MilerelAPIIntegration.APIReturnCollection

            ' ProductId filters add up to a list of products. YourRateStructure filters add up to
            ' an ordered list of rate structures. The last YourCurrencyCode filter wins. Other
            ' columns are ignored.
            For Each filterParam As MilerelApiFilterParam In apiParams.Filters
                Select Case filterParam.ColumnName
                    Case "ProductId"
                        productIds.Add(filterParam.Value)
                    Case "YourRateStructure"
                        productCacheKeys.Add(filterParam.Value)
                    Case "YourCurrencyCode"
                        requestedCurrencyToApply = filterParam.Value
                    Case Else

                End Select
            Next

            ' At least one ProductId filter is required; without one the method throws before
            ' touching any cache.
            If productIds.Count = 0 Then Throw New Exception("Could not find ProductId filter")

            Dim productCacheKeysArray = productCacheKeys.ToArray()
            Dim productIdsArray = productIds.ToArray()


            ' Loads all requested product rows in one call before the per-product pricing loop
            ' reads prices.
            LoadProductsFromCache(productIdsArray)

            ' Empty organization or unit IDs fall back to the data-services organization and unit.
            ' That organization's currency then becomes the base currency and the default
            ' requested currency.
            If String.IsNullOrEmpty(orgIdToApply) Then
                orgIdToApply = Core.BusinessObjectCollection.GetDataServicesOrgID()
            End If
            If String.IsNullOrEmpty(orgUnitIdToApply) Then
                orgUnitIdToApply = Core.BusinessObjectCollection.GetDataServicesOrgUnitID()
            End If

            applicationDefaultCurrency = ApplicationOrganization(orgIdToApply).CurrencyCodeString

            If String.IsNullOrEmpty(requestedCurrencyToApply) Then
                requestedCurrencyToApply = applicationDefaultCurrency
            End If

            Dim listRs As String = "LIST"
            Dim memberRs As String = "MEMBER"


            ' RateStructure can have more than one values
            If productCacheKeysArray Is Nothing OrElse productCacheKeysArray.Length = 0 Then
                productCacheKeysArray = {listRs}
            End If
            Dim productCacheKey As String
            Dim priceListKey As String
            Dim priceMemberKey As String
            ' Keys are product|structures|currency. Example: product 1001, structures MEMBER then
            ' LIST, currency USD give 1001|MEMBER,LIST|USD, plus 1001|LIST|USD and
            ' 1001|MEMBER|USD. The filter order matters, because structures are tried in that
            ' order and the order is part of the key.
            Dim cacheKeysAsString As String = String.Join(",", productCacheKeysArray)
            Dim listRateStructureKey = String.Join(",", {listRs})
            Dim memberRateStructureKey = String.Join(",", {memberRs})

            returnCollection = New MilerelAPIIntegration.APIReturnCollection()
            For Each productId As String In productIdsArray
                productCacheKey = $"{productId}|{cacheKeysAsString}|{requestedCurrencyToApply}"
                priceListKey = $"{productId}|{listRateStructureKey}|{requestedCurrencyToApply}"
                priceMemberKey = $"{productId}|{memberRateStructureKey}|{requestedCurrencyToApply}"

                ' Only missing keys are calculated. CalculateProductYourPrice stores nothing when
                ' no price is found, so a product without a price is recalculated on every
                ' request.
                If Not CacheLoader.ProductPriceCache.ContainsKey(productCacheKey) Then
                    CalculateProductYourPrice(productId, productCacheKeysArray, requestedCurrencyToApply, applicationDefaultCurrency, productCacheKey)
                End If

                If Not CacheLoader.ProductPriceCache.ContainsKey(priceListKey) Then
                    CalculateProductYourPrice(productId, {listRs}, requestedCurrencyToApply, applicationDefaultCurrency, priceListKey)
                End If
                If Not CacheLoader.ProductPriceCache.ContainsKey(priceMemberKey) Then
                    CalculateProductYourPrice(productId, {memberRs}, requestedCurrencyToApply, applicationDefaultCurrency, priceMemberKey)
                End If

                Dim responseCollection As MilerelAPIIntegration.APIReturnValues = New MilerelAPIIntegration.APIReturnValues()
                responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ProductId", productId))
                Dim hasData As Boolean = False

                ' The three blocks below emit the same nine fields with prefixes Your, List and
                ' Mem. Missing prices give zeros and empty strings, but the Pk rate-structure
                ' field always holds the key structures.
                If CacheLoader.ProductPriceCache.ContainsKey(productCacheKey) AndAlso CacheLoader.ProductPriceCache(productCacheKey) IsNot Nothing Then
                    hasData = True
                    Dim yourPriceObject = CacheLoader.ProductPriceCache(productCacheKey)
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPrice", yourPriceObject.Price))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPriceInBaseCurrency", yourPriceObject.PriceInBaseCurrency))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourComparisonPrice", yourPriceObject.ComparisonPrice))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateStructure", yourPriceObject.RateStructure))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateCode", yourPriceObject.RateCode))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateCodeDescr", yourPriceObject.RateCodeDescr))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourCurrencyCode", yourPriceObject.CurrencyCode))
                    ' The symbol is read from Currency without a Nothing check, so the cached
                    ' price's currency must exist in the currency table.
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourCurrencySymbol", Currency(yourPriceObject.CurrencyCode).CurrencySymbol))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPkRateStructures", cacheKeysAsString))
                Else
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPriceInBaseCurrency", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourComparisonPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateStructure", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourRateCodeDescr", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourCurrencyCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourCurrencySymbol", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("YourPkRateStructures", cacheKeysAsString))
                End If

                If CacheLoader.ProductPriceCache.ContainsKey(priceListKey) AndAlso CacheLoader.ProductPriceCache(priceListKey) IsNot Nothing Then
                    hasData = True
                    Dim yourPriceObject = CacheLoader.ProductPriceCache(priceListKey)
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPrice", yourPriceObject.Price))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPriceInBaseCurrency", yourPriceObject.PriceInBaseCurrency))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListComparisonPrice", yourPriceObject.ComparisonPrice))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateStructure", yourPriceObject.RateStructure))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateCode", yourPriceObject.RateCode))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateCodeDescr", yourPriceObject.RateCodeDescr))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListCurrencyCode", yourPriceObject.CurrencyCode))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListCurrencySymbol", Currency(yourPriceObject.CurrencyCode).CurrencySymbol))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPkRateStructures", listRateStructureKey))
                Else
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPriceInBaseCurrency", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListComparisonPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateStructure", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListRateCodeDescr", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListCurrencyCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListCurrencySymbol", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("ListPkRateStructures", listRateStructureKey))
                End If

                If CacheLoader.ProductPriceCache.ContainsKey(priceMemberKey) AndAlso CacheLoader.ProductPriceCache(priceMemberKey) IsNot Nothing Then
                    hasData = True
                    Dim yourPriceObject = CacheLoader.ProductPriceCache(priceMemberKey)
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPrice", yourPriceObject.Price))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPriceInBaseCurrency", yourPriceObject.PriceInBaseCurrency))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemComparisonPrice", yourPriceObject.ComparisonPrice))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateStructure", yourPriceObject.RateStructure))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateCode", yourPriceObject.RateCode))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateCodeDescr", yourPriceObject.RateCodeDescr))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemCurrencyCode", yourPriceObject.CurrencyCode))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemCurrencySymbol", Currency(yourPriceObject.CurrencyCode).CurrencySymbol))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPkRateStructures", memberRateStructureKey))
                Else
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPriceInBaseCurrency", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemComparisonPrice", 0))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateStructure", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemRateCodeDescr", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemCurrencyCode", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemCurrencySymbol", String.Empty))
                    responseCollection.Add(New MilerelAPIIntegration.APIReturnValue("MemPkRateStructures", memberRateStructureKey))
                End If

                ' A product with no your, list or member price is left out of the response
                ' entirely rather than returned with zeros.
                If hasData Then
                    returnCollection.Add(responseCollection)
                End If

            Next
            Return returnCollection

        End Function

        ''' <summary>
        ''' Product icons come straight from the loader; ForceFill is passed through to it
        ''' unchanged.
        ''' </summary>
        Public ReadOnly Property GetProductIconsFromCache(productId As String, Optional ForceFill As Boolean = False) As MilerelAPIIntegration.APIReturnCollection Implements IApplicationDataCache.GetProductIconsFromCache
            Get
                If Not CacheLoader.IsProductViewSchemaEnforced Then
                    CacheLoader.EnforceProductViewSchema(GetType(ICalmedorWebProductViewList))
                End If

                Return CacheLoader.LoadProductIconsFromCache(productId, ForceFill)
            End Get
        End Property

        ''' <summary>
        ''' Component products come from the loader under the same schema check and ForceFill rule
        ''' as the icons.
        ''' </summary>
        Public ReadOnly Property GetProductComponentsFromCache(productId As String, Optional ForceFill As Boolean = False) As MilerelAPIIntegration.APIReturnCollection Implements IApplicationDataCache.GetProductComponentsFromCache
            Get
                If Not CacheLoader.IsProductViewSchemaEnforced Then
                    CacheLoader.EnforceProductViewSchema(GetType(ICalmedorWebProductViewList))
                End If

                Return CacheLoader.LoadComponentProductsFromCache(productId, ForceFill)
            End Get
        End Property

        Public ReadOnly Property GetWebEnabledProductsWithPriceFromCache(productIds() As String, rateStructures() As String,
                                                                         requestedCurrencyCode As String, baseCurrencyCode As String,
                                                                         listRS As String, memberRS As String) As ICalmedorWebProductViewList Implements IApplicationDataCache.GetWebEnabledProductsWithPriceFromCache
            Get
                If Not CacheLoader.IsProductViewSchemaEnforced Then
                    CacheLoader.EnforceProductViewSchema(GetType(ICalmedorWebProductViewList))
                End If

                ' Product rows are turned into view objects, and each object then gets three price
                ' sets. The member set uses memberRS then listRS, so a product with no member
                ' price shows its list price as the member price.
                Dim calmedorWebProductViewList1 As List(Of DataRow) = CacheLoader.LoadProductsFromCache(productIds)
                Dim calmedorWebProductViews As ICalmedorWebProductViewList = CacheLoader.GetCollectionFromDataRows(GetType(ICalmedorWebProductViewList), calmedorWebProductViewList1)
                For Each calmedorWebProductView As ICalmedorWebProductView In calmedorWebProductViews
                    'load your prices
                    UpdateProductPrice(calmedorWebProductView, rateStructures, requestedCurrencyCode, baseCurrencyCode, "YOURPRICE")
                    'load list prices
                    UpdateProductPrice(calmedorWebProductView, {listRS}, requestedCurrencyCode, baseCurrencyCode, "LIST")
                    'load member price
                    UpdateProductPrice(calmedorWebProductView, {memberRS, listRS}, requestedCurrencyCode, baseCurrencyCode, "MEMBER")
                Next
                Return calmedorWebProductViews
            End Get
        End Property

        ''' <summary>
        ''' Chooses the pricing source by product type. Type U products with the group sale flag
        ''' take group minimum and maximum comparison prices for LIST and MEMBER, but not YOURPRICE.
        ''' Type U products without that flag are left unchanged. Fixed packages are summed from
        ''' their components. All others read the cached default-rate price.
        ''' </summary>
        Private Sub UpdateProductPrice(bo As ICalmedorWebProductView, rateStructures As String(), requestedCurrencyCode As String, baseCurrencyCode As String, priceType As String)
            Dim priceAndProductKey As String
            If (bo.ProductTypeCodeString = "U") Then
                If (bo.DisplayGroupSalePriceFlag) Then
                    Select Case priceType
                        Case "LIST"
                            bo.ListPrice = bo.MinimumGroupListComparisonPrice
                            bo.ListPriceInBaseCurrency = bo.MinimumGroupListComparisonPrice
                            bo.ListComparisonPrice = bo.MaximumGroupListComparisonPrice
                            ' A group sale end date is copied only when it is today or later, so
                            ' past end dates leave the field unchanged.
                            If (bo.GroupSaleEndDate >= [Global].App.ServerDateTime.Date) Then
                                bo.ListSaleEndDate = bo.GroupSaleEndDate
                            End If
                        Case "MEMBER"

                            bo.MemberPrice = bo.MinimumGroupMemberComparisonPrice
                            bo.MemberPriceInBaseCurrency = bo.MinimumGroupMemberComparisonPrice
                            bo.MemberComparisonPrice = bo.MaximumGroupMemberComparisonPrice
                            If (bo.GroupSaleEndDate >= [Global].App.ServerDateTime.Date) Then
                                bo.MemberSaleEndDate = bo.GroupSaleEndDate
                            End If
                        Case Else

                    End Select
                End If
            ElseIf (bo.Subsystem = "PCK" AndAlso bo.PackageSelectionTypeCodeString = "FIXED") Then
                UpdatePackagePrice(bo, rateStructures, requestedCurrencyCode, baseCurrencyCode, priceType)
            Else
                ' cached price
                priceAndProductKey = $"{bo.ProductId}|{String.Join(",", rateStructures)}|{requestedCurrencyCode}"

                ' Same key form as GetProductPriceCacheForEntities, so prices calculated by either
                ' path are shared through ProductPriceCache.
                If Not CacheLoader.ProductPriceCache.ContainsKey(priceAndProductKey) Then
                    CalculateProductYourPrice(bo.ProductId, rateStructures, requestedCurrencyCode, baseCurrencyCode, priceAndProductKey)
                End If

                ' Without a cached price the view object keeps whatever prices it already had.
                If (CacheLoader.ProductPriceCache.ContainsKey(priceAndProductKey) AndAlso CacheLoader.ProductPriceCache(priceAndProductKey) IsNot Nothing) Then
                    Select Case priceType
                        Case "LIST"
                            bo.ListPrice = CacheLoader.ProductPriceCache(priceAndProductKey).Price
                            bo.ListPriceInBaseCurrency = CacheLoader.ProductPriceCache(priceAndProductKey).PriceInBaseCurrency
                            bo.ListComparisonPrice = CacheLoader.ProductPriceCache(priceAndProductKey).ComparisonPrice
                            ' Sale end dates are copied only when still current, as in the group
                            ' branch.
                            If (CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate >= [Global].App.ServerDateTime.Date) Then
                                bo.ListSaleEndDate = CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate
                            End If
                        Case "MEMBER"

                            bo.MemberPrice = CacheLoader.ProductPriceCache(priceAndProductKey).Price
                            bo.MemberPriceInBaseCurrency = CacheLoader.ProductPriceCache(priceAndProductKey).PriceInBaseCurrency
                            bo.MemberComparisonPrice = CacheLoader.ProductPriceCache(priceAndProductKey).ComparisonPrice
                            If (CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate >= [Global].App.ServerDateTime.Date) Then
                                bo.MemberSaleEndDate = CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate
                            End If
                        Case "YOURPRICE"

                            bo.YourPrice = CacheLoader.ProductPriceCache(priceAndProductKey).Price
                            bo.YourPriceRateCode = CacheLoader.ProductPriceCache(priceAndProductKey).RateCode
                            bo.YourPriceRateCodeDescription = CacheLoader.ProductPriceCache(priceAndProductKey).RateCodeDescr
                            bo.YourPriceRateStructure = CacheLoader.ProductPriceCache(priceAndProductKey).RateStructure
                            bo.YourPriceCurrencyCode = CacheLoader.ProductPriceCache(priceAndProductKey).CurrencyCode
                            bo.YourPriceScheduleId = CacheLoader.ProductPriceCache(priceAndProductKey).ScheduleId
                            bo.YourPriceMaxBadges = CacheLoader.ProductPriceCache(priceAndProductKey).MaxBadges
                            bo.YourPriceInBaseCurrency = CacheLoader.ProductPriceCache(priceAndProductKey).PriceInBaseCurrency
                            bo.YourComparisonPrice = CacheLoader.ProductPriceCache(priceAndProductKey).ComparisonPrice

                            If (CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate >= [Global].App.ServerDateTime.Date) Then
                                bo.YourSaleEndDate = CacheLoader.ProductPriceCache(priceAndProductKey).PriceEndDate
                            End If

                        Case Else

                    End Select
                End If
            End If

        End Sub

        ''' <summary>
        ''' Sums the prices of the package's active components, each times its quantity, then
        ''' applies the package discount. Example: components at 10 with quantity 2 and at 5 with
        ''' quantity 1 total 25; a 20 percent discount gives a multiplier of 0.8 and a price of 20.
        ''' </summary>
        Private Sub UpdatePackagePrice(bo As ICalmedorWebProductView, rateStructures As String(), requestedCurrencyCode As String, baseCurrencyCode As String, priceType As String)
            Dim priceAndProductKey As String
            Dim currentProductId As String = String.Empty
            Dim yourPriceObject As YourPriceItem = Nothing
            Dim multiplierFactor As Decimal

            Dim totalPriceAmount As Decimal = 0
            Dim totalPriceInBaseCurrency As Decimal = 0
            Dim totalComparisonPrice As Decimal = 0
            Dim productIds As String()
            Dim rateStructure As String = String.Empty
            Dim allRateStructures As String() = Nothing

            productIds = (From c As IProductComponent In bo.Components Where c.ActiveFlag Select ProductId = c.ComponentProductId.ToString()).ToArray()
            ' Loads the component products and their prices into the loader in one call before the
            ' loop reads them one at a time.
            CacheLoader.PopulateProductsAndPricesCache(productIds, False)

            For Each productId As String In productIds
                currentProductId = productId
                'check item validity here...

                Dim filterList(2) As CacheFilterItem
                filterList(0) = New CacheFilterItem("OrganizationID", bo.OrganizationId)
                filterList(1) = New CacheFilterItem("OrganizationUnitID", bo.OrganizationUnitId)
                filterList(2) = New CacheFilterItem("ProductId", currentProductId)
                Dim bco As IProducts = LoadBOCFromCache(GetType(IProducts), filterList)
                Dim product As IProduct
                ' The availability test runs only when the product is found. A component whose
                ' product does not load is still priced.
                If bco.Count > 0 Then
                    product = bco(0)
                    ' Skips a component that is not orderable, is not a master product, is not web
                    ' enabled, has e-commerce off, has not started, or has ended. An
                    ' EcommerceEndDate equal to the Date default means no end date.
                    If product.AvailableToOrdersFlag = False OrElse product.MasterProductFlag = False _
                        OrElse product.IsWebEnabled = False OrElse product.WebControl.EcommerceFlag = False _
                        OrElse product.WebControl.EcommerceBeginDate > DateTime.Now _
                        OrElse Not (product.WebControl.EcommerceEndDate = Nothing Or product.WebControl.EcommerceEndDate >= DateTime.Now) Then
                        Continue For
                    End If
                End If

                Dim component As IProductComponent = (From c As IProductComponent In bo.Components Where Convert.ToString(c.ComponentProductId).Equals(currentProductId) Select c).FirstOrDefault()

                Dim rateCodeRowFromCache As Data.DataRow() = Nothing
                ' A rate structure set on the component overrides the structures passed in, so
                ' each component can be priced on its own structure.
                If (Not component Is Nothing) AndAlso (Not String.IsNullOrEmpty(component.RateStructureString)) Then
                    rateStructure = String.Join(",", component.RateStructureString)
                    allRateStructures = {component.RateStructureString}
                Else
                    rateStructure = String.Join(",", rateStructures)
                    allRateStructures = rateStructures
                End If

                priceAndProductKey = $"{currentProductId}|{rateStructure}|{requestedCurrencyCode}"
                yourPriceObject = Nothing
                ' A component with a fixed rate code is priced from that exact code's rows,
                ' converted to the requested currency; the default-rate lookup is then skipped.
                If (Not component Is Nothing) AndAlso (Not String.IsNullOrEmpty(component.RateCodeString)) Then
                    ' If the component has a rate code but no rate structure, the first structure
                    ' of the list passed in is used for the row lookup.
                    rateCodeRowFromCache = CacheLoader.LoadProductPricesFromCacheOnly(currentProductId, IIf(String.IsNullOrEmpty(component.RateStructureString), allRateStructures(0), component.RateStructureString))
                    If rateCodeRowFromCache IsNot Nothing AndAlso rateCodeRowFromCache.Length > 0 Then

                        For Each rateCodeRow As DataRow In rateCodeRowFromCache
                            If (rateCodeRow("RATE_CODE") = component.RateCodeString) Then
                                yourPriceObject = ProductPriceWithRateCode(rateCodeRow, baseCurrencyCode, requestedCurrencyCode)
                                Exit For
                            End If
                        Next
                    End If

                End If

                ' With no fixed rate code, or no row for it, the component falls back to the
                ' cached default-rate price under the component's key.
                If (yourPriceObject Is Nothing) Then
                    If Not CacheLoader.ProductPriceCache.ContainsKey(priceAndProductKey) Then
                        CalculateProductYourPrice(currentProductId, allRateStructures, requestedCurrencyCode, baseCurrencyCode, priceAndProductKey)
                    End If


                    CacheLoader.ProductPriceCache.TryGetValue(priceAndProductKey, yourPriceObject)
                End If

                ' A component with no price adds nothing, so the package total covers only the
                ' priced components.
                If yourPriceObject IsNot Nothing Then
                    totalPriceAmount += yourPriceObject.Price * component.ComponentQuantity
                    totalPriceInBaseCurrency += yourPriceObject.PriceInBaseCurrency * component.ComponentQuantity
                    totalComparisonPrice += yourPriceObject.ComparisonPrice * component.ComponentQuantity
                End If


            Next

            ' PackageDiscountPercent is read as a percentage, so 0 leaves the totals unchanged and
            ' 100 reduces them to zero.
            multiplierFactor = 1 - (bo.PackageDiscountPercent / 100)
            totalPriceAmount = totalPriceAmount * multiplierFactor
            totalPriceInBaseCurrency = totalPriceInBaseCurrency * multiplierFactor
            totalComparisonPrice = totalComparisonPrice * multiplierFactor

            ' A priceType other than LIST, MEMBER or YOURPRICE computes the totals but stores
            ' nothing.
            Select Case priceType
                Case "LIST"
                    bo.ListPrice = totalPriceAmount
                    bo.ListPriceInBaseCurrency = totalPriceInBaseCurrency
                    bo.ListComparisonPrice = totalComparisonPrice

                Case "MEMBER"
                    bo.MemberPrice = totalPriceAmount
                    bo.MemberPriceInBaseCurrency = totalPriceInBaseCurrency
                    bo.MemberComparisonPrice = totalComparisonPrice

                Case "YOURPRICE"
                    bo.YourPrice = totalPriceAmount
                    bo.YourPriceInBaseCurrency = totalPriceInBaseCurrency
                    bo.YourComparisonPrice = totalComparisonPrice
            End Select
        End Sub

        Private Sub CalculateProductYourPrice(productId As String, rateStructures As String(), requestedCurrencyCode As String, baseCurrencyCode As String, productKey As String)
            ' The price is computed outside the lock; only the check-and-add into the shared cache
            ' is serialized.
            Dim priceObject = GetYourPriceWithAllCurrencies(productId, rateStructures, requestedCurrencyCode, baseCurrencyCode)

            SyncLock CacheLoader.ProductPriceCache
                ' A Nothing price is not stored, and an existing key is not overwritten. When two
                ' threads compute the same key, the first stored result stays.
                If (priceObject IsNot Nothing) AndAlso Not CacheLoader.ProductPriceCache.ContainsKey(productKey) Then
                    CacheLoader.ProductPriceCache.Add(productKey, priceObject)

                    Dim relatedProductKeysContainer As RelatedProductKeysContainer
                    ' Each stored key is also listed against its product in PricingKeysToExpire,
                    ' so the keys derived from one product can be found by product ID.
                    If CacheLoader.PricingKeysToExpire.ContainsKey(productId) Then
                        relatedProductKeysContainer = CacheLoader.PricingKeysToExpire(productId)
                        ' Adds a new String built from the key's characters, a separate copy of
                        ' the key text.
                        relatedProductKeysContainer.RelatedProductKeys.Add(New String(CType(productKey, Char())))
                    Else
                        relatedProductKeysContainer = New RelatedProductKeysContainer()
                        ' The product ID is parsed with CLng, so it must be numeric text.
                        relatedProductKeysContainer.ProductId = CLng(productId)
                        Dim relatedProductKeys As New List(Of String)
                        relatedProductKeys.Add(productKey)
                        relatedProductKeysContainer.RelatedProductKeys = relatedProductKeys
                        CacheLoader.PricingKeysToExpire.Add(productId, relatedProductKeysContainer)

                    End If
                End If

            End SyncLock
        End Sub

        ''' <summary>
        ''' Gets the "Your Price" that is in the product category with the other rate structure in the category that matched requirements
        ''' </summary>
        ''' <param name="productId"></param>
        ''' <param name="rateStructures">The RateStructures or categories to be used</param>
        ''' <param name="requestedCurrencyCode"></param>
        ''' <param name="baseCurrencyCode"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Date: 23 July 2014
        ''' </remarks>
        Private Function GetYourPriceWithAllCurrencies(productId As String, rateStructures As String(), requestedCurrencyCode As String, baseCurrencyCode As String) As YourPriceItem
            ' Tries each rate structure in order and stops at the first that yields a price.
            ' Example with base USD and requested CAD: a CAD row of 16.50 and a USD row of 15 give
            ' Price 16.50 and PriceInBaseCurrency 15. With only the USD row and a USD to CAD rate
            ' of 1.10, Price is 15 times 1.10, rounded for CAD.
            Dim yourPriceObject As YourPriceItem = Nothing
            Dim requestedCurrencyPriceRow As Data.DataRow
            Dim baseCurrencyPriceRow As Data.DataRow

            For Each rateStructure As String In rateStructures
                requestedCurrencyPriceRow = CacheLoader.LoadProductPriceWithDefaultRateFromCache(productId, rateStructure, requestedCurrencyCode)
                If (requestedCurrencyPriceRow IsNot Nothing) Then
                    If requestedCurrencyCode = baseCurrencyCode Then
                        ' When both currencies are the same, the requested row also serves as the
                        ' base price, so the loop ends at once.
                        yourPriceObject = New YourPriceItem(CInt(requestedCurrencyPriceRow("PRODUCT_ID")), CDec(requestedCurrencyPriceRow("PRICE")), rateStructure, CStr(requestedCurrencyPriceRow("RATE_CODE")), CStr(requestedCurrencyPriceRow("RATE_CODE_DESCR")), requestedCurrencyCode, requestedCurrencyPriceRow("SCHEDULE_ID"), requestedCurrencyPriceRow("MAX_BADGES"), CStr(requestedCurrencyPriceRow("DEFAULT_RATE_WEB_FLAG")), CDec(requestedCurrencyPriceRow("PRICE")), CDec(requestedCurrencyPriceRow("COMPARISON_PRICE")), CDate(requestedCurrencyPriceRow("PRICE_END_DATE")), CStr(requestedCurrencyPriceRow("RATE_STRUCTURE_DESCR")), requestedCurrencyPriceRow("RATE_CODE_SORT_ORDER"))
                        Exit For
                    Else
                        ' PriceInBaseCurrency starts as -1 and is replaced only if a base-currency
                        ' row exists for the same structure. Otherwise -1 is returned.
                        yourPriceObject = New YourPriceItem(CInt(requestedCurrencyPriceRow("PRODUCT_ID")), CDec(requestedCurrencyPriceRow("PRICE")), rateStructure, CStr(requestedCurrencyPriceRow("RATE_CODE")), CStr(requestedCurrencyPriceRow("RATE_CODE_DESCR")), requestedCurrencyCode, requestedCurrencyPriceRow("SCHEDULE_ID"), requestedCurrencyPriceRow("MAX_BADGES"), CStr(requestedCurrencyPriceRow("DEFAULT_RATE_WEB_FLAG")), -1, CDec(requestedCurrencyPriceRow("COMPARISON_PRICE")), CDate(requestedCurrencyPriceRow("PRICE_END_DATE")), CStr(requestedCurrencyPriceRow("RATE_STRUCTURE_DESCR")), requestedCurrencyPriceRow("RATE_CODE_SORT_ORDER"))
                    End If
                End If

                baseCurrencyPriceRow = CacheLoader.LoadProductPriceWithDefaultRateFromCache(productId, rateStructure, baseCurrencyCode)
                If baseCurrencyPriceRow IsNot Nothing Then
                    If yourPriceObject Is Nothing Then
                        ' Without a requested-currency row, the base price is converted with the
                        ' newest base to requested rate dated today or earlier. If there is no
                        ' such rate, nothing is built and the loop moves to the next structure.
                        Dim baseCurrencyExchangeRate As ApplicationInfo.IApplicationExchangeRates = CachedApplicationData.ApplicationDataCache.ExchangeRates(baseCurrencyCode, requestedCurrencyCode, Date.Now)

                        If baseCurrencyExchangeRate.Count > 0 Then
                            'PriceOfBaseCurrency
                            yourPriceObject = New YourPriceItem(CInt(baseCurrencyPriceRow("PRODUCT_ID")), Global.CALNENIX.Common.Currency.Round(CDec(baseCurrencyPriceRow("PRICE")) * baseCurrencyExchangeRate.Item(0).Xrate, requestedCurrencyCode), rateStructure, CStr(baseCurrencyPriceRow("RATE_CODE")), CStr(baseCurrencyPriceRow("RATE_CODE_DESCR")), requestedCurrencyCode, baseCurrencyPriceRow("SCHEDULE_ID"), baseCurrencyPriceRow("MAX_BADGES"), CStr(baseCurrencyPriceRow("DEFAULT_RATE_WEB_FLAG")), CDec(baseCurrencyPriceRow("PRICE")), Global.CALNENIX.Common.Currency.Round(CDec(baseCurrencyPriceRow("COMPARISON_PRICE")) * baseCurrencyExchangeRate.Item(0).Xrate, requestedCurrencyCode), CDate(baseCurrencyPriceRow("PRICE_END_DATE")), CStr(baseCurrencyPriceRow("RATE_STRUCTURE_DESCR")), baseCurrencyPriceRow("RATE_CODE_SORT_ORDER"))
                        End If
                    Else
                        'PriceOfBaseCurrency
                        yourPriceObject.PriceInBaseCurrency = CDec(baseCurrencyPriceRow("PRICE"))
                    End If
                End If

                ' The first structure that produced a price ends the search, so the order of
                ' rateStructures decides which price wins.
                If yourPriceObject IsNot Nothing Then Exit For

            Next
            Return yourPriceObject
        End Function

        ''' <summary>
        ''' Gets the product price with requested currency based on the amount and exchange rate for the price is exchanged to
        ''' </summary>
        ''' <param name="Amount"></param>
        ''' <param name="CurrentCurrencyCode"></param>
        ''' <param name="RequestedCurrencyCode"></param>
        ''' <param name="BaseCurrencyCode"></param>
        ''' <returns></returns>
        ''' <remarks>
        ''' Date: 24 June 2014
        ''' </remarks>
        Private Function GetProductPriceWithExchangedRate(Amount As Decimal, CurrentCurrencyCode As String, RequestedCurrencyCode As String, BaseCurrencyCode As String) As Decimal
            ' The exchange rate is USD to CAD. 1 USD = 1.10 CAD

            ' If the price is USD 15 and we're looking for the price in CAD, do 15 * 1.10 to get 16.50

            ' If the price is USD 15 and we're looking for the price in BHD, there is no XRate, but there is are CAD->BHD and CAD->USD rates. do 15 / 1.10 * <CAD->BHDXRate) to get 15.75 BHD

            ' If the price is CAD 16.50 and we're looking for the price in BHD, there is no XRate, but there is are CAD->BHD and CAD->USD rates. do 16.50 * <CAD->BHDXRate) to get 15.75 BHD

            If CurrentCurrencyCode = RequestedCurrencyCode Then
                Return Amount
            End If

            ' Every rate is read from BaseCurrencyCode. An amount in another currency is divided
            ' by the base to current rate, then multiplied by the base to requested rate. With no
            ' base to requested rate, the function reaches its end and returns zero, the Decimal
            ' default. The base to current rate must also exist, since Item(0) is read without a
            ' count check.
            Dim exchangeRatesRequired As ApplicationInfo.IApplicationExchangeRates
            Dim exchangeRatesCurrent As ApplicationInfo.IApplicationExchangeRates

            exchangeRatesRequired = CachedApplicationData.ApplicationDataCache.ExchangeRates(BaseCurrencyCode, RequestedCurrencyCode, Date.Now)

            If exchangeRatesRequired.Count > 0 Then
                If CurrentCurrencyCode <> BaseCurrencyCode Then
                    exchangeRatesCurrent = CachedApplicationData.ApplicationDataCache.ExchangeRates(BaseCurrencyCode, CurrentCurrencyCode, Date.Now)
                    Return Global.CALNENIX.Common.Currency.Round(((Amount / exchangeRatesCurrent.Item(0).Xrate) * exchangeRatesRequired.Item(0).Xrate), RequestedCurrencyCode)
                Else
                    Return Global.CALNENIX.Common.Currency.Round(Amount * exchangeRatesRequired.Item(0).Xrate, RequestedCurrencyCode)
                End If
            End If
        End Function

        Private Function ProductPriceWithRateCode(priceRateCodeRow As Data.DataRow, BaseCurrencyCode As String, RequestedCurrencyCode As String) As YourPriceItem
            ' Collects the base and requested currency prices and comparison prices for one rate
            ' code, then fills whichever is missing by conversion. Add throws on a second row in
            ' the same currency, so each currency may appear at most once per rate code.
            Dim pricesDictionary As New Dictionary(Of String, String)
            Dim baseCurrencyComparisonKey As String = "Comparison" & BaseCurrencyCode
            Dim requestedCurrencyComparisonKey As String = "Comparison" & RequestedCurrencyCode
            Dim priceRows As Data.DataRow() = CacheLoader.LoadProductPricesFromCacheOnly(priceRateCodeRow("PRODUCT_ID").ToString(), CStr(priceRateCodeRow("RATE_STRUCTURE")), CStr(priceRateCodeRow("RATE_CODE")))

            For rateCodeIndex As Integer = 0 To priceRows.Length - 1
                If priceRows(rateCodeIndex)("CURRENCY_CODE") = BaseCurrencyCode Then
                    pricesDictionary.Add(BaseCurrencyCode, CStr(priceRows(rateCodeIndex)("PRICE")))
                    pricesDictionary.Add(baseCurrencyComparisonKey, CStr(priceRows(rateCodeIndex)("COMPARISON_PRICE")))
                End If
                If BaseCurrencyCode <> RequestedCurrencyCode AndAlso priceRows(rateCodeIndex)("CURRENCY_CODE") = RequestedCurrencyCode Then
                    pricesDictionary.Add(RequestedCurrencyCode, CStr(priceRows(rateCodeIndex)("PRICE")))
                    pricesDictionary.Add(requestedCurrencyComparisonKey, CStr(priceRows(rateCodeIndex)("COMPARISON_PRICE")))
                End If
            Next

            'check the requestedCurrencyCode if it is not available in the list directly but we have base currency price
            If Not pricesDictionary.ContainsKey(BaseCurrencyCode) AndAlso pricesDictionary.ContainsKey(RequestedCurrencyCode) Then
                Dim productPriceStringValue As Decimal = GetProductPriceWithExchangedRate(CDec(pricesDictionary(RequestedCurrencyCode)), RequestedCurrencyCode, BaseCurrencyCode, BaseCurrencyCode)
                pricesDictionary.Add(BaseCurrencyCode, CStr(productPriceStringValue))

                productPriceStringValue = GetProductPriceWithExchangedRate(CDec(pricesDictionary(requestedCurrencyComparisonKey)), RequestedCurrencyCode, BaseCurrencyCode, BaseCurrencyCode)
                pricesDictionary.Add(baseCurrencyComparisonKey, CStr(productPriceStringValue))
            End If


            'check the basecurrencyCode if it is not available in the list directly but we have Requested currency price
            If Not pricesDictionary.ContainsKey(RequestedCurrencyCode) Then

                Dim productPriceStringValue As Decimal = GetProductPriceWithExchangedRate(CDec(pricesDictionary(BaseCurrencyCode)), BaseCurrencyCode, RequestedCurrencyCode, BaseCurrencyCode)
                pricesDictionary.Add(RequestedCurrencyCode, CStr(productPriceStringValue))

                productPriceStringValue = GetProductPriceWithExchangedRate(CDec(pricesDictionary(baseCurrencyComparisonKey)), BaseCurrencyCode, RequestedCurrencyCode, BaseCurrencyCode)
                pricesDictionary.Add(requestedCurrencyComparisonKey, CStr(productPriceStringValue))
            End If
            ' Price and comparison price are in the requested currency, and PriceInBaseCurrency is
            ' the base figure. Unlike the other builders here, this one also passes NO_OF_UNITS
            ' and PAY_FREQUENCY_CODE, with the pay frequency turned into a string by NVLString.
            Return New YourPriceItem(
                CInt(priceRateCodeRow("PRODUCT_ID")),
                CDec(pricesDictionary(RequestedCurrencyCode)),
                CStr(priceRateCodeRow("RATE_STRUCTURE")),
                CStr(priceRateCodeRow("RATE_CODE")),
                CStr(priceRateCodeRow("RATE_CODE_DESCR")),
                RequestedCurrencyCode,
                priceRateCodeRow("SCHEDULE_ID"),
                priceRateCodeRow("MAX_BADGES"),
                CStr(priceRateCodeRow("DEFAULT_RATE_WEB_FLAG")),
                CDec(pricesDictionary(BaseCurrencyCode)),
                CDec(pricesDictionary(requestedCurrencyComparisonKey)),
                CDate(priceRateCodeRow("PRICE_END_DATE")),
                CStr(priceRateCodeRow("RATE_STRUCTURE_DESCR")),
                priceRateCodeRow("RATE_CODE_SORT_ORDER"),
                priceRateCodeRow("NO_OF_UNITS"),
                Functions.NVLString(priceRateCodeRow("PAY_FREQUENCY_CODE"))
            )
        End Function

        Public ReadOnly Property LoadProductPricesFromCache(ByVal productId As String, ByVal rateStructure As String) As List(Of YourPriceItem) Implements IApplicationDataCache.LoadProductPricesFromCache
            Get
                ' Returns every cached row as it stands, one item per row and currency, with
                ' PriceInBaseCurrency set to the row's own price whatever its currency. An empty
                ' result gives an empty list, not Nothing.
                Dim rateCodeRowFromCache As Data.DataRow() = CacheLoader.LoadProductPricesFromCacheOnly(productId, rateStructure)
                Dim yourPriceList As New List(Of YourPriceItem)

                If rateCodeRowFromCache IsNot Nothing AndAlso rateCodeRowFromCache.Length > 0 Then
                    For Each rateCodeRow As Data.DataRow In rateCodeRowFromCache
                        yourPriceList.Add(New YourPriceItem(CInt(rateCodeRow("PRODUCT_ID")), CDec(rateCodeRow("PRICE")), CStr(rateCodeRow("RATE_STRUCTURE")), CStr(rateCodeRow("RATE_CODE")), CStr(rateCodeRow("RATE_CODE_DESCR")), CStr(rateCodeRow("CURRENCY_CODE")), rateCodeRow("SCHEDULE_ID"), rateCodeRow("MAX_BADGES"), CStr(rateCodeRow("DEFAULT_RATE_WEB_FLAG")), CDec(rateCodeRow("PRICE")), CDec(rateCodeRow("COMPARISON_PRICE")), CDate(rateCodeRow("PRICE_END_DATE")), CStr(rateCodeRow("RATE_STRUCTURE_DESCR")), rateCodeRow("RATE_CODE_SORT_ORDER")))
                    Next
                End If

                Return yourPriceList
            End Get
        End Property

        Public ReadOnly Property LoadProductPricesFromCacheByCurrency(ByVal productId As String, ByVal rateStructure As String, ByVal BaseCurrencyCode As String, ByVal RequestedCurrencyCode As String) As List(Of YourPriceItem) Implements IApplicationDataCache.LoadProductPricesFromCacheByCurrency
            Get
                ' Keeps only the first row seen for each rate code and prices it through
                ' ProductPriceWithRateCode. A rate code stored in several currencies therefore
                ' yields one item in the requested currency.
                Dim tempDictionary As New Dictionary(Of String, String)
                Dim rateCodeRowFromCache As Data.DataRow() = CacheLoader.LoadProductPricesFromCacheOnly(productId, rateStructure)
                Dim yourPriceList As New List(Of YourPriceItem)

                If rateCodeRowFromCache IsNot Nothing AndAlso rateCodeRowFromCache.Length > 0 Then
                    For Each rateCodeRow As Data.DataRow In rateCodeRowFromCache
                        If Not tempDictionary.ContainsKey(CStr(rateCodeRow("RATE_CODE"))) Then
                            tempDictionary.Add(CStr(rateCodeRow("RATE_CODE")), CStr(rateCodeRow("RATE_CODE")))
                            yourPriceList.Add(ProductPriceWithRateCode(rateCodeRow, BaseCurrencyCode, RequestedCurrencyCode))
                        End If
                    Next
                End If

                Return yourPriceList
            End Get
        End Property

        ''' <summary>
        ''' Finds the first row with the given rate code, converts it to the requested currency and
        ''' returns its price. It returns zero when no row matches. Both branches of the inner test
        ''' leave the loop after the first matching row.
        ''' </summary>
        Public Function GetPriceFromCacheByRateCode(ProductId As String, RateStructure As String, RateCode As String, BaseCurrencyCode As String, RequestedCurrencyCode As String) As Decimal Implements IApplicationDataCache.GetPriceFromCacheByRateCode
            Dim tempDictionary As New Dictionary(Of String, String)
            Dim product_Price As YourPriceItem
            Dim Price = 0D
            Dim rateCodeRowFromCache As Data.DataRow() = CacheLoader.LoadProductPricesFromCacheOnly(ProductId, RateStructure)
            If rateCodeRowFromCache IsNot Nothing AndAlso rateCodeRowFromCache.Length > 0 Then
                For Each rateCodeRow As Data.DataRow In rateCodeRowFromCache
                    If rateCodeRow("RATE_CODE") = RateCode Then
                        If Not tempDictionary.ContainsKey(CStr(rateCodeRow("RATE_CODE"))) Then
                            tempDictionary.Add(CStr(rateCodeRow("RATE_CODE")), CStr(rateCodeRow("RATE_CODE")))
                            product_Price = ProductPriceWithRateCode(rateCodeRow, BaseCurrencyCode, RequestedCurrencyCode)
                            If product_Price IsNot Nothing Then
                                Price = product_Price.Price
                            End If
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                Next
            End If

            Return Price
        End Function

        Public ReadOnly Property ApplicationIMSRoles() As ApplicationInfo.IApplicationIMSRoles Implements IApplicationDataCache.ApplicationIMSRoles
            Get
                ' Nothing as the filter list loads all roles, sorted by DisplayOrder ascending.
                Return LoadBOCFromCache(GetType(ApplicationInfo.IApplicationIMSRoles), Nothing, "DisplayOrder", System.ComponentModel.ListSortDirection.Ascending)
            End Get
        End Property
        Public ReadOnly Property ApplicationIMSRolesByIds(RolesIds As String) As ApplicationInfo.IApplicationIMSRoles Implements IApplicationDataCache.ApplicationIMSRolesByIds
            Get
                Dim head As IBusinessObject
                Dim ValueList As IBusinessObjectCollection = Nothing
                Dim strArray As String()
                ' Split always returns at least one element, so the Length test always passes; an
                ' empty string keeps only roles whose IMSRole is empty. Entries are not trimmed,
                ' so A, B matches A and a role named with a leading space.
                strArray = RolesIds.Split({","c})
                If strArray.Length > 0 Then
                    ValueList = ApplicationIMSRoles
                    ' Walks from the last index down, so removing an item does not shift the
                    ' positions still to be visited.
                    For i As Integer = ValueList.Count - 1 To 0 Step -1
                        head = ValueList.Item(i)
                        If Array.IndexOf(strArray, CType(head, ApplicationInfo.IApplicationIMSRole).IMSRole) = -1 Then
                            ' Removes non-matching roles from the collection returned by
                            ' ApplicationIMSRoles, through its IList interface.
                            CType(ValueList, IList).Remove(head)
                        End If
                    Next
                End If
                Return CType(ValueList, ApplicationInfo.IApplicationIMSRoles)
            End Get
        End Property
#End Region

    End Class


End Namespace
