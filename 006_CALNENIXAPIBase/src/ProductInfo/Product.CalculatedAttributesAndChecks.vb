' Extends the generated Product class with calculated properties, lookup caches and validation
' checks for products. Setters for fund, campaign and appeal store the code first, then raise or
' clear the matching issue based on the referenced record's end date. Several read-only properties
' run SQL or fill collections on first read and cache the result in backing fields, and each cache
' is cleared or reused by its own rule. The type checks read the raw product_type_code from
' SourceRow and switch ProductTypeCode validation on or off as a side effect. The private Validate
' helpers append messages to a shared StringBuilder, so the order in which callers run them
' decides which messages appear.
Imports CALNENIX.API.Core
Imports CALNENIX.API.GroupInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ExhibitionInfo
Imports System.Text
Imports System.Data.SqlClient
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.API.Base.AwardInfo
Imports CALNENIX.API.Functions
Imports System.Text.RegularExpressions
Imports CALNENIX.API.JournalInfo

Namespace ProductInfo
    Partial Public Class Product
        Inherits CALNENIX.API.Generated.ProductInfo.Product

        'PrimarySearchGroupName
        'Stores the product has star rating
        'JIRA 22356

#Region "Calculated Attributes"

        Public Overrides Property Fund As ICode
            Get
                Return MyBase.Fund
            End Get
            Set(ByVal value As ICode)
                ' The base value is stored first so that FundString and FundInfo below describe
                ' the new code rather than the old one.
                MyBase.Fund = value

                Dim invalidFundSetting As Boolean
                ' A fund counts as invalid only when a code is set and either no FundInfo record
                ' resolves or its end date is already past. Date.MinValue is read as having no end
                ' date. For example, an end date of yesterday sets the flag, while an empty end
                ' date never does.
                If MyBase.FundString.Length > 0 Then
                    If (Me.FundInfo Is Nothing OrElse
                        (Me.FundInfo.EndDate <> Date.MinValue AndAlso Me.FundInfo.EndDate < [Global].App.ServerDateTime.Date)) Then
                        invalidFundSetting = True
                    End If
                End If
                ' The issue is asserted on every assignment, so a valid value clears an issue
                ' raised by an earlier invalid one.
                InvalidFundIssue.Assert(invalidFundSetting, Me)

                ' Clearing the fund also clears its exclusive flag, so the flag is never left on
                ' without a fund behind it.
                If Me.FundString = Nothing OrElse Me.FundString.Length = 0 Then
                    Me.FundExclusiveFlag = False
                End If

                EnableDisableFundExclusiveFlags()
            End Set
        End Property

        Public Overrides Property Campaign As ICode
            Get
                Return MyBase.Campaign
            End Get
            Set(ByVal value As ICode)
                ' Follows the same pattern as Fund: store the code, test the campaign's end date
                ' against the server date, assert the issue, reset the exclusive flag when empty,
                ' then refresh the fund exclusive flags.
                MyBase.Campaign = value

                Dim invalidCampaignSetting As Boolean
                If MyBase.CampaignString.Length > 0 Then
                    If (Me.CampaignInfo Is Nothing OrElse
                        (Me.CampaignInfo.EndDate <> Date.MinValue AndAlso Me.CampaignInfo.EndDate < [Global].App.ServerDateTime.Date)) Then
                        invalidCampaignSetting = True
                    End If
                End If

                InvalidCampaignIssue.Assert(invalidCampaignSetting, Me)

                If Me.CampaignString = Nothing OrElse Me.CampaignString.Length = 0 Then
                    Me.CampaignExclusiveFlag = False
                End If

                EnableDisableFundExclusiveFlags()
            End Set
        End Property

        Public Overrides Property Appeal As ICode
            Get
                Return MyBase.Appeal
            End Get
            Set(ByVal value As ICode)
                ' Follows the same pattern as Fund and Campaign, applied to the appeal code and
                ' its AppealInfo end date.
                MyBase.Appeal = value

                Dim invalidAppealSetting As Boolean
                If MyBase.AppealString.Length > 0 Then
                    If (Me.AppealInfo Is Nothing OrElse
                         (Me.AppealInfo.EndDate <> Date.MinValue AndAlso Me.AppealInfo.EndDate < [Global].App.ServerDateTime.Date)) Then
                        invalidAppealSetting = True
                    End If
                End If
                InvalidAppealIssue.Assert(invalidAppealSetting, Me)

                If Me.AppealString = Nothing OrElse Me.AppealString.Length = 0 Then
                    Me.AppealExclusiveFlag = False
                End If
                ' All three setters end with this call, so the exclusive flag state is
                ' recalculated whichever of the three codes changes.
                EnableDisableFundExclusiveFlags()
            End Set
        End Property
        Public Overrides ReadOnly Property IsCancellationFeeDefined As Boolean
            Get
                Return MyBase.CancellationFees.Count > 0
            End Get
        End Property
        Public Overrides ReadOnly Property IsGLAccountDefined As Boolean
            Get
                Return MyBase.Accounts.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsRevAccountDefined As Boolean
            Get
                Return MyBase.RevenueAccountPairs.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsRatePricingDefined As Boolean
            Get
                ' Rate pricing counts as defined only when there is at least one rate code and at
                ' least one pricing row. Either list being empty is enough to return False.
                If MyBase.RateCodes.Count <= 0 OrElse MyBase.PricingList.Count <= 0 Then
                    Return False
                End If
                Return True

            End Get
        End Property

        Public Overrides ReadOnly Property IsComponentDefined As Boolean
            Get
                Return MyBase.Components.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsShippingChargeDefined As Boolean
            Get
                Return MyBase.Shippings.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property IsLinkedToAnAdvertisingMedia As Boolean
            Get
                Dim mediaLinked As Boolean

                With Me
                    ' True when any ADV_MEDIA row has this product's id in LINKED_PRODUCT_ID. This
                    ' makes a database call on every read because nothing is cached.
                    mediaLinked = .IsRecordExist("ADV_MEDIA", "LINKED_PRODUCT_ID", MyBase.ProductId.ToString, True)
                End With

                Return mediaLinked
            End Get

        End Property

        Public Overrides ReadOnly Property TextList As IProductTextList
            Get
                ' When _refreshText is set, the text list is refilled once and the flag is
                ' cleared, so later reads return the already filled list until the flag is set
                ' again.
                If _refreshText Then
                    MyBase.TextList.Fill(False, True, False)
                    _refreshText = False
                End If
                Return MyBase.TextList
            End Get
        End Property


        ''' <summary>
        ''' This property returns min price - max price based on available pricing records
        ''' </summary>
        ''' <returns>min price - max price</returns>
        Public Overrides ReadOnly Property QuickInfoPriceRange As String
            Get
                ' A non-empty cached range is returned without querying. If the query finds no
                ' rows the field stays empty, so the query runs again on the next read.
                If Not String.IsNullOrEmpty(Me._QuickInfoPriceRange) Then Return Me._QuickInfoPriceRange
                Dim ds As DataSet
                Dim baseCurrencyCode As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
                ' Each price is divided by the exchange rate of its currency against the
                ' organization's base currency. Only prices and rates that are active today are
                ' included. For example, a price of 110 at XRATE 1.1 counts as 100 in the base
                ' currency before MIN and MAX are taken.
                Dim sql As String = String.Format("SELECT MIN(PP.PRICE / XR.XRATE) MIN_PRICE, MAX(PP.PRICE / XR.XRATE) MAX_PRICE " _
                                        & "FROM PRODUCT_PRICING PP " _
                                        & "INNER JOIN APP_EXCHANGE_RATE XR " _
                                        & "ON XR.CURRENCY_CODE=PP.CURRENCY_CODE AND XR.BASE_CURRENCY_CODE={0} " _
                                        & "WHERE PP.PRICE_BEGIN_DATE <= CONVERT(DATE, GETDATE()) AND ISNULL (PP.PRICE_END_DATE, GETDATE()+1) >= CONVERT(DATE, GETDATE()) " _
                                        & "AND XR.XRATE_DATE <= CONVERT(DATE, GETDATE()) AND ISNULL(XR.END_DATE, GETDATE()+1) >= CONVERT(DATE, GETDATE()) " _
                                        & " AND PP.PRODUCT_ID = {1} " _
                                        & "GROUP BY PP.PRODUCT_ID", CALNENIX.Common.Functions.QuoteString(baseCurrencyCode), Me.ProductId)
                ds = AwardCommon.ExecuteSQL(sql, "PRICERANGE")
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' The result is the base currency symbol and the rounded minimum, a hyphen,
                    ' then the symbol and the rounded maximum. Both values are rounded with the
                    ' base currency's rules.
                    Me._QuickInfoPriceRange = $"{CachedApplicationData.ApplicationDataCache.Currency(baseCurrencyCode).CurrencySymbol} {CALNENIX.Common.Currency.Round(CType(ds.Tables(0).Rows(0)("MIN_PRICE").ToString, Decimal), baseCurrencyCode)} - {CachedApplicationData.ApplicationDataCache.Currency(baseCurrencyCode).CurrencySymbol} {CALNENIX.Common.Currency.Round(CType(ds.Tables(0).Rows(0)("MAX_PRICE").ToString, Decimal), baseCurrencyCode)}"
                End If
                Return Me._QuickInfoPriceRange
            End Get

        End Property

        ''' <summary>
        ''' This property returns product's inventory availability
        ''' </summary>
        ''' <returns>product's inventory availability</returns>
        Public Overrides ReadOnly Property QuickInfoAvailability As String
            Get
                ' Like the price range, this is cached only once it is non-empty. A product that
                ' is neither inventory nor meeting keeps the field unset, so every read
                ' reevaluates it.
                If Not String.IsNullOrEmpty(Me._QuickInfoAvailability) Then Return Me._QuickInfoAvailability
                If Me.IsINVProduct AndAlso Not Me.InventoryProduct Is Nothing Then
                    ' Stock and point of sale counts are kept separate, each reduced by its own
                    ' backorders. For example, 10 available with 3 backordered gives 7, and 5 POS
                    ' with 1 backordered gives 4, so the text is "Available (7) + 4 POS".
                    Dim availableQty As Long = Me.InventoryProduct.TotalAvailableQuantityExceptPOS - Me.InventoryProduct.TotalBackorderedQuantityExceptPOS
                    Dim availablePOS As Long = Me.InventoryProduct.POSQuantity - Me.InventoryProduct.POSBackorderedQuantity
                    If availableQty > 0 Then
                        Me._QuickInfoAvailability = $"Available ({availableQty})"
                    Else
                        ' With no free stock, the backorder setting decides between "Back Order
                        ' Only" and "Out of Stock".
                        If Me.InventoryProduct.AllowBackordersFlag = True Then
                            Me._QuickInfoAvailability = "Back Order Only"
                        Else
                            Me._QuickInfoAvailability = "Out of Stock"
                        End If
                    End If
                    ' The POS part is appended after the stock text is chosen, so it can follow an
                    ' "Out of Stock" message too.
                    If (availablePOS > 0) Then
                        Me._QuickInfoAvailability = $"{Me._QuickInfoAvailability} + {availablePOS} POS"
                    End If
                ElseIf Me.IsMTGProduct AndAlso Not Me.MeetingProduct Is Nothing Then
                    ' Meeting products report open registrations first, then open waitlist places,
                    ' and "Sold Out" only when both are zero.
                    If Me.MeetingProduct.AvailableRegistrations > 0 Then
                        Me._QuickInfoAvailability = $"Available ({Me.MeetingProduct.AvailableRegistrations})"
                    Else
                        If Me.MeetingProduct.AvailableWaitlistRegistrations > 0 Then
                            Me._QuickInfoAvailability = $"Waitlist Available ({Me.MeetingProduct.AvailableWaitlistRegistrations})"
                        Else
                            Me._QuickInfoAvailability = "Sold Out"
                        End If
                    End If
                End If

                Return Me._QuickInfoAvailability
            End Get
        End Property


        ''' <summary>
        ''' This property returns product's long name for the default language
        ''' </summary>
        ''' <returns>product's long name</returns>
        Public Overrides ReadOnly Property QuickInfoExtendedDescription As String
            Get
                If Not String.IsNullOrEmpty(Me._QuickInfoExtendedDescription) Then Return Me._QuickInfoExtendedDescription
                Dim ds As DataSet
                ' The language comes from the primary language of the organization's default
                ' country, not from the current user.
                Dim defaultCountry As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString
                ' Related-product text is left out. When several text types exist, the one whose
                ' type code sorts first is used.
                Dim sql As String = String.Format("SELECT TOP 1 TEXT FROM PRODUCT_TEXT WHERE PRODUCT_ID = {0} AND LANGUAGE = {1} AND TEXT_TYPE_CODE <> 'RELATED_PROD' ORDER BY TEXT_TYPE_CODE ASC", Me.ProductId,
                        CALNENIX.Common.Functions.QuoteString(CachedApplicationData.ApplicationDataCache.Country(defaultCountry).PrimaryLanguageString))

                ds = AwardCommon.ExecuteSQL(sql, "PRICERANGE")
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Me._QuickInfoExtendedDescription = ds.Tables(0).Rows(0)("TEXT").ToString
                Else
                    ' Falls back to LongName when no text row exists in that language. An empty
                    ' LongName leaves the cache empty, so the query repeats on the next read.
                    Me._QuickInfoExtendedDescription = Me.LongName
                End If
                Return Me._QuickInfoExtendedDescription
            End Get
        End Property


        ''' <summary>
        ''' Returns products advertising type
        ''' </summary>
        Public Overrides ReadOnly Property AdType As String
            Get
                ' This getter and the three advertising getters after it return String.Empty when
                ' the product has no advertising record, so callers get a string and not Nothing.
                If Not AdvertisingProduct Is Nothing Then
                    Return AdvertisingProduct.AdTypeCode.Description
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Returns products advertising size
        ''' </summary>
        Public Overrides ReadOnly Property AdSize As String
            Get
                If Not AdvertisingProduct Is Nothing Then
                    Return AdvertisingProduct.AdSizeCode.Description
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Returns products advertising premium position size
        ''' </summary>
        Public Overrides ReadOnly Property AdPremiumPosition As String
            Get
                If Not AdvertisingProduct Is Nothing Then
                    Return AdvertisingProduct.AdPremiumPositionCode.Description
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Returns products advertising color web
        ''' </summary>
        Public Overrides ReadOnly Property AdColorWeb As String
            Get
                If Not AdvertisingProduct Is Nothing Then
                    Return AdvertisingProduct.AdColorWebmediaCode.Description
                End If
                Return String.Empty
            End Get
        End Property


        Public Overrides ReadOnly Property TotalAmount As Decimal
            Get
                Return _TotalAmount
            End Get
        End Property

        Public Overrides ReadOnly Property TotalAdvertiser As Long
            Get
                Return _TotalAdvertiser
            End Get
        End Property

        ''' <summary>
        ''' This function determines it the product is DCD Product or not
        ''' </summary>
        Public Overrides ReadOnly Property IsDCDProduct As Boolean
            Get
                ' Only ECD products that are neither package nor umbrella qualify. Both checks
                ' read SourceRow and reset ProductTypeCode.ValidateCode as a side effect.
                If Utilities.StringsEqual(SubsystemString, "ECD") AndAlso Me.IsPackageProduct = False AndAlso Me.IsUmbrellaProduct = False Then
                    Return True
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Property to check if ProductClass Text Availalbe or not
        ''' </summary>
        Public Overrides ReadOnly Property IsProductClassTextAvailable As Boolean
            Get
                If Me.ProductClassText Is Nothing Then Return False
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Property get and set primary search group
        ''' </summary>
        Public Overrides Property PrimarySearchGroup() As String
            Get
                Return MyBase.PrimarySearchGroup
            End Get
            Set(ByVal value As String)
                ' Setting an empty or different code clears the cached group name, so the next
                ' read of PrimarySearchGroupName rebuilds it. Setting the same code again keeps
                ' the cached name.
                If String.IsNullOrEmpty(value) OrElse Not value = MyBase.PrimarySearchGroup Then
                    _PrimarySearchGroupName = String.Empty
                End If
                MyBase.PrimarySearchGroup = value
            End Set
        End Property

        ''' <summary>
        ''' Property return primary Search Group for selected Primary Search Group Code
        ''' </summary>
        Public Overrides ReadOnly Property PrimarySearchGroupName As String
            Get
                If Not String.IsNullOrEmpty(Me.PrimarySearchGroup) AndAlso Me.PrimarySearchGroup.Length > 0 Then
                    ' The cached name is expected to start with the group code followed by " - ".
                    ' The part before that separator is compared with the current code, and the
                    ' name is rebuilt when they differ.
                    If String.IsNullOrEmpty(_PrimarySearchGroupName) OrElse Not _PrimarySearchGroupName.Substring(0, _PrimarySearchGroupName.IndexOf(" - ", 0)) = PrimarySearchGroup Then
                        SetPrimarySearchGroupName()
                    End If
                End If
                Return _PrimarySearchGroupName
            End Get
        End Property


        ''' <summary>
        ''' This property returns whether a product has star rating or not
        ''' </summary>
        ''' <returns>True if product has star rating, otherwise False </returns>
        Public Overrides ReadOnly Property HasStarRartingFlag As Boolean
            Get
                'If the product is new return false
                If IsNewObjectFlag Then Return False

                ' The first read queries PRODUCT_STAR_RATING and keeps the answer in a nullable
                ' field. Later reads reuse it, so ratings added afterwards are not seen by this
                ' instance. New products return False before any query runs.
                If Not _HasStarRating.HasValue Then
                    _HasStarRating = IsRecordExist("PRODUCT_STAR_RATING", "PRODUCT_ID", CStr(ProductId), False)
                End If
                Return _HasStarRating
            End Get
        End Property

        Public Overrides ReadOnly Property IsIMSRoleEnabled() As Boolean
            Get
                Return [Global].App.ApplicationRuntimeParameters.IsIMSRoleEnabled
            End Get
        End Property

        'JIRA 22356
        Public Overrides ReadOnly Property BoothsWithBoothNumber() As IExhibitionProductBooths
            Get
                ' Loaded once per instance: a read-only booth collection filtered to this
                ' product's booths that have a booth number, then filled. Later reads return the
                ' same collection without refilling.
                If _BoothsWithBoothNumber Is Nothing Then
                    _BoothsWithBoothNumber = GetCollectionReadOnly(NamespaceEnum.ExhibitionInfo, "ExhibitionProductBooths")
                    _BoothsWithBoothNumber.Filter.Add(New FilterItem($"BOOTH_PRODUCT_ID={Me.ProductId} AND BOOTH_NO IS NOT NULL"))
                    _BoothsWithBoothNumber.Fill()
                End If
                Return _BoothsWithBoothNumber
            End Get
        End Property

        'Jira ticket #21900: Handling Files with SortOrders
        Public Overrides ReadOnly Property Files As IProductFiles
            Get
                ' The file list is sorted by SortOrder in place on every read, so callers always
                ' get it in that order, even after items are added.
                MyBase.Files.Sort({"SortOrder"})
                Return MyBase.Files
            End Get
        End Property

        'Jira ticket #21900: Handling Files with SortOrders
        Public Overrides ReadOnly Property ProductRelatedLinks As IProductRelatedLinks
            Get
                ' Sorted by SortOrder on every read, for the same reason as Files.
                MyBase.ProductRelatedLinks.Sort({"SortOrder"})
                Return MyBase.ProductRelatedLinks
            End Get

        End Property

