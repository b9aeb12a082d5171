' Holds the price rows of one product or one product rate code, finds the row that applies to a
' given rate structure, rate code, date and currency, and keeps each row's date range in order as
' rows are added, removed and validated. Every GetPrice and GetMemberPrice overload fills in
' defaults and ends in the four-argument GetPrice, which scans the rows and can retry once in the
' organization currency. The shared fields _RateStructure and _IsWebDefault must be set before
' DefaultRateCode is read, because that property uses them to pick the default rate code. On the
' editing side, InsertItem seeds the currency and begin date of new rows, and RemoveItem
' recomputes the rate card year codes. Validate runs ValidateDates, which groups rows by key,
' checks them through IsDateValid and adjusts end dates with SetEndDate.
#Region " Imports "

Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

#End Region '  Imports

Namespace ProductInfo

    ''' <summary>
    ''' The parent object is either an IProduct or an IProductRateCode, and most branches below
    ''' behave differently depending on which one it is.
    ''' </summary>
    <Serializable()> _
    Public Class ProductPricingList
        Inherits CALNENIX.API.Generated.ProductInfo.ProductPricingList

#Region " Member "

        ''' <summary>
        ''' Organization currency, cached on the first read of DefaultCurrency.
        ''' </summary>
        Private _DefaultCurrency As String
        Private _DefaultRateCode As String
        ''' <summary>
        ''' Chooses which flag DefaultRateCode searches for: DefaultRateWebFlag when True and
        ''' DefaultRateFlag otherwise. Callers set it just before DefaultRateCode is evaluated.
        ''' </summary>
        Private _IsWebDefault As Boolean
        ''' <summary>
        ''' The rate structure that DefaultRateCode resolves against. Some GetPrice overloads assign
        ''' it, and every read of DefaultRateStructure overwrites it with the cached default.
        ''' </summary>
        Private _RateStructure As String
        ''' <summary>
        ''' Search criteria passed to FindObject on the rate code list. DefaultRateCode rebuilds it
        ''' on each read and sets it back to Nothing afterwards.
        ''' </summary>
        Private _FindKeys As ListDictionary

#End Region '   Member

#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' This is the only constructor that copies the parent's subsystem into the RateCode schema
        ''' parameter. The other constructors leave that parameter as the base class sets it.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
            SetSubSystemForRateCode()
        End Sub

#End Region '   Constructors

