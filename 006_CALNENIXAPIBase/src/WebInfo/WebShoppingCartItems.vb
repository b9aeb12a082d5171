Imports System.Web
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace WebInfo
    ''' <summary>
    '''   <para>The Web Shopping Cart Item Details Template BO Class which will be derived from the Foundation or Framework layer of the main application.</para>
    ''' </summary>
    <Serializable()> _
    Public Class WebShoppingCartItems
        Inherits Generated.WebInfo.WebShoppingCartItems

        ' Start with an empty list. Options will be filled in from cache on 1st call to the property.
        ' Cache is filled in to DataCache.
        Private _RateStructures As List(Of RateStructures)
        Private _RateCodes As List(Of RateCodes)
        Private _CurrencyCodes As List(Of CurrCodes)
        Private _webProductInfoList As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
        ''' <summary>
        ''' Pipe-delimited product id list that _webProductInfoList was last built from. It is
        ''' compared against the current cart to decide whether the list must be rebuilt.
        ''' </summary>
        Private _PIDS As String
        ''' <summary>
        ''' Empty means not loaded yet. The properties below fill these lazily from the application
        ''' cache.
        ''' </summary>
        Private _DefaultListRateStructure As String = String.Empty
        Private _DefaultMemberRateStructure As String = String.Empty
        Private _BaseCurrencyCode As String

#Region " Constructor "
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                                       ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region "Properties"
        Public ReadOnly Property DefaultListRateStructure() As String
            Get
                If String.IsNullOrEmpty(_DefaultListRateStructure) Then
                    _DefaultListRateStructure = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RateStructure
                End If
                Return _DefaultListRateStructure
            End Get
        End Property

        ''' <summary>
        ''' Get People_Ca Rate structure and use it for Rate Codes if present
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property DefaultMemberRateStructure() As String
            Get
                ' The member value is reloaded when empty, and also whenever it equals the list
                ' rate structure. If the cache returns the same structure for both, this lookup
                ' repeats on every read.
                If String.IsNullOrEmpty(_DefaultMemberRateStructure) OrElse (_DefaultMemberRateStructure.Equals(DefaultListRateStructure)) Then
                    _DefaultMemberRateStructure = CachedApplicationData.ApplicationDataCache.MemberRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RateStructure
                End If
                Return _DefaultMemberRateStructure
            End Get
        End Property

        Private ReadOnly Property BaseCurrencyCode() As String
            Get
                If String.IsNullOrEmpty(_BaseCurrencyCode) Then
                    _BaseCurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
                End If

                Return _BaseCurrencyCode
            End Get
        End Property

        ''' <summary>
        ''' Only the first cart item's qualified rate structures are used. An empty cart gives an
        ''' empty string, and callers then fall back to DefaultListRateStructure.
        ''' </summary>
        Private Function GetQualifiedRateStructure() As String
            If Items.Count > 0 Then
                Return Me.Item(0).QualifiedRateStructures
            End If
            Return String.Empty
        End Function
#End Region

        ''' <summary>
        ''' Per-instance cache entry types for descriptions and currency symbols.
        ''' </summary>
        Private Class RateStructures
            Public Rate As String
            Public Descr As String
        End Class

        Private Class RateCodes
            Public RateCode As String
            Public Subsystem As String
            Public Descr As String
        End Class

        Private Class CurrCodes
            Public Currency As String
            Public CurrencySymbol As String
        End Class

        'Get description from DC, loading from DB if RS is not in DC.
        Public Overrides Function GetRateStructureDescription(ByVal RateStructure As String) As String
            Dim strDesc As String = String.Empty
            Dim lookupOk As Boolean = False

            If _RateStructures Is Nothing Then _RateStructures = New List(Of RateStructures)
            If _RateStructures.Count = 0 Then
                lookupOk = True
            Else
                Dim rateStruct = _RateStructures.Where(Function(x) x.Rate = RateStructure).FirstOrDefault()
                If rateStruct Is Nothing Then
                    lookupOk = True
                Else
                    strDesc = rateStruct.Descr
                End If
            End If

            If lookupOk Then
                Dim rst = CachedApplicationData.ApplicationDataCache.RateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, RateStructure)
                If rst IsNot Nothing Then
                    _RateStructures.Add(New RateStructures With {.Rate = RateStructure, .Descr = rst.Description})
                    strDesc = rst.Description
                End If
            End If

            Return strDesc
        End Function

        Public Overrides Function GetRateCodeDescription(ByVal Subsystem As String, ByVal RateCode As String) As String
            Dim strDesc As String = String.Empty
            Dim lookupOk As Boolean = False

            If _RateCodes Is Nothing Then _RateCodes = New List(Of RateCodes)
            If _RateCodes.Count = 0 Then
                lookupOk = True
            Else
                Dim rateCodesObj = _RateCodes.Where(Function(x) x.Subsystem = Subsystem And x.RateCode = RateCode).FirstOrDefault()
                If rateCodesObj Is Nothing Then
                    lookupOk = True
                Else
                    strDesc = rateCodesObj.Descr
                End If
            End If

            If lookupOk Then
                Dim applicationCodeObj = CachedApplicationData.ApplicationDataCache.ApplicationCode(Subsystem, "RATE", RateCode)
                If applicationCodeObj IsNot Nothing Then
                    ' Entries are keyed on the code and subsystem the cache returns, not the
                    ' arguments. Later matches compare against these stored values.
                    _RateCodes.Add(New RateCodes With {.RateCode = applicationCodeObj.Code, .Subsystem = applicationCodeObj.SubsystemString, .Descr = applicationCodeObj.Description})
                    strDesc = applicationCodeObj.Description
                End If
            End If

            Return strDesc
        End Function

        Public Overrides Function GetCurrencySymbol(ByVal CurrencyCode As String) As String
            ' USD is answered case-insensitively without touching the cache. Every other code goes
            ' through _CurrencyCodes.
            If String.Compare(CurrencyCode, "USD", True) = 0 Then
                Return "$"
            End If
            Dim strDesc As String = String.Empty
            Dim lookupOk As Boolean = False

            If _CurrencyCodes Is Nothing Then _CurrencyCodes = New List(Of CurrCodes)
            If _CurrencyCodes.Count = 0 Then
                lookupOk = True
            Else
                Dim currencyCodesObj = _CurrencyCodes.Where(Function(x) x.Currency = CurrencyCode).FirstOrDefault()
                If currencyCodesObj Is Nothing Then
                    lookupOk = True
                Else
                    strDesc = currencyCodesObj.CurrencySymbol
                End If
            End If

            If lookupOk Then
                Dim applicationCurrencyObj = CachedApplicationData.ApplicationDataCache.Currency(CurrencyCode)
                If applicationCurrencyObj IsNot Nothing Then
                    _CurrencyCodes.Add(New CurrCodes With {.Currency = CurrencyCode, .CurrencySymbol = applicationCurrencyObj.CurrencySymbol})
                    strDesc = applicationCurrencyObj.CurrencySymbol
                End If
            End If

            Return strDesc
        End Function

        ''' <summary>
        ''' Returns the priced view for ProductId, or Nothing. The product list is rebuilt only when
        ''' the cart's product id set differs from the one last used.
        ''' </summary>
        Public Overrides Function GetProductInfo(ByVal ProductId As Long) As CALNENIX.API.WebInfo.ICalmedorWebProductView
            Dim qualifiedRS As String = String.Empty, pricingCurrencyCode As String = String.Empty, pids As String = String.Empty
            Dim refreshCollection As Boolean = True

            ' For cart items 12, 34, 12 this gives "|12||34|". Splitting on "|" with empty entries
            ' removed yields {"12","34"}.
            pids = GetCSVOfProductIdsInCollection()

            'refresh collection when a new product is added into cart 
            If String.Compare(pids, _PIDS) = 0 Then
                refreshCollection = False
            End If

            ' Stored before the rebuild so the next call with the same cart reuses the list.
            _PIDS = pids

            If refreshCollection = True Then
                If String.IsNullOrEmpty(pricingCurrencyCode) Then
                    ' Pricing currency is the first item's preferred currency, or the organization
                    ' base currency when that is blank.
                    If Items.Count > 0 AndAlso CType(Items(0), WebShoppingCartItem).PreferredCurrency.Length > 0 Then
                        pricingCurrencyCode = CType(Items(0), WebShoppingCartItem).PreferredCurrency
                    End If
                    If String.IsNullOrEmpty(pricingCurrencyCode) Then
                        pricingCurrencyCode = Me.BaseCurrencyCode
                    End If
                End If

                ' We need member rates for the default Quals on the Person or Org IF no request starts with 'People_1'. 
                ' If Request starts with 'People_1' then it should pick the RateStructure from the Cart. In this scenario, the cart will already have ALL selected products
                '     Person or Org will have Rate Qual stored in DB from previous SAVE of SC detail. No Ajax RC calls.
                ' If Request starts with 'CL_1' then it should pick the RateStructure from the first item in cart. 
                '     By the time request comes here, When Ajax call was made for additional product, we would have updated CLx cart Rate Qual in DB
                qualifiedRS = GetQualifiedRateStructure()
                If String.IsNullOrEmpty(qualifiedRS) Then
                    qualifiedRS = DefaultListRateStructure
                End If

                '*******CE-11035****** Caching is done in Application side. Hence calling Core layer cache object instead of Privacy filtered
                _webProductInfoList = CachedApplicationData.ApplicationDataCache.GetWebEnabledProductsWithPriceFromCache(pids.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries), qualifiedRS.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries), pricingCurrencyCode, Me.BaseCurrencyCode, Me.DefaultListRateStructure, Me.DefaultMemberRateStructure)
            End If

            ' Matches on ProductId and yields Nothing when the product is not in the list.
            If _webProductInfoList.Count > 0 Then
                Return _webProductInfoList.Cast(Of Object)().Where(Function(o) o.ProductId = ProductId).Select(Function(o) o).FirstOrDefault()
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Get ProductIds in WebShoppingCartItems walk thru each item and build a CSV
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetCSVOfProductIdsInCollection() As String
            ' Each id is wrapped in "|" on both sides so "|1|" never matches inside "|12|". Ids of
            ' zero or less and duplicates are skipped. The string follows cart order, so
            ' reordering items also forces a rebuild. An empty cart gives an empty string.
            Dim cartItem As CALNENIX.API.WebInfo.IWebShoppingCartItem
            Dim pids As String = String.Empty

            For Each cartItem In Me.Items
                If cartItem.ProductId > 0 AndAlso Not pids.Contains("|" & cartItem.ProductId & "|") Then
                    pids += "|" & cartItem.ProductId & "|"
                End If
            Next

            Return pids
        End Function

        ''' <summary>
        ''' Build product collection using CV.Views.GetWebEnabledProductsWithPrice (Uses pid list and rate struture list)
        ''' </summary>
        ''' <param name="PIDS"></param>
        ''' <param name="QRS"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetWebProductList(ByVal PIDS As String, ByVal QRS As String) As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
            Dim pricingCurrencyCode As String = String.Empty

            If Items.Count > 0 AndAlso CType(Items(0), WebShoppingCartItem).PreferredCurrency.Length > 0 Then
                pricingCurrencyCode = CType(Items(0), WebShoppingCartItem).PreferredCurrency
            End If
            If String.IsNullOrEmpty(pricingCurrencyCode) Then
                pricingCurrencyCode = Me.BaseCurrencyCode
            End If

            Return CachedApplicationData.ApplicationDataCache.GetWebEnabledProductsWithPriceFromCache(PIDS.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries), _
                                                                                          QRS.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries), pricingCurrencyCode, _
                                                                                          Me.BaseCurrencyCode, Me.DefaultListRateStructure, Me.DefaultMemberRateStructure)
        End Function

        Public Overrides Function GetProductInfo(ByVal ProductId As Long, ByVal QualifiedRateStructures As String) As CALNENIX.API.WebInfo.ICalmedorWebProductView
            Dim pricingCurrencyCode As String = String.Empty, pids As String = String.Empty, qualifiedRS As String = String.Empty
            Dim refreshCollection As Boolean = True

            'propaged RS may not be the same as very 1st item's RS. So do not take the short cut of returning from the collection 
            'short cut to GET PRODUCT from collection may cause issues in Review and PayPal pages
            If QualifiedRateStructures <> GetQualifiedRateStructure() Then
                ' A single ProductId becomes a one-id list. The result is returned directly and
                ' never replaces _webProductInfoList or _PIDS.
                Dim webProductList = GetWebProductList(ProductId, QualifiedRateStructures)
                If webProductList.Count > 0 Then
                    Return webProductList.Item(0)
                End If
                Return Nothing
            End If

            pids = GetCSVOfProductIdsInCollection()

            'refresh collection when a new product is added into cart 
            If String.Compare(pids, _PIDS) = 0 Then
                refreshCollection = False
            End If

            _PIDS = pids

            If refreshCollection = True Then
                qualifiedRS = GetQualifiedRateStructure()
                If String.IsNullOrEmpty(qualifiedRS) Then
                    qualifiedRS = DefaultListRateStructure
                End If
                ' Built with the first item's rate structures, or the default list rate structure
                ' when that is empty.
                _webProductInfoList = GetWebProductList(pids, qualifiedRS)
            End If

            If _webProductInfoList.Count > 0 Then
                Return _webProductInfoList.Cast(Of Object)().Where(Function(o) o.ProductId = ProductId).Select(Function(o) o).FirstOrDefault()
            End If

            Return Nothing
        End Function

        Public Overrides Function GetBaseCurrencyCode() As String
            Return BaseCurrencyCode
        End Function
    End Class
End Namespace