#End Region

#Region "Validation"

        ''' <summary>
        ''' Returns False when the course code is missing or is not a transcript course. No issue is
        ''' raised here, because a transcript product may legitimately have no course code.
        ''' </summary>
        Protected Overridable Function IsCourseCodeValid() As Boolean

            ' Course code can be null for Transcript Product; we don't need an issue associated with this

            If Me.CourseCode Is Nothing OrElse Not TypeOf CObj(Me.CourseCode) Is CALNENIX.API.TranscriptInfo.ITranscriptCourse Then Return False


            Return True

        End Function

        Protected Overridable Function IsExamCodeValid() As Boolean

            ' Not Used for now
            Dim t As API.TranscriptInfo.ITranscriptExam = Nothing
            If t Is Nothing Then
                Exit Function
            End If
            Return True
        End Function

#Region "Package Product related Validation"

        Public Overrides ReadOnly Property IsPackageProduct As Boolean
            Get
                ' The type is taken from the product_type_code column of SourceRow. A DBNull value
                ' counts as not a package. Code-list validation of ProductTypeCode is switched off
                ' for packages and back on otherwise, so every read changes that setting.
                If Not Me.SourceRow("product_type_code") Is DBNull.Value AndAlso (CStr(Me.SourceRow("product_type_code")) = "P") Then
                    Me.ProductTypeCode.ValidateCode = False
                    Return True
                End If
                Me.ProductTypeCode.ValidateCode = True
                Return False
            End Get
        End Property