#Region " Methods "

        ''' <summary>
        ''' Arguments are evaluated left to right, so DefaultRateStructure assigns _RateStructure
        ''' before DefaultRateCode reads it. The rate code is therefore the default code for the
        ''' default structure, and the date is the server's current date.
        ''' </summary>
        Public Overrides Function GetPrice(Optional ByVal IsWebDefault As Boolean = False) As IProductPricing
            _IsWebDefault = IsWebDefault
            Return GetPrice(DefaultRateStructure, DefaultRateCode, Global.App.ServerDateTime.Date, DefaultCurrency)
        End Function
        ''' <summary>
        ''' A currency of Nothing means the organization currency. An empty string is not replaced
        ''' here and is matched as it is.
        ''' </summary>
        Public Overrides Function GetPrice(ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As IProductPricing
            _IsWebDefault = IsWebDefault
            If Currency Is Nothing Then
                Currency = DefaultCurrency
            End If
            Return GetPrice(DefaultRateStructure, DefaultRateCode, PriceDate, Currency)
        End Function

        ''' <summary>
        ''' Returns the first row in collection order that matches all of the following: rate code,
        ''' rate structure, currency, a price date no earlier than the product's available date, and
        ''' a price date inside the row's begin and end dates. Returns Nothing when the list is
        ''' empty or when neither the requested currency nor the default currency has a match.
        ''' </summary>
        Public Overrides Function GetPrice(ByVal RateStructure As String, _
                                           ByVal RateCode As String, _
                                           ByVal PriceDate As Date, _
                                           Optional ByVal Currency As String = Nothing, _
                                           Optional ByVal IsWebDefault As Boolean = False) As IProductPricing
            Dim cMatch As IProductPricing
            Dim oProductPricing As IProductPricing


            ' When the parent is not an IProduct, the lower bound stays at today's server date, so
            ' any earlier PriceDate can never match.
            Dim dtAvailableDate As Date = Global.App.ServerDateTime.Date
            If Me.Count = 0 Then
                Return Nothing
            End If

            If Not Me.ParentObject Is Nothing Then
                If TypeOf Me.ParentObject Is IProduct Then
                    dtAvailableDate = DirectCast(Me.ParentObject, IProduct).AvailableDate
                End If
            End If

            ' A VB string compare with String.Empty is also true for Nothing, so both values fall
            ' back to the default rate structure. Reading DefaultRateStructure also overwrites
            ' _RateStructure.
            If RateStructure = String.Empty Then RateStructure = DefaultRateStructure
            ' Both statements after Then run only when RateCode is empty. Callers of this overload
            ' usually omit IsWebDefault, so an empty default web rate code resets the flag to
            ' False and the lookup retries using DefaultRateFlag.
            If RateCode = String.Empty Then _IsWebDefault = IsWebDefault : RateCode = DefaultRateCode
            ' Date.MinValue stands for "no date given".
            If PriceDate = Date.MinValue Then PriceDate = Global.App.ServerDateTime.Date
            ' The length test runs only when Currency was Nothing. It stops the search when the
            ' organization has no currency.
            If Currency Is Nothing Then Currency = DefaultCurrency : If Currency.Length = 0 Then Return Nothing


            For Each oPricing In Me
                oProductPricing = DirectCast(oPricing, IProductPricing)

                With oProductPricing
                    If CALNENIX.Common.Utilities.StringsEqual(RateCode, .RateCodeString) Then
                        If CALNENIX.Common.Utilities.StringsEqual(RateStructure, .RateStructureString, True) Then
                            If CALNENIX.Common.Utilities.StringsEqual(Currency, .CurrencyCodeString) Then
                                If PriceDate >= dtAvailableDate Then
                                    If PriceDate >= .PriceBeginDate Then
                                        ' An end date of Date.MinValue means the price has no end.
                                        ' For example, a row that starts on day 10 with no end
                                        ' matches any PriceDate from day 10 on, provided the
                                        ' product is already available.
                                        If PriceDate <= .PriceEndDate OrElse .PriceEndDate = Date.MinValue Then
                                            cMatch = oProductPricing
                                            Return cMatch
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End With

            Next

            ' Retries with the organization currency. In the inner call Currency already equals
            ' DefaultCurrency, so this branch is skipped there and the recursion stops after one
            ' level.
            If Not CALNENIX.Common.Utilities.StringsEqual(Currency, DefaultCurrency) Then '  If the user's currency was not found as a product pricing, try the system default currency
                oProductPricing = GetPrice(RateStructure, RateCode, PriceDate, DefaultCurrency)
                If Not oProductPricing Is Nothing Then Return oProductPricing
            End If

            Return Nothing

        End Function

        ''' <summary>
        ''' Tries each rate structure in list order with that structure's default rate code and
        ''' returns the first hit. If none matches, it falls back to the default rate structure
        ''' through the date overload.
        ''' </summary>
        Public Overrides Function GetPrice(ByVal RateStructures As ArrayList, ByVal PriceDate As Date, Optional ByVal Currency As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As IProductPricing

            Dim oPricing As IProductPricing
            Dim iItemIndex As Short


            _IsWebDefault = IsWebDefault
            If Currency Is Nothing Then Currency = DefaultCurrency

            ' With an empty list, the upper bound is -1 and the loop body never runs.
            For iItemIndex = 0 To CShort(RateStructures.Count - 1)
                ' This must be assigned before the next line, because DefaultRateCode is evaluated
                ' as an argument there and resolves against _RateStructure.
                _RateStructure = CStr(RateStructures.Item(iItemIndex))
                oPricing = GetPrice(CStr(RateStructures.Item(iItemIndex)), DefaultRateCode, PriceDate, Currency)
                If Not oPricing Is Nothing Then Return oPricing
            Next

            ' IsWebDefault is passed on again because the loop calls may have reset _IsWebDefault
            ' inside the four-argument overload.
            Return GetPrice(PriceDate, Currency, IsWebDefault)

        End Function

        Public Overrides Function GetPrice(ByVal RateStructure As String, ByVal PriceDate As Date, Optional ByVal CurrencyCode As String = Nothing, Optional ByVal IsWebDefault As Boolean = False) As IProductPricing

            _IsWebDefault = IsWebDefault

            ' Assigned before the call so that the DefaultRateCode argument looks up the default
            ' code within this structure rather than the default one.
            _RateStructure = RateStructure
            If CurrencyCode Is Nothing Then CurrencyCode = DefaultCurrency
            Return GetPrice(RateStructure, DefaultRateCode, PriceDate, CurrencyCode)

        End Function

        ''' <summary>
        ''' Prices at the member rate structure cached for the current organization and organization
        ''' unit, for today's server date, in the organization currency. Returns Nothing when no
        ''' member structure is configured.
        ''' </summary>
        Public Overrides Function GetMemberPrice(Optional ByVal IsForWeb As Boolean = False) As IProductPricing
            Dim oRateStructure As IRateStructure

            oRateStructure = CachedApplicationData.ApplicationDataCache.MemberRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
            If oRateStructure Is Nothing Then Return Nothing

            _RateStructure = oRateStructure.RateStructure
            _IsWebDefault = IsForWeb

            Return GetPrice(_RateStructure, DefaultRateCode, Global.App.ServerDateTime.Date, DefaultCurrency)

        End Function

        ''' <summary>
        ''' Same as the overload above but with a caller-chosen currency. A currency of Nothing is
        ''' replaced by the organization currency inside the four-argument GetPrice.
        ''' </summary>
        Public Overrides Function GetMemberPrice(ByVal Currency As String, Optional ByVal IsForWeb As Boolean = False) As IProductPricing
            Dim oRateStructure As IRateStructure

            oRateStructure = CachedApplicationData.ApplicationDataCache.MemberRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
            If oRateStructure Is Nothing Then Return Nothing

            _RateStructure = oRateStructure.RateStructure
            _IsWebDefault = IsForWeb

            Return GetPrice(_RateStructure, DefaultRateCode, Global.App.ServerDateTime.Date, Currency)

        End Function

        Public Overrides ReadOnly Property DefaultCurrency() As String
            Get
                ' Also true while the field is Nothing. If the organization's currency is itself
                ' empty, the cache is queried again on every read.
                If _DefaultCurrency = "" Then
                    _DefaultCurrency = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
                End If
                Return _DefaultCurrency
            End Get
        End Property

        ''' <summary>
        ''' Finds the rate code flagged as the default, or as the web default when _IsWebDefault is
        ''' set, within _RateStructure. It searches the parent rate code's sibling list or the
        ''' parent product's rate codes. It returns String.Empty when there is no parent, no rate
        ''' structure or no flagged code.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultRateCode() As String
            Get
                If Not Me.ParentObject Is Nothing Then
                    Dim oProduct As IProduct = Nothing
                    Dim oRateCode As IProductRateCode = Nothing
                    Dim oRateCodes As IProductRateCodes = Nothing

                    ' An empty structure falls back to the cached default. If that is also empty,
                    ' there is nothing to search within.
                    If _RateStructure = "" Then
                        _RateStructure = DefaultRateStructure
                        If _RateStructure = "" Then Return String.Empty
                    End If

                    If _FindKeys Is Nothing Then
                        _FindKeys = New ListDictionary
                    End If

                    _FindKeys.Clear()
                    _FindKeys.Add("RateStructure", _RateStructure)
                    If _IsWebDefault Then
                        _FindKeys.Add("DefaultRateWebFlag", True)
                    Else
                        _FindKeys.Add("DefaultRateFlag", True)
                    End If

                    ' A rate-code parent is searched among its siblings, which are read from its
                    ' Container. A product parent is searched through its RateCodes list.
                    If TypeOf Me.ParentObject Is IProductRateCode Then
                        oRateCodes = DirectCast(Me.ParentObject.Container, IProductRateCodes)
                        oRateCode = DirectCast(oRateCodes.FindObject(_FindKeys), IProductRateCode)
                    End If

                    If TypeOf Me.ParentObject Is IProduct Then
                        oProduct = DirectCast(Me.ParentObject, IProduct)
                        oRateCode = DirectCast(oProduct.RateCodes.FindObject(_FindKeys), IProductRateCode)
                    End If

                    ' Reset after each lookup, so the next read starts with a new dictionary.
                    _FindKeys = Nothing

                    If oRateCode Is Nothing Then Return String.Empty
                    Return oRateCode.RateCodeString
                End If

                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' This getter has a side effect: every read replaces _RateStructure. Any later
        ''' DefaultRateCode read then resolves against the default structure unless _RateStructure
        ''' is set again first.
        ''' </summary>
        Public Overrides ReadOnly Property DefaultRateStructure() As String
            Get
                _RateStructure = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).RateStructure
                Return _RateStructure
            End Get
        End Property

        Public Overrides Function CreateNewPrice(ByVal PriceBeginDate As Date) As IProductPricing
            CreateNewPrice = CreateNewPrice(DefaultCurrency, PriceBeginDate)
        End Function

        ''' <summary>
        ''' Adds a row through AddNew. The currency and begin date are filled in only when the
        ''' parent is a rate code; under a product parent, the row is returned as AddNew left it.
        ''' </summary>
        Public Overrides Function CreateNewPrice(ByVal PriceCurrencyCode As String, ByVal PriceBeginDate As Date) As IProductPricing
            CreateNewPrice = AddNew()

            If TypeOf ParentObject Is IProductRateCode Then
                With CreateNewPrice
                    .CurrencyCode.Code = PriceCurrencyCode
                    .PriceBeginDate = PriceBeginDate
                End With
            End If
        End Function

        ''' <summary>
        ''' Works only for a rate-code parent that has a product. The new row starts at the
        ''' product's available date in the organization currency, and Nothing is returned
        ''' otherwise.
        ''' </summary>
        Public Overrides Function CreateNewPrice() As IProductPricing
            Dim oRateCode As IProductRateCode

            If Not TypeOf ParentObject Is IProductRateCode Then Return Nothing
            oRateCode = DirectCast(ParentObject, IProductRateCode)

            If oRateCode.Product Is Nothing Then Return Nothing
            Return CreateNewPrice(DefaultCurrency, oRateCode.Product.AvailableDate)
        End Function

        ''' <summary>
        ''' Writes rate card year codes onto each row. Rows are grouped by product, currency and
        ''' rate structure and ordered by begin date. The first row of a group gets its begin year.
        ''' A later row that begins in the same year as the row before it gets both codes blanked. A
        ''' later row that begins in a new year gets its begin year, and the row before it gets that
        ''' year minus one as its end year. For example, begin years N, N and N+2 give ("N", ""),
        ''' ("", "N+1") and ("N+2", "").
        ''' </summary>
        Public Overrides Sub SetRateCardYearCodes()
            ' The upper bound is 3, giving four sort keys.
            Dim sSortList() As ISortPropertyInfo = New ISortPropertyInfo(3) {}
            Dim lstPricings As List(Of IBusinessObject)
            Dim oPrice As IProductPricing = Nothing
            Dim sCurrencyCode As String = ""
            ' The starting values for the previous row's key are zero and empty strings, so the
            ' first row normally starts a new group.
            Dim dtLastPriceDate As Date = Date.MinValue
            Dim bIsMatchingKey As Boolean = False
            Dim iProductID As Integer
            Dim sRateStructure As String = ""

            If Not Me Is Nothing Then
                If Me.Count > 0 Then

                    sSortList(0) = New SortPropertyInfo("ProductID", Enumerations.SortDirection.Ascending)
                    sSortList(1) = New SortPropertyInfo("CurrencyCode", Enumerations.SortDirection.Ascending)
                    sSortList(2) = New SortPropertyInfo("RateStructure", Enumerations.SortDirection.Ascending)
                    sSortList(3) = New SortPropertyInfo("PriceBeginDate", Enumerations.SortDirection.Ascending)
                    lstPricings = Me.GetSortedList(sSortList) 'The List is sorted by ProductID, Currency, RateStructure and the PriceBeginDate in ascending order. 

                    If lstPricings.Count > 0 Then

                        For iCount As Integer = 0 To lstPricings.Count - 1
                            oPrice = DirectCast(lstPricings(iCount), IProductPricing)

                            If Not oPrice Is Nothing Then
                                With oPrice
                                    ' The previous row's key, held in the variables updated at the
                                    ' end of each pass, is compared with this row's key to decide
                                    ' whether the row continues the same group.
                                    bIsMatchingKey = (CALNENIX.Common.Utilities.StringsEqual(CStr(iProductID), CStr(.ProductId)) AndAlso CALNENIX.Common.Utilities.StringsEqual(sCurrencyCode, .CurrencyCodeString) AndAlso CALNENIX.Common.Utilities.StringsEqual(sRateStructure, .RateStructureString))

                                    ' Both year codes are unlocked before they are written and
                                    ' locked again at the end of the pass, leaving them read-only
                                    ' for anyone editing the row.
                                    .[ReadOnly]("AdvertisingRateCardBeginYearCode") = False
                                    .[ReadOnly]("AdvertisingRateCardEndYearCode") = False

                                    If bIsMatchingKey Then
                                        If dtLastPriceDate.Year = .PriceBeginDate.Year Then
                                            .AdvertisingRateCardBeginYearCode = ""
                                            .AdvertisingRateCardEndYearCode = ""
                                        Else
                                            .AdvertisingRateCardBeginYearCode = CStr(.PriceBeginDate.Year)
                                            .AdvertisingRateCardEndYearCode = ""
                                            ' A matching key means this is not the first row of
                                            ' the group, so iCount - 1 refers to the previous
                                            ' sorted row of the same group. Its end year code is
                                            ' unlocked briefly to close it at the year before this
                                            ' row begins.
                                            With DirectCast(lstPricings(iCount - 1), IProductPricing)
                                                .[ReadOnly]("AdvertisingRateCardEndYearCode") = False
                                                .AdvertisingRateCardEndYearCode = CStr(oPrice.PriceBeginDate.Year - 1)
                                                .[ReadOnly]("AdvertisingRateCardEndYearCode") = True
                                            End With
                                        End If
                                    Else
                                        .AdvertisingRateCardBeginYearCode = CStr(.PriceBeginDate.Year)
                                        .AdvertisingRateCardEndYearCode = ""

                                    End If

                                    .[ReadOnly]("AdvertisingRateCardBeginYearCode") = True
                                    .[ReadOnly]("AdvertisingRateCardEndYearCode") = True

                                    iProductID = .ProductId
                                    sCurrencyCode = .CurrencyCodeString
                                    sRateStructure = .RateStructureString
                                    dtLastPriceDate = .PriceBeginDate.Date
                                End With
                            End If
                        Next
                    End If


                End If
            End If
        End Sub

        ''' <summary>
        ''' Copies the parent's subsystem into the Subsystem parameter of the RateCode code
        ''' property. A rate-code parent supplies Subsystem and a product parent supplies
        ''' SubsystemString.
        ''' </summary>
        Private Sub SetSubSystemForRateCode()
            If TypeOf ParentObject Is IProductRateCode Then
                CType(Schema.Item("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = CType(ParentObject, IProductRateCode).Subsystem
            End If

            If TypeOf ParentObject Is IProduct Then
                CType(Schema.Item("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = CType(ParentObject, IProduct).SubsystemString
            End If
        End Sub

#End Region '   Methods

#Region " Overrides "

        ''' <summary>
        ''' The base insert runs first, so the new row is already part of this list when IsKeyExists
        ''' and GetBeginDate scan it. Only new rows under a rate-code parent get defaults.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As IBusinessObject)

            MyBase.InsertItem(index, item)

            If item.IsNewObjectFlag Then

                Dim oProductPricing As IProductPricing = DirectCast(item, IProductPricing)

                If TypeOf ParentObject Is IProductRateCode Then 'Do not assign the begin date if the parent is a product.

                    Dim oRateCode As IProductRateCode = DirectCast(ParentObject, IProductRateCode)

                    ' Clears the IsFilled flag of the new row's Product child, when that child
                    ' exists.
                    If item.Children("Product") IsNot Nothing Then
                        item.Children("Product").IsFilled = False
                    End If

                    ' When no row of this rate structure and rate code is found, the row begins at
                    ' the product's available date. Otherwise GetBeginDate places it after the
                    ' latest end date of that key. Both branches use the organization currency,
                    ' which GetBeginDate then receives.
                    If Not IsKeyExists(oProductPricing.RateStructureString, oProductPricing.RateCodeString) Then ' Is this the first detail row?

                        oProductPricing.CurrencyCode.Code = DefaultCurrency
                        oProductPricing.PriceBeginDate = oRateCode.Product.AvailableDate

                    Else

                        oProductPricing.CurrencyCode.Code = DefaultCurrency

                        oProductPricing.PriceBeginDate = GetBeginDate(oProductPricing.RateStructureString, oProductPricing.RateCodeString, _
                                                                        oProductPricing.CurrencyCodeString, oRateCode.Product.AvailableDate, CType(oProductPricing, IBusinessObject).Guid)
                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' A row for which IsOrderExistsForPrice is true is left in place without any error. After
        ''' a removal, the year codes of the remaining rows are recomputed, because the group order
        ''' has changed.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal Index As Integer)

            Dim oPrice As IProductPricing = Me(Index)

            If oPrice.IsOrderExistsForPrice Then Exit Sub

            MyBase.RemoveItem(Index)

            SetRateCardYearCodes()

        End Sub

        ''' <summary>
        ''' Date issues are recorded, and some end dates adjusted, before the base validation result
        ''' is computed.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean

            ValidateDates()

            Return MyBase.Validate()

        End Function

#End Region

#Region " Private "

        ''' <summary>
        ''' Inserts a Begin Date of the after checking the maximum End Date of that particular RateStructure, RateCode and CurrencyCode of the Product
        ''' </summary>
        Public Overrides Function GetBeginDate(ByVal RateStructure As String, _
                                                 ByVal RateCode As String, _
                                                 ByVal CurrencyCode As String, _
                                                 ByVal ProductAvailableDate As Date, _
                                                 ByVal Guid As String) As Date

            ' Returns the product's available date when no other row shares the key. Rows are
            ' visited from the latest begin date, skipping the row identified by Guid. A row with
            ' an end date later than the current candidate gives the day after that end and stops
            ' the search. Any other row of the key sets the candidate to today's server date and
            ' the search continues. For example, if the newest row is open-ended and an older one
            ' ends after today, the result is the day after that older end.
            Dim dtBeginDate As Date = ProductAvailableDate
            Dim sortedList As List(Of IBusinessObject) = Me.GetSortedList("PriceBeginDate", System.ComponentModel.ListSortDirection.Descending)
            For Each oProductPricing As IProductPricing In sortedList
                If Not CALNENIX.Common.Utilities.StringsEqual(CType(oProductPricing, IBusinessObject).Guid, Guid) Then
                    If CALNENIX.Common.Utilities.StringsEqual(oProductPricing.RateStructureString, RateStructure) Then
                        If CALNENIX.Common.Utilities.StringsEqual(oProductPricing.RateCodeString, RateCode) Then
                            If CALNENIX.Common.Utilities.StringsEqual(oProductPricing.CurrencyCodeString, CurrencyCode) Then
                                If oProductPricing.PriceEndDate <> Date.MinValue AndAlso oProductPricing.PriceEndDate > dtBeginDate Then
                                    dtBeginDate = oProductPricing.PriceEndDate.AddDays(1)
                                    Exit For
                                Else
                                    dtBeginDate = Global.App.ServerDateTime.Date
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            Return dtBeginDate

        End Function

        ''' <summary>
        ''' Returns False whenever the list holds one row or fewer. The rate structure is compared
        ''' through RateStructure.Code, and the rate code with a plain string equality. Every item
        ''' is cast to the concrete ProductPricing type.
        ''' </summary>
        Private ReadOnly Property IsKeyExists(ByVal RateStructure As String, ByVal RateCode As String) As Boolean
            Get
                If Me.Count > 1 Then
                    For Each pricing As ProductPricing In Me
                        If CALNENIX.Common.Utilities.StringsEqual(pricing.RateStructure.Code, RateStructure) Then
                            If pricing.RateCodeString = RateCode Then
                                Return True
                            End If
                        End If
                    Next
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Marks every value property in the schema as read-only on insert.
        ''' </summary>
        Public Overrides Sub SetPropertiesToReadOnly()
            For Each oPropertyInfo As IValuePropertyInfo In Me.Schema.ValueProperties
                oPropertyInfo.IsReadOnly.OnInsert = True
            Next
        End Sub

        ''' <summary>
        ''' Chains end dates within each key, newest row first. The newest row keeps its end date,
        ''' and each older row ends the day before the next newer row begins. For example, rows
        ''' beginning on day 10 and day 20 give the day-10 row an end date of day 19. The method
        ''' does nothing when the dataset has no changes or when any row lacks a begin date, rate
        ''' structure, rate code or currency.
        ''' </summary>
        Private Sub UpdateEndDates()
            Dim lstKeys As ArrayList = New ArrayList
            Dim dtLastPriceDate As Date
            Dim tokens() As String
            Dim iRowIndex, iItemIndex As Integer

            If Not Me.Dataset.HasChanges Then
                Return
            End If

            For Each oPrice As IProductPricing In Me

                ' For a Date, Nothing is Date.MinValue, so this tests for an unset begin date.
                If oPrice.PriceBeginDate = Nothing Then Return
                If oPrice.RateStructureString.Length = 0 Then Return
                If oPrice.RateCodeString.Length = 0 Then Return
                If oPrice.CurrencyCodeString.Length = 0 Then Return
            Next

            lstKeys = GetKeyList()          'Build the "key" list of matching pricing records.

            'If there are no changes in the keys, then there's no need to run this method.
            If lstKeys.Count = 0 Then Return

            ' The descending sort matters: each matching row seen after the first is older, so it
            ' is closed against the row that follows it in time.
            Me.Sort("PriceBeginDate", System.ComponentModel.ListSortDirection.Descending)

            For iRowIndex = 0 To lstKeys.Count - 1

                tokens = Split(CStr(lstKeys(iRowIndex)), ",")

                For iItemIndex = 0 To Me.Count - 1

                    With Me(iItemIndex)

                        ' Token 0 holds the product ID and is not compared. Rows are grouped by
                        ' rate structure, rate code and currency only.
                        If CALNENIX.Common.Utilities.StringsEqual(.RateStructureString, tokens(1)) Then
                            If CALNENIX.Common.Utilities.StringsEqual(.RateCodeString, tokens(2)) Then
                                If CALNENIX.Common.Utilities.StringsEqual(.CurrencyCodeString, tokens(3)) Then

                                    If dtLastPriceDate <> Nothing Then

                                        .Schema.Item("PriceEndDate").IsReadOnly.OnUpdate = False
                                        ' The end date is read-only on update, so the lock is
                                        ' lifted just around this assignment.
                                        .PriceEndDate = DateAdd(DateInterval.Day, -1, dtLastPriceDate)
                                        .Schema.Item("PriceEndDate").IsReadOnly.OnUpdate = True

                                        dtLastPriceDate = .PriceBeginDate

                                    Else

                                        If .PriceEndDate = Nothing Then
                                            .Schema.Item("PriceEndDate").IsReadOnly.OnUpdate = False
                                            .PriceEndDate = Nothing
                                            .Schema.Item("PriceEndDate").IsReadOnly.OnUpdate = True
                                        End If

                                        dtLastPriceDate = .PriceBeginDate

                                    End If

                                End If
                            End If
                        End If

                    End With

                Next

                ' Cleared so that the first row of the next key is again treated as the newest.
                dtLastPriceDate = Nothing

            Next

        End Sub

        ''' <summary>
        ''' This method Validates the Dates of the Product Pricing 
        ''' </summary>
        Private Sub ValidateDates()

            ' Groups rows by key and checks each row of a key in descending begin-date order
            ' through IsDateValid. The first invalid row stops all further checking, including any
            ' keys not yet visited.
            Dim iItemIndex As Integer
            Dim tokens() As String

            Dim lstKeys As New ArrayList()
            lstKeys = GetKeyList()      'Build the "key" list of matching pricing records.


            Me.Sort("PriceBeginDate", System.ComponentModel.ListSortDirection.Descending)

            For iRowIndex As Integer = 0 To lstKeys.Count - 1

                tokens = Split(CStr(lstKeys(iRowIndex)), ",")

                For iItemIndex = 0 To Me.Count - 1

                    With Me(iItemIndex)

                        If CALNENIX.Common.Utilities.StringsEqual(.RateStructureString, tokens(1)) AndAlso _
                         CALNENIX.Common.Utilities.StringsEqual(.RateCodeString, tokens(2)) AndAlso CALNENIX.Common.Utilities.StringsEqual(.CurrencyCodeString, tokens(3)) Then

                            ' A row without a product rate code gets a dependency issue, and the
                            ' scan of the current key stops there.
                            If Me(iItemIndex).ProductRateCode Is Nothing Then '27090
                                Me(iItemIndex).ValidationIssues.Add(New DependencyIssue("Product Rate Code", "Pricing", Me(iItemIndex)))
                                Exit For
                            End If

                            Dim sKey As String = DependencyIssue.GetKey(Me(iItemIndex))

                            ' Any list-level issue stored under this row's dependency key is
                            ' removed before the row is checked.
                            If Me.ValidationIssues.Contains(sKey) Then Me.ValidationIssues.Remove(sKey)

                            If Not IsDateValid(Me(iItemIndex), iItemIndex) Then
                                Return
                            End If
                        End If
                    End With

                Next

            Next
        End Sub

        ''' <summary>
        ''' Validates the Begin date, End date and Display End date for offset display subscription.
        ''' </summary>
        Private Function IsDateValid(ByVal oPrice As IProductPricing, _
                                     ByVal CurrentIndex As Integer) As Boolean

            ' Checks a row against the product's available date, against its own end date and
            ' against the display-end-date rule. It then compares the row with the next row in the
            ' collection, which after the descending sort is the next older row. Along the way it
            ' may write end dates straight into source rows, and it records the outcome as an
            ' InvalidDateSetupIssue.
            Dim bIsInvalid As Boolean
            Dim oPriceToCompare As IProductPricing = Nothing

            ' The available-date check applies only to rows being added, so existing rows that
            ' begin earlier are not rejected by it.
            If (CType(oPrice, IBusinessObject).ObjectState = Enumerations.BusinessObjectState.Added OrElse CType(oPrice, IBusinessObject).ObjectState = Enumerations.BusinessObjectState.ReplacedToBeAdded) AndAlso _
                oPrice.PriceBeginDate < oPrice.Product.AvailableDate Then
                InvalidDateIssue.Assert(True, oPrice, InvalidDateissueType.iBEGIN_DATE_LESS_AVAILABLE_DATE_ISSUE)
                Return False
            End If

            If Not oPrice.PriceEndDate = Nothing AndAlso oPrice.PriceEndDate < oPrice.PriceBeginDate Then
                InvalidDateIssue.Assert(True, oPrice, InvalidDateissueType.iEND_DATE_LESS_BEGIN_DATE_ISSUE)
                Return False
            End If

            If oPrice.DisplayEndDateFlag AndAlso oPrice.PriceEndDate = Nothing Then
                InvalidDateIssue.Assert(True, oPrice, InvalidDateissueType.iOFFSET_NO_END_DATE_LISTED_ISSUE)
                Return False
            Else
                ' Clears the end-before-begin issue that an earlier run may have asserted.
                InvalidDateIssue.Assert(False, oPrice, InvalidDateissueType.iEND_DATE_LESS_BEGIN_DATE_ISSUE)
            End If

            If CurrentIndex <> Me.Count - 1 Then  'Perform this for all other than last record

                ' The row is not the last one, so CurrentIndex + 1 is in range.
                oPriceToCompare = Me(CurrentIndex + 1) 'Always compares this record with its next record in the collection. 

                With oPriceToCompare

                    If IsKeyMatch(oPrice, oPriceToCompare) Then

                        ' Sets the older row's end date to the day before this row begins, as long
                        ' as the older row begins at least one day earlier. For example, if this
                        ' row begins on day 20 and the older one on day 5, the older row ends on
                        ' day 19. The value is written to the source row, bypassing the property.
                        If CurrentIndex < oPrice.ProductRateCode.PricingList.Count - 1 Then
                            'Discard the last record with respect to RateStructure, RateCode and Currency
                            'Last Record - Set the End Date of the previous record to next day Begin Date
                            If .PriceBeginDate <= oPrice.PriceBeginDate.AddDays(-1) Then '26914
                                .SourceRow("price_end_date") = oPrice.PriceBeginDate.AddDays(-1)
                            End If
                        End If

                        ' This row starts after an older, closed row of the same key. The branch
                        ' is taken when this row is open-ended, or ends after the older row's
                        ' begin and end dates, and also starts after the older row ends. In that
                        ' case the row is accepted once SetEndDate has run; for the first row of
                        ' the list with an end date, that end date is cleared.
                        If oPrice.PriceBeginDate > .PriceBeginDate AndAlso .PriceEndDate <> Nothing Then
                            If oPrice.PriceEndDate = Nothing OrElse (oPrice.PriceEndDate > .PriceBeginDate AndAlso oPrice.PriceEndDate > .PriceEndDate) Then

                                If oPrice.PriceBeginDate > .PriceEndDate Then 'Justify the Begin date to next day to Original End Date of the Previous record
                                    If CurrentIndex = 0 AndAlso oPrice.PriceEndDate <> Nothing Then
                                        SetEndDate(oPrice, True)
                                    Else
                                        SetEndDate(oPrice, False)
                                    End If

                                    InvalidDateSetupIssue.Assert(False, oPrice)
                                    Return True
                                End If
                            End If
                        End If

                        'This will check that only one set of PriceDate is valid for the Current Price Begindate and Previous Price Begindate
                        If oPrice.PriceBeginDate <= .PriceBeginDate OrElse .PriceEndDate <> Nothing Then
                            bIsInvalid = True
                        End If

                    End If

                End With

            Else
                'The Last detail price for the specified RS / RC / CUR

                If oPrice.PriceEndDate = Nothing AndAlso GetCountForKey(oPrice) > 1 Then

                    ' GetCountForKey above 1 means the list has at least two rows, so CurrentIndex
                    ' - 1 is in range. The oldest row is closed the day before the newer neighbour
                    ' begins.
                    If IsKeyMatch(oPrice, Me(CurrentIndex - 1)) Then
                        oPrice.SourceRow("price_end_date") = Me(CurrentIndex - 1).PriceBeginDate.AddDays(-1)
                    End If

                ElseIf oPrice.PriceEndDate <> Nothing AndAlso GetCountForKey(oPrice) = 1 Then
                    'check to see if End Date of Last detail price is not equal to Nothing, and there exist no other price for the specified RS / RC / CUR
                    SetEndDate(oPrice, True)
                End If

            End If

            InvalidDateSetupIssue.Assert(bIsInvalid, oPrice)
            Return Not bIsInvalid
        End Function

        ''' <summary>
        ''' Return the number of pricing records having the same RS / RC / CUR combination. 
        ''' </summary>
        Private Function GetCountForKey(ByVal oPrice As IProductPricing) As Integer
            ' The count includes oPrice itself, so a key with no other rows gives 1.
            Dim iCount As Integer

            For iColItem As Integer = 0 To Me.Count - 1
                If CALNENIX.Common.Utilities.StringsEqual(oPrice.RateStructureString, Me(iColItem).RateStructureString) Then
                    If CALNENIX.Common.Utilities.StringsEqual(oPrice.RateCodeString, Me(iColItem).RateCodeString) Then
                        If CALNENIX.Common.Utilities.StringsEqual(oPrice.CurrencyCodeString, Me(iColItem).CurrencyCodeString) Then
                            iCount += 1
                        End If
                    End If
                End If
            Next

            Return iCount
        End Function

        ''' <summary>
        ''' Checks whether the Pricing record matches with the respect to the Key combination(RateStructure, RateCode & CurrencyCode) as that of oPricingToCompare.
        ''' </summary>
        Private Function IsKeyMatch(ByVal oPrice As IProductPricing, _
                                    ByVal oPricingToCompare As IProductPricing) As Boolean

            ' Rate structure, rate code and currency must all match; the product ID is not part of
            ' this comparison.
            If Not CALNENIX.Common.Utilities.StringsEqual(oPricingToCompare.RateStructureString, oPrice.RateStructureString) Then Return False
            If Not CALNENIX.Common.Utilities.StringsEqual(oPricingToCompare.RateCodeString, oPrice.RateCodeString) Then Return False
            If Not CALNENIX.Common.Utilities.StringsEqual(oPricingToCompare.CurrencyCodeString, oPrice.CurrencyCodeString) Then Return False
            Return True

        End Function

        ''' <summary>
        ''' Return the key value of the records. 
        ''' </summary>
        Private Function GetKeyList() As ArrayList
            ' Builds distinct keys of the form "productId,rateStructure,rateCode,currency" in
            ' first-seen order. Callers split them on commas and read tokens 1 to 3 by position,
            ' so the tokens line up only when no value contains a comma.
            Dim sTempKey As String
            Dim lstKeys As New ArrayList

            For Each oPrice As IProductPricing In Me
                sTempKey = oPrice.ProductId.ToString & "," & oPrice.RateStructureString & "," & oPrice.RateCodeString & "," & oPrice.CurrencyCodeString
                If Not lstKeys.Count = 0 Then
                    If Not lstKeys.Contains(sTempKey) Then
                        lstKeys.Add(sTempKey)
                    End If
                Else
                    lstKeys.Add(sTempKey)
                End If
            Next

            Return lstKeys
        End Function

        ''' <summary>
        ''' If the last record is being deleted, then set the End date for the Previous record
        ''' </summary>
        Private Sub SetEndDate(ByVal oPrice As IProductPricing, ByVal boolNullify As Boolean)
            ' Looks for a deleted pricing row whose original begin date is the day after this
            ' row's end date. When one is found, the end date is either cleared, leaving the row
            ' open-ended, or written into the source row as that same day-before value, and the
            ' search stops.
            Dim oDeletePriceTable As System.Data.DataTable = Nothing
            Dim drPrice As System.Data.DataRow = Nothing
            Dim bIsRowFound As Boolean = False


            ' GetChanges returns Nothing when the table has no deleted rows, which the next test
            ' handles.
            oDeletePriceTable = Me.Dataset.Tables("PRODUCT_PRICING").GetChanges(System.Data.DataRowState.Deleted)

            If Not oDeletePriceTable Is Nothing Then

                For iCount As Integer = 0 To oDeletePriceTable.Rows.Count - 1

                    drPrice = oDeletePriceTable.Rows(iCount)
                    ' A deleted row only exposes its values through DataRowVersion.Original, so
                    ' the begin date is read from that version.
                    If CDate(drPrice("PRICE_BEGIN_DATE", System.Data.DataRowVersion.Original)).Date.AddDays(-1) = oPrice.PriceEndDate.Date Then
                        If boolNullify Then
                            oPrice.SetNull("PriceEndDate")
                        Else
                            oPrice.SourceRow("price_end_date") = CDate(drPrice("PRICE_BEGIN_DATE", System.Data.DataRowVersion.Original)).Date.AddDays(-1)
                        End If
                        Exit For
                    End If

                Next

            End If

        End Sub


#End Region

    End Class


End Namespace