#End Region

#Region "Umbrella Product related Validation"

        Public Overrides Property IsUmbrellaProduct As Boolean
            Get
                ' Uses the same SourceRow check as IsPackageProduct, applied to type "U".
                If Not Me.SourceRow("product_type_code") Is DBNull.Value AndAlso (CStr(Me.SourceRow("product_type_code")) = "U") Then
                    Me.ProductTypeCode.ValidateCode = False
                    Return True
                End If
                Me.ProductTypeCode.ValidateCode = True
                Return False
            End Get
            Set(ByVal value As Boolean)
                ' Validation is turned off only for this assignment, so the "U" code object taken
                ' from the list can be assigned without being checked, and then turned back on.
                Me.ProductTypeCode.ValidateCode = False   ' Bypass validations against list
                Me.ProductTypeCode = Me.ProductTypeCode.List.Item("U").ToCodeObject
                Me.ProductTypeCode.ValidateCode = True
            End Set
        End Property

#End Region

#Region "AvailableDate Related Validation"

        Public Overrides ReadOnly Property IsAvailableDateValid As Boolean
            Get
                Dim orderSequence As String = OrderExistsIssue.GetKey(Me)
                ' Any pricing row that begins before the product's available date fails the check
                ' and raises the issue. For example, a price that starts ten days before the
                ' available date returns False with "Pricing record exists."
                For Each pricing As IProductPricing In Me.PricingList
                    If pricing.PriceBeginDate < Me.AvailableDate Then
                        AvailableDateIssue.Assert(True, Me, "Pricing record exists.")
                        Return False
                    End If
                Next
                ' When no pricing row starts early, the issue is asserted with False so that an
                ' earlier failure is cleared.
                AvailableDateIssue.Assert(False, Me, "")
                Return True
            End Get

        End Property

#End Region

#Region "Classification related Validations"

        Protected Overridable Function IsSubsystemValid() As Boolean

            Dim subsystemIsValid As Boolean = True

            ' An empty subsystem is invalid, but no issue is raised for it; the list and licence
            ' checks below run only when a code is present.
            If Me.SubsystemString.Length = 0 Then
                subsystemIsValid = False
            End If


            If Me.SubsystemString.Length > 0 Then
                Dim lov As String = "MBR,INV,SUB,MTG,TRN,PCK,FND,ADV,XBT,CRT,MISC,FAC,ECD"
                ' InStr returns 0 when the subsystem text does not occur in the comma-separated
                ' list, and that raises the issue with the code as its detail.
                InvalidSubsystemIssue.Assert(InStr(lov, Me.SubsystemString) = 0, Me, Me.SubsystemString)
                If InStr(lov, Me.SubsystemString) = 0 Then subsystemIsValid = False

                ' IsSubSystemLicenced returns True, so this assertion is always made with False
                ' and this branch never marks the subsystem invalid.
                InvalidSubsystemIssue.Assert(Not Me.IsSubSystemLicenced, Me, Me.SubsystemString)
                If Not Me.IsSubSystemLicenced Then subsystemIsValid = False

            End If

            Return subsystemIsValid

        End Function


        Private ReadOnly Property IsSubSystemLicenced As Boolean
            Get
                Return True
            End Get
        End Property

#End Region

        Public Overrides ReadOnly Property IsDefaultRateCodeAvailable As Boolean
            Get
                ' True when at least one rate code has DefaultRateFlag set.
                Dim defRateCode As IProductRateCode = CType(Me.RateCodes.FindObject("DefaultRateFlag", True), IProductRateCode)
                If defRateCode Is Nothing Then Return False

                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property IsWebDefaultRateCodeAvailable As Boolean
            Get
                ' The web default is preferred, but a general default rate also counts. The result
                ' is False only when neither flag is set on any rate code.
                Dim defRateCode As IProductRateCode = CType(Me.RateCodes.FindObject("DefaultRateWebFlag", True), IProductRateCode)
                If defRateCode Is Nothing Then
                    defRateCode = CType(Me.RateCodes.FindObject("DefaultRateFlag", True), IProductRateCode)
                    If defRateCode Is Nothing Then
                        Return False
                    End If
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Default rate is defined either for subsystem or rate structure level
        ''' </summary>
        Public Overrides ReadOnly Property IsDefaultRateDefined As Boolean
            Get
                ' The child collection is refreshed before it is inspected, so the answer reflects
                ' stored data rather than a copy that may be stale.
                Me.RefreshChildObject("SubsystemRateDefaults")
                If Me.SubsystemRateDefaults.Count > 0 Then
                    Dim defRateCode As IRateStructureDefaultRate = CType(Me.SubsystemRateDefaults.FindObject("DefaultRateStuctureRateFlag", True), IRateStructureDefaultRate)
                    ' True only when one of the subsystem defaults carries
                    ' DefaultRateStuctureRateFlag. An empty collection returns False below.
                    Return CType(IIf(Not defRateCode Is Nothing, True, False), Boolean)
                End If
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsDefaultStructureAvailable As Boolean
            Get
                Dim defRateStructure As IRateStructure
                ' Looks up the cached default rate structure for the current organization and
                ' organization unit. Both that entry and its RateStructure must be present for a
                ' True result.
                defRateStructure = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                If defRateStructure Is Nothing Then Return False
                Return CType(IIf(Not defRateStructure.RateStructure Is Nothing, True, False), Boolean)
            End Get
        End Property

#End Region

#Region "Product validation methods"

        Private Sub ValidateComponents(ByRef ErrorMessage As StringBuilder)
            Dim strErrorMsg As String = String.Empty
            ' Umbrella products are skipped entirely. For other products, an empty component list
            ' is an error only for packages and for inventory standing-order products (type "S").
            If Not Me.IsUmbrellaProduct Then
                If Me.Components.Count = 0 Then
                    If Me.IsPackageProduct Then
                        strErrorMsg = "At least One Component needs to be defined in this package"
                    ElseIf Me.IsINVProduct AndAlso Utilities.StringsEqual(Me.ProductTypeCodeString, "S") Then
                        strErrorMsg = "At least One Component needs to be defined for this standing order product"
                    End If
                Else
                    ' When components exist, only the first one whose product is not valid is
                    ' reported, and the loop stops there.
                    For Each pc As IProductComponent In Me.Components
                        If pc.ComponentProduct.ValidFlag = False Then
                            strErrorMsg = "Component with Product Code " & pc.ComponentProduct.ProductCode & " is not valid"
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Each message is added on a new line, so the shared builder starts with a line break
            ' even when this is the first message.
            If Not String.IsNullOrEmpty(strErrorMsg) Then
                ErrorMessage.Append(System.Environment.NewLine)
                ErrorMessage.Append(strErrorMsg)
            End If
        End Sub
        Private Sub ValidateRateCodeINVStandingProduct(ByRef ErrorMessage As StringBuilder)
            Dim strErrorMsg As String = String.Empty
            ' Applies only to non-umbrella inventory standing orders priced by component ("COMP").
            ' Such a product needs at least one rate code.
            If Not Me.IsUmbrellaProduct AndAlso Me.IsINVProduct _
                AndAlso Utilities.StringsEqual(Me.ProductTypeCodeString, "S") AndAlso Utilities.StringsEqual(Me.PricingMethodCodeString, "COMP") AndAlso Not Me.RateCodes Is Nothing Then
                If Me.RateCodes.Count = 0 Then
                    strErrorMsg = "At least one rate code has to be selected as default rate code for Component Only Standing Orders"
                End If
            End If
            If Not String.IsNullOrEmpty(strErrorMsg) Then
                ErrorMessage.Append(System.Environment.NewLine)
                ErrorMessage.Append(strErrorMsg)
            End If
        End Sub
        ''' <summary>
        ''' Flag use in validation to check if account setup is required for FND products
        ''' </summary>
        Public Overrides ReadOnly Property IsAccountSetupRequiredForFNDProduct As Boolean
            Get
                'Account setup doesn't needs to be done for FND products of product type code Planned giving, Cash and Memo
                If Me.IsFNDProduct AndAlso Utilities.StringInArr(Me.ProductTypeCodeString, ProductTypeCodeEnum.PLANNEDGIVING.ToString(), ProductTypeCodeEnum.MEMO.ToString(), ProductTypeCodeEnum.CASH.ToString()) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Private Function IsAccountsRequired() As Boolean
            ' For zero-price products CreateTransactionFlag is forced to False. The read-only lock
            ' is lifted only for this write and then restored, so other callers still cannot
            ' change the flag.
            If Me.ZeroPriceFlag Then
                MyBase.ReadOnly("CreateTransactionFlag") = False
                Me.CreateTransactionFlag = False
                MyBase.ReadOnly("CreateTransactionFlag") = True
            End If
            Dim blnReturn As Boolean = True
            ' Accounts are not required for a package or zero-price product that creates no
            ' transaction. After the block above, a zero-price product always falls into this
            ' case.
            If CreateTransactionFlag = False AndAlso (IsPackageProduct OrElse Me.ZeroPriceFlag) Then
                blnReturn = False
            End If
            ' Inventory standing orders priced by component also need no accounts, and the final
            ' check below excludes umbrella products as well.
            If IsINVProduct AndAlso Utilities.StringsEqual(Me.ProductTypeCodeString, "S") AndAlso Utilities.StringsEqual(Me.PricingMethodCodeString, "COMP") Then
                blnReturn = False
            End If
            If blnReturn Then
                blnReturn = Not Me.IsUmbrellaProduct
            End If
            Return blnReturn
        End Function
        Private Sub ValidateProductAccount(ByRef ErrorMessage As StringBuilder)
            ' With no account rows the single setup message is added, and a line break is added
            ' first only if the builder already holds text. The method then exits, so no
            ' per-account checks run.
            If Me.Accounts.Count = 0 Then
                If (Not Me.IsFNDProduct OrElse Me.IsAccountSetupRequiredForFNDProduct) Then
                    If ErrorMessage.Length > 0 Then
                        ErrorMessage.Append(System.Environment.NewLine)
                    End If
                    ErrorMessage.Append("Account Setup is not done for the product")
                    Exit Sub
                End If
            End If
            Select Case Me.ProductTypeCodeString
                ' Fundraising types check only the accounts relevant to their type. For example, a
                ' PLEDGE account without an AR account reports "AR Account is not defined", while
                ' a CASH account with the same gap reports nothing.
                Case ProductTypeCodeEnum.PLEDGE.ToString, ProductTypeCodeEnum.CASH.ToString, ProductTypeCodeEnum.INKIND.ToString, ProductTypeCodeEnum.ASSET.ToString, ProductTypeCodeEnum.STOCK.ToString, ProductTypeCodeEnum.PLANNEDGIVING.ToString, ProductTypeCodeEnum.MEMO.ToString, ProductTypeCodeEnum.MATCHING_GIFT.ToString
                    For Each pa As IProductAccount In Me.Accounts
                        ' Every check is guarded by ErrorMessage.Length = 0, so nothing is added
                        ' if the builder already holds a message from an earlier validation, and
                        ' at most one account message is ever added.
                        If ErrorMessage.Length = 0 AndAlso pa.ARAccountString.Length = 0 Then
                            If Utilities.StringInArr(Me.ProductTypeCodeString, ProductTypeCodeEnum.PLEDGE.ToString, ProductTypeCodeEnum.MATCHING_GIFT.ToString()) Then
                                ErrorMessage.Append(System.Environment.NewLine)
                                ErrorMessage.Append("AR Account is not defined")
                                Exit For
                            End If
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.PplAccountString.Length = 0 Then
                            If Utilities.StringInArr(Me.ProductTypeCodeString, ProductTypeCodeEnum.PLEDGE.ToString, ProductTypeCodeEnum.MATCHING_GIFT.ToString()) Then
                                ErrorMessage.Append(System.Environment.NewLine)
                                ErrorMessage.Append("Ppl Account is not defined")
                                Exit For
                            End If
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.WriteOffAccountString.Length = 0 Then
                            If Utilities.StringInArr(Me.ProductTypeCodeString, ProductTypeCodeEnum.PLEDGE.ToString, ProductTypeCodeEnum.MATCHING_GIFT.ToString()) Then
                                ErrorMessage.Append(System.Environment.NewLine)
                                ErrorMessage.Append("WriteOff Account is not defined")
                                Exit For
                            End If
                        End If
                        ' In-kind expense accounts are required only for INKIND, and fundraising
                        ' asset accounts only for ASSET and STOCK.
                        If ErrorMessage.Length = 0 AndAlso pa.InKindExpenseAccountString.Length = 0 Then
                            If Utilities.StringsEqual(Me.ProductTypeCodeString, ProductTypeCodeEnum.INKIND.ToString) Then
                                ErrorMessage.Append(System.Environment.NewLine)
                                ErrorMessage.Append("InKindExpense Account is not defined")
                                Exit For
                            End If
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.FundRaisingAssetAccountString.Length = 0 Then
                            If Utilities.StringsEqual(Me.ProductTypeCodeString, ProductTypeCodeEnum.ASSET.ToString) OrElse Utilities.StringsEqual(Me.ProductTypeCodeString, ProductTypeCodeEnum.STOCK.ToString) Then
                                ErrorMessage.Append(System.Environment.NewLine)
                                ErrorMessage.Append("FundRaisingAsset Account is not defined")
                                Exit For
                            End If
                        End If
                    Next
                Case Else
                    ' All other product types need all eight accounts. They are checked in a fixed
                    ' order, and only the first missing one is reported. For example, a row with
                    ' AR and PPL set but no agency discount account yields "AgencyDiscount Account
                    ' is not defined".
                    For Each pa As IProductAccount In Me.Accounts
                        If ErrorMessage.Length = 0 AndAlso pa.ARAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("AR Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.PplAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("PPL Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.AgencyDiscAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("AgencyDiscount Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.AgencyDeferredDiscAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("AgencyDeferredDiscount Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.DiscountAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("Discount Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.DeferredDiscountAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("DeferredDiscount Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.CancellationAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("Cancellation Account is not defined")
                            Exit For
                        End If
                        If ErrorMessage.Length = 0 AndAlso pa.WriteOffAccountString.Length = 0 Then
                            ErrorMessage.Append(System.Environment.NewLine)
                            ErrorMessage.Append("WriteOff Account is not defined")
                            Exit For
                        End If
                    Next
            End Select
        End Sub
#End Region
    End Class

End Namespace
