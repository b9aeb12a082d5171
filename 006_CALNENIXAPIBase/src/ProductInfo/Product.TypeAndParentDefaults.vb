' Keeps a product's dependent state in step whenever its parent product, product type, master flag
' or commission eligibility is set. It does this by cascading defaults, read-only and required
' states, and validation issues onto subsystem-specific child objects and rate codes. Each
' overridden setter writes the base value first, so every later check reads the new value through
' the same properties. The parent and type setters both end in
' DefaultInformationFromParentProduct, which can assign MasterProductFlag. That assignment goes
' through the overridden setter and so also re-runs SetAdvertisingProductReadOnly and
' EnableDisableMaxBadges. Many steps unlock a field, write it, then lock it again, because a write
' to a locked field would otherwise be blocked.
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.Interfaces
Imports CALNENIX.Common.Utilities

Namespace ProductInfo
    Partial Public Class Product
        Inherits CALNENIX.API.Generated.ProductInfo.Product

        ''' <summary>
        ''' The value is stored as the parent only when SubsystemString is non-empty. Otherwise it
        ''' only seeds an empty ProductCode and the base parent is not written here. For example,
        ''' with no subsystem and an empty ProductCode, setting "X" makes ProductCode "X" and leaves
        ''' ParentProduct unchanged.
        ''' </summary>
        Public Overrides Property ParentProduct As String
            Get
                Return MyBase.ParentProduct
            End Get
            Set
                If SubsystemString.Length > 0 Then
                    MyBase.ParentProduct = Value
                    If IsMBRProduct Then
                        ' The MemberGroup child is reloaded so the check below sees the group
                        ' belonging to the new parent. When none resolves, an issue is added and
                        ' Exit Property skips everything after it, including the parent defaults
                        ' and the ProductCode/ParentProduct lock.
                        RefreshChildObject("MemberGroup")
                        If MemberGroup Is Nothing Then
                            ValidationIssues.Add(New MembergroupNotFoundIssue(Me, ParentProduct))
                            Exit Property
                        End If

                        ' Once a group does resolve, any not-found issue left from an earlier
                        ' parent is removed so it cannot linger against the product.
                        Dim key = MembergroupNotFoundIssue.GetKey(Me)
                        If ValidationIssues.Contains(key) Then
                            ValidationIssues.Remove(key)
                        End If
                        ' Only new products get their rate-code units and grace months reset from
                        ' the group; existing products keep their stored values.
                        If IsNewObjectFlag Then
                            For Each pr As IProductRateCode In RateCodes
                                pr.NumberOfUnits = RateCodes.GetDefaultUnits(pr)
                                pr.GraceUnits = MemberGroup.DefaultGraceMonths
                            Next
                        End If
                    ElseIf IsFNDProduct Then
                        ' Each account is told which property changed so it can re-derive its own
                        ' values.
                        For Each pa As IProductAccount In Accounts
                            pa.OnProductPropertyChange("ParentProduct")
                        Next
                    ElseIf IsADVProduct Then
                        ' The condition passed is that no media info resolves for the new parent,
                        ' so the issue is tied to an unresolved parent. CheckForInactiveMedia then
                        ' runs whether or not the media was found.
                        XBTParentProductIssues.Assert(AdvertisingMediaInfo Is Nothing, Me, "Invalid Parent product")
                        CheckForInactiveMedia()
                        If AdvertisingMediaInfo IsNot Nothing Then
                            SetSaleQuantityFields()
                            ' The invoice rule is copied from the media only for new products, so
                            ' an existing product keeps its chosen rule when its parent changes.
                            If IsNewObjectFlag Then
                                AdvertisingProduct.InvoiceRuleCode.Code = AdvertisingMediaInfo.InvoiceRuleCodeString
                            End If
                        End If
                    End If
                    ' This block runs after every subsystem branch, not only the ADV one. It has
                    ' effect only when defaults, a product type and media info all exist, and the
                    ' media requires a contract.
                    If AdvertisingProductDefaultInfo IsNot Nothing AndAlso ProductTypeCodeString.Length > 0 AndAlso AdvertisingMediaInfo IsNot Nothing Then
                        If AdvertisingMediaInfo.RequiresContractFlag Then
                            AdvertisingProduct.RequiresContractFlag = AdvertisingProductDefaultInfo.DefaultRequiresContractFlag
                        End If
                    End If
                    DefaultInformationFromParentProduct()

                Else
                    If ProductCode.Length = 0 Then
                        ProductCode = Value
                    End If
                End If
                ' The lock is reached only when both the product code and the parent are non-empty
                ' and the MBR early exit did not fire. After that, neither can be edited.
                If ProductCode.Length > 0 AndAlso ParentProduct.Length > 0 Then
                    MyBase.ReadOnly("ProductCode") = True
                    MyBase.ReadOnly("ParentProduct") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' False only when the parent differs from the product's own code and no DCD info resolves.
        ''' A product that is its own parent, for example both set to "P1", is valid without any DCD
        ''' info.
        ''' </summary>
        Private ReadOnly Property IsDCDParentProductValid As Boolean
            Get
                If Not StringsEqual(MyBase.ParentProduct, MyBase.ProductCode) Then
                    If DCDProductInfo Is Nothing Then
                        Return False
                    End If
                End If
                Return True
            End Get
        End Property

        Public Overrides Property ProductTypeCode As ICode
            Get
                Return MyBase.ProductTypeCode
            End Get
            Set(value As ICode)
                ' The old type is captured before the base write so the FND and ADV branches can
                ' compare it with the new one.
                Dim oldProductTypeCode As String = ProductTypeCodeString
                MyBase.ProductTypeCode = value
                If IsINVProduct AndAlso InventoryProduct IsNot Nothing Then
                    ' Type "S" locks the inventory fields and turns inventory and backorders off;
                    ' any other type unlocks them and turns both on.
                    SetReadOnlyForStandingOrderProduct(StringsEqual(MyBase.ProductTypeCodeString, "S"))
                ElseIf IsPackageProduct Then
                    PricingMethodCode.Code = "COMP"
                ElseIf IsTRNProduct AndAlso Transcript IsNot Nothing Then
                    ' Only the three named types change the transcript limits; any other type
                    ' leaves them as they were.
                    If StringsEqual(ProductTypeCodeString, "PRINTED TRANSCRIPT") Then
                        Transcript.OfficialTranscriptLimit = 1
                        Transcript.TimeLimitOnService = 0
                    ElseIf StringInArr(ProductTypeCodeString, New String() {"CALNENIX PRODUCT", "OTHER"}) Then
                        Transcript.OfficialTranscriptLimit = 0
                        Transcript.TimeLimitOnService = 0
                    End If
                ElseIf IsFNDProduct AndAlso FundRaisingProduct IsNot Nothing Then

                    ' The matching-gift link is cleared before the field is locked below, so the
                    ' write happens while the field is still editable.
                    If FundRaisingProduct.MatchingGiftProductId > 0 AndAlso StringInArr(ProductTypeCodeString, New String() {"INKIND", "MATCHING_GIFT", "MEMO", "PLANNEDGIVING", "STOCK"}) Then
                        FundRaisingProduct.MatchingGiftProductId = 0
                    End If
                    FundRaisingProduct.ReadOnly("MatchingGiftProductId") = StringInArr(ProductTypeCodeString, New String() {"INKIND", "MATCHING_GIFT", "MEMO", "PLANNEDGIVING", "STOCK"})
                    ' The order differs by branch so that the flag is always written while
                    ' editable: for CASH it is unlocked and then set true, and for other types it
                    ' is set false and then locked.
                    If ProductTypeCodeString = "CASH" Then
                        FundRaisingProduct.ReadOnly("AllowRecurringGiftFlag") = False
                        FundRaisingProduct.AllowRecurringGiftFlag = True
                    Else
                        FundRaisingProduct.AllowRecurringGiftFlag = False
                        FundRaisingProduct.ReadOnly("AllowRecurringGiftFlag") = True
                    End If
                    ' The flag is unlocked, set, then locked by a second list. ASSET gives true
                    ' and editable, CASH or PLEDGE give true and locked, INKIND or STOCK give
                    ' false and editable, and MEMO gives false and locked.
                    MyBase.ReadOnly("CreateTransactionFlag") = False
                    CreateTransactionFlag = StringInArr(ProductTypeCodeString, New String() {"ASSET", "CASH", "PLEDGE", "MATCHING_GIFT"})
                    MyBase.ReadOnly("CreateTransactionFlag") = Not StringInArr(ProductTypeCodeString, New String() {"ASSET", "INKIND", "STOCK"})

                    For Each pa As IProductAccount In Accounts
                        pa.OnProductPropertyChange("ProductTypeCode")
                    Next
                    For Each pr As IProductRateCode In RateCodes
                        pr.OnProductPropertyChange("ProductTypeCode")
                    Next
                    ' For new products, default rates are recomputed only when the type moves into
                    ' or out of PLEDGE. CASH to PLEDGE runs it, while CASH to MEMO does not.
                    If IsNewObjectFlag Then
                        If (StringsEqual(oldProductTypeCode, "PLEDGE") AndAlso Not StringsEqual(ProductTypeCodeString, "PLEDGE")) OrElse _
                            ((Not StringsEqual(oldProductTypeCode, "PLEDGE")) AndAlso StringsEqual(ProductTypeCodeString, "PLEDGE")) Then
                            UpdateDefaultRate()
                        End If
                    End If
                ElseIf IsFACProduct Then
                    For Each pa As IProductAccount In Accounts
                        pa.OnProductPropertyChange("ProductTypeCode")
                    Next
                ElseIf IsADVProduct Then
                    If StringsEqual(ProductTypeCodeString, "BENEFIT") Then
                        ProductCode = "BENEFIT"
                    ElseIf StringsEqual(ProductTypeCodeString, "PROGRAM_FEE") Then
                        ProductCode = "PROGRAM_FEE"
                    ElseIf ProductTypeCodeString.EndsWith("SURCHARGE") Then
                        MasterProductFlag = False
                    ElseIf StringsEqual(ProductTypeCodeString, "REBATE") Then
                        ProductCode = "REBATE"
                        ' Setting the master flag here goes through the overridden setter, which
                        ' also locks and clears the associated product type and unlocks MaxBadges
                        ' on rate codes.
                        MasterProductFlag = True
                        DirectPriceUpdateFlag = True
                        RenewableFlag = False
                        EnableDisableRebateExclusiveFlags()
                    End If

                    If AdvertisingProduct IsNot Nothing Then
                        ' The ad codes are cleared only when the type actually changed, so
                        ' re-assigning the same type keeps them.
                        If Not StringsEqual(oldProductTypeCode, ProductTypeCodeString) Then
                            AdvertisingProduct.AdTypeCode.Code = String.Empty
                            AdvertisingProduct.AdSizeCode.Code = String.Empty
                            AdvertisingProduct.AdColorWebmediaCode.Code = String.Empty
                            AdvertisingProduct.AdPremiumPositionCode.Code = String.Empty
                        End If
                        If AdvertisingProductDefaultInfo IsNot Nothing Then
                            SetDefaultInfoFromAdvProdDefaults()
                        End If
                        ' Required fields and the type filter are refreshed even when no defaults
                        ' info exists, as long as the advertising child exists.
                        SetADVRequiredFields()
                        AdvertisingProduct.SetProductTypeCodeFilter()
                    End If
                ElseIf IsMBRProduct Then
                    MyBase.ReadOnly("AvailableToOrdersFlag") = False
                    If StringsEqual(ProductTypeCodeString, "CAC") Then
                        MasterProductFlag = False
                        AvailableToOrdersFlag = False
                        RenewableFlag = False
                    ElseIf StringInArr(ProductTypeCodeString, New String() {"A", "I"}) Then
                        MasterProductFlag = True
                        MyBase.ReadOnly("AvailableToOrdersFlag") = False
                        AvailableToOrdersFlag = True
                        RenewableFlag = True
                    End If
                    SetDefaultStartAndEndMaskProperties()
                    SetFieldsReadonly()
                ElseIf IsMTGProduct Then
                    ' EXAMPROD, S and F get no badge configuration. Every other type takes the
                    ' default badge of the organization unit from the current business context.
                    If StringsEqual(ProductTypeCodeString, "EXAMPROD") OrElse StringsEqual(ProductTypeCodeString, "S") OrElse StringsEqual(ProductTypeCodeString, "F") Then
                        MeetingBadgeConfigMasterId = 0
                    Else
                        MeetingBadgeConfigMasterId = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).DefaultBadgeId
                    End If
                    ' A type "S" product takes its facility customer from the primary location
                    ' when one is set.
                    If StringsEqual(ProductTypeCodeString, "S") Then
                        If MeetingProduct.PrimaryLocation IsNot Nothing Then
                            MeetingProduct.FacilityMasterCustomer = MeetingProduct.PrimaryLocation.MasterCustomerId
                            MeetingProduct.FacilitySubCustomer = MeetingProduct.PrimaryLocation.SubCustomerId
                        End If
                    End If
                End If
                DefaultInformationFromParentProduct()
            End Set
        End Property

        ''' <summary>
        ''' Runs only when a default structure and a default rate exist and the product has rate
        ''' codes. For each subsystem default, it finds the rate code matching that structure and
        ''' default code. Matches are cleared (zero units, empty pay frequency) unless the type is
        ''' PLEDGE, in which case they get the runtime pledge period and frequency. Unmatched rate
        ''' codes are untouched.
        ''' </summary>
        Private Sub UpdateDefaultRate()
            If IsDefaultStructureAvailable AndAlso IsDefaultRateDefined AndAlso RateCodes.Count > 0 Then
                Dim rsd As IRateStructureDefaultRate = Nothing
                Dim rc As IProductRateCode = Nothing
                Dim ld As System.Collections.Specialized.ListDictionary = Nothing
                For Each rsd In SubsystemRateDefaults
                    ' A fresh ListDictionary is built on each pass because calling Add with a key
                    ' already present throws.
                    ld = New System.Collections.Specialized.ListDictionary
                    ld.Add("RateStructure", rsd.RateStructureString)
                    ld.Add("RateCode", rsd.DefaultRateCodeString)
                    rc = RateCodes.FindObject(ld)
                    If rc IsNot Nothing Then
                        If Not StringsEqual(ProductTypeCodeString, "PLEDGE") Then
                            rc.NumberOfUnits = 0
                            rc.PayFrequencyCode.Code = ""
                        Else
                            rc.NumberOfUnits = [Global].App.ApplicationRuntimeParameters.DefaultPledgePeriod
                            rc.PayFrequencyCode.Code = [Global].App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
                        End If
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' For CAC, both masks become optional, are unlocked and cleared, and are then locked again
        ''' below. For "I", AssociateClassCode is unlocked and cleared, then locked below. For other
        ''' types, such as "A", the masks are required and editable and AssociateClassCode is
        ''' editable.
        ''' </summary>
        Private Sub SetDefaultStartAndEndMaskProperties()
            If MembershipProduct Is Nothing Then
                Exit Sub
            End If
            Dim cac As Boolean = StringsEqual(ProductTypeCodeString, "CAC")
            MembershipProduct.Required("DefaultStartMask") = Not cac
            MembershipProduct.Required("DefaultEndMask") = Not cac
            If cac Then
                MembershipProduct.ReadOnly("DefaultStartMask") = False
                MembershipProduct.ReadOnly("DefaultEndMask") = False
                MembershipProduct.DefaultStartMask.Code = ""
                MembershipProduct.DefaultEndMask.Code = ""
            Else
                If StringsEqual(ProductTypeCodeString, "I") Then
                    MembershipProduct.ReadOnly("AssociateClassCode") = False
                    MembershipProduct.AssociateClassCode.Code = ""
                End If
            End If
            MembershipProduct.ReadOnly("DefaultStartMask") = cac
            MembershipProduct.ReadOnly("DefaultEndMask") = cac
            MembershipProduct.ReadOnly("AssociateClassCode") = StringsEqual(ProductTypeCodeString, "I")
        End Sub

        Private Sub SetADVRequiredFields()
            If AdvertisingProduct Is Nothing Then
                Exit Sub
            End If
            ' For example, POSITION_SURCHARGE requires the ad type and premium position but not
            ' the size or colour. PRINT_DISPLAY requires the ad type and size. REBATE requires
            ' none of the four.
            AdvertisingProduct.Required("AdTypeCode") = Not StringInArr(ProductTypeCodeString, {"BENEFIT", "PROGRAM_FEE", "SPONSORSHIP", "SHORT_RATE", "REBATE"})
            AdvertisingProduct.Required("AdSizeCode") = StringInArr(ProductTypeCodeString, {"PRINT_DISPLAY", "WEB_DISPLAY", "INSERT"})
            AdvertisingProduct.Required("AdPremiumPositionCode") = StringsEqual(ProductTypeCodeString, "POSITION_SURCHARGE")
            AdvertisingProduct.Required("AdColorWebmediaCode") = StringsEqual(ProductTypeCodeString, "COLOR_WEBMEDIA_SURCHARGE")
        End Sub

        Public Overrides Property MasterProductFlag As Boolean
            Get
                Return MyBase.MasterProductFlag
            End Get
            Set
                ' Both sync routines run on every assignment, even when the value is unchanged.
                MyBase.MasterProductFlag = Value
                SetAdvertisingProductReadOnly()
                EnableDisableMaxBadges()
            End Set
        End Property

        ''' <summary>
        ''' Acts only when the subsystem is exactly "ADV". A master product has its associated
        ''' product type unlocked, cleared and then locked. A non-master product leaves the field
        ''' editable and keeps its value.
        ''' </summary>
        Private Sub SetAdvertisingProductReadOnly()
            Dim b As Boolean = MasterProductFlag
            If SubsystemString = "ADV" Then
                If AdvertisingProduct IsNot Nothing Then
                    If b Then
                        AdvertisingProduct.ReadOnly("AssociatedProductTypeCode") = False
                        AdvertisingProduct.AssociatedProductTypeCode.Code = ""
                    End If
                    AdvertisingProduct.ReadOnly("AssociatedProductTypeCode") = b
                End If
            End If
        End Sub

        ''' <summary>
        ''' On every rate code, a non-master product has MaxBadges set to zero before the field is
        ''' locked. A master product only unlocks it and keeps existing values.
        ''' </summary>
        Private Sub EnableDisableMaxBadges()
            Dim pr As IProductRateCode
            For Each pr In RateCodes
                If Not MasterProductFlag Then
                    pr.MaxBadges = 0
                End If
                pr.ReadOnly("MaxBadges") = Not MasterProductFlag
            Next
        End Sub

        Public Overrides Property EligibleForCommissionFlag As Boolean
            Get
                Return MyBase.EligibleForCommissionFlag
            End Get
            Set(value As Boolean)
                ' The rate-code question is raised only when the flag is set true on an ADV
                ' product that has rate codes; setting it false leaves the rate codes as they are.
                MyBase.EligibleForCommissionFlag = value
                If IsADVProduct Then
                    If EligibleForCommissionFlag Then
                        If RateCodes.Count > 0 Then
                            CheckEligibleForCommissionFlag()
                        End If
                    End If
                End If
            End Set
        End Property

        Private Sub CheckEligibleForCommissionFlag()
            ' The issue is raised unconditionally and then looked up by its key. Rate codes change
            ' only if a response has already been selected and it equals the Yes response. Any
            ' selected response removes the issue, while an unanswered one stays in
            ' ValidationIssues until the setter runs again.
            EligibleForCommissionFlagIssue.Assert(True, Me, "Do you want all rate codes to be updated to the default sales commission pct?")
            Dim issue As Validation.IIssue
            issue = ValidationIssues(EligibleForCommissionFlagIssue.GetKey(Me))
            If issue IsNot Nothing Then
                If issue.Responses.SelectedResponse IsNot Nothing Then
                    If issue.Responses.SelectedResponse.Value = issue.Responses(Validation.StandardResponseEnum.Yes).Value Then
                        SetSalesCommForRates()
                    End If
                    ValidationIssues.Remove(issue)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Uses the organization unit's ADV sales-commission row. If none exists, every rate code
        ''' gets a commission percent of 0.
        ''' </summary>
        Private Sub SetSalesCommForRates()
            Dim asc As IBusinessObject
            Dim adv_sales_comm As Decimal = 0.0
            asc = OrganizationUnit.SalesCommissions.FindObject("Subsystem", "ADV")
            If asc IsNot Nothing Then
                adv_sales_comm = CType(asc, IApplicationOrganizationUnitSalesCommission).DefaultCommissionPercent
            End If
            For Each rc As IProductRateCode In RateCodes
                rc.SalesCommissionPercent = adv_sales_comm
            Next
        End Sub

        Private Sub SetDefaultInfoFromAdvProdDefaults()
            With AdvertisingProductDefaultInfo
                ' REBATE fixes the invoice rule and contract requirement, then locks those fields
                ' only after writing them so the writes are not blocked.
                If StringsEqual(ProductTypeCodeString, "REBATE") Then
                    AdvertisingProduct.InvoiceRuleCode.Code = "ORDER_DATE"
                    AdvertisingProduct.RequiresContractFlag = True
                    SetReadOnlyForRebateProduct()
                Else
                    ' MyBase is used so the overridden commission setter, and its question to the
                    ' user, is bypassed while applying defaults.
                    MyBase.EligibleForCommissionFlag = .DefaultEligForCommissionFlag
                    RenewableFlag = .DefaultRenewableFlag
                    ' The contract default applies only when the media requires a contract;
                    ' otherwise the product's current flag is kept.
                    If AdvertisingMediaInfo IsNot Nothing AndAlso AdvertisingMediaInfo.RequiresContractFlag Then
                        AdvertisingProduct.RequiresContractFlag = .DefaultRequiresContractFlag
                    End If
                    AdvertisingProduct.IncludeInPgPlanFlag = .DefaultInclInPgPlanFlag
                    AdvertisingProduct.IncludeInPercentFeeFlag = .DefaultInclInPercentFeeFlag
                    AdvertisingProduct.UseAdvertisingRateCardPricingFlag = .DefaultUseAdvertisingRateCardPricingFlag
                End If
            End With
        End Sub

        ''' <summary>
        ''' Locks the advertising fields whose values a rebate product takes from the rebate rules
        ''' instead of from user entry.
        ''' </summary>
        Private Sub SetReadOnlyForRebateProduct()
            AdvertisingProduct.ReadOnly("InvoiceRuleCode") = True
            AdvertisingProduct.ReadOnly("IncludeInPercentFeeFlag") = True
            AdvertisingProduct.ReadOnly("PercentFeeFlag") = True
            AdvertisingProduct.ReadOnly("UseAdvertisingRateCardPricingFlag") = True
            AdvertisingProduct.ReadOnly("IncludeInPgPlanFlag") = True

            AdvertisingProduct.ReadOnly("RestrictedSoldQuantity") = True
            AdvertisingProduct.ReadOnly("RestrictedSaleQuantity") = True
            AdvertisingProduct.ReadOnly("RestrictedRemainingForSaleQuantity") = True
            AdvertisingProduct.ReadOnly("RequiresContractFlag") = True
            AdvertisingProduct.ReadOnly("ReportSortOrder") = True
        End Sub

        Private Sub DefaultInformationFromParentProduct()

            If IsMTGProduct AndAlso MeetingProduct IsNot Nothing Then
                ' COURSE, EXAMPROCT, M and F are master meeting products and copy nothing from a
                ' parent. Any other type clears the master flag and, if the parent has meeting
                ' data, inherits it.
                Dim meetingMasterProductFlag As Boolean = StringInArr(ProductTypeCodeString, {"COURSE", "EXAMPROCT", "M", "F"})
                MasterProductFlag = meetingMasterProductFlag
                If meetingMasterProductFlag Then
                    Exit Sub
                End If
                If ParentProductInfo IsNot Nothing AndAlso ParentProductInfo.MeetingProduct IsNot Nothing Then
                    ' The current lock on EnforceMasterBlockFlag is saved, lifted for the copy,
                    ' then restored, so the parent's value is written without changing whether the
                    ' field is editable.
                    Dim enforceMasterBlock As Boolean = MeetingProduct.ReadOnly("EnforceMasterBlockFlag")
                    MeetingProduct.ReadOnly("EnforceMasterBlockFlag") = False
                    MeetingProduct.EnforceMasterBlockFlag = ParentProductInfo.MeetingProduct.EnforceMasterBlockFlag
                    MeetingProduct.ReadOnly("EnforceMasterBlockFlag") = enforceMasterBlock
                    MeetingProduct.EnforceInventoryFlag = ParentProductInfo.MeetingProduct.EnforceInventoryFlag
                    If StringsEqual(ProductTypeCodeString, "S") Then
                        ' This ensures that any timezone conversions made to Start/EndDate in the parent product are applied to the session
                        MeetingProduct.StartDate = ParentProductInfo.MeetingProduct.StartDate
                        ' For example, a parent starting at 09:30 gives the session 09:30 to
                        ' 10:30.
                        MeetingProduct.EndDate = MeetingProduct.StartDate.AddHours(1)
                    Else
                        ' This is intended to normalize the time portion (midnight) of subproducts (other than CLASS/FIELDTRIP)
                        MeetingProduct.StartDate = Date.Parse(ParentProductInfo.MeetingProduct.StartDate.Date)
                        ' For example, a parent starting at 14:00 gives a start and end of 00:00
                        ' on that same day.
                        MeetingProduct.EndDate = MeetingProduct.StartDate
                    End If
                    MeetingProduct.LastRefundDate = ParentProductInfo.MeetingProduct.LastRefundDate
                    MeetingProduct.LastRegistrationDate = ParentProductInfo.MeetingProduct.LastRegistrationDate
                    MeetingProduct.ParentProductID = ParentProductInfo.ProductId
                End If
            ElseIf IsXBTProduct AndAlso ExhibitionProduct IsNot Nothing Then
                ' Only EXHIBITION is a master. SetPropertyReadOnly makes it master and editable,
                ' while every other exhibition type is set non-master and locked. Available and
                ' expiration dates and inventory enforcement are editable only on the master.
                Dim bMasterProductFlag As Boolean = StringsEqual(ProductTypeCodeString, "EXHIBITION")
                SetPropertyReadOnly(Me, "MasterProductFlag", bMasterProductFlag, Not bMasterProductFlag)
                MyBase.ReadOnly("AvailableDate") = Not bMasterProductFlag
                MyBase.ReadOnly("ExpirationDate") = Not bMasterProductFlag
                ExhibitionProduct.ReadOnly("EnforceInventoryFlag") = Not bMasterProductFlag
                ExhibitionProduct.ReadOnly("BoothPricingCode") = Not StringInArr(ProductTypeCodeString, New String() {"EXHIBITION", "BOOTH"})
                ' A sub-product copies from its parent exhibition. A master instead gets BOOTH and
                ' SQUNIT defaults, but only where its codes are still empty.
                If Not bMasterProductFlag AndAlso ParentProductInfo IsNot Nothing AndAlso ParentProductInfo.ExhibitionProduct IsNot Nothing Then
                    CopyInformationOnSubProduct()
                ElseIf bMasterProductFlag Then
                    If String.IsNullOrEmpty(ExhibitionProduct.FreeBadgeRuleCodeString) Then
                        ExhibitionProduct.FreeBadgeRuleCode = ExhibitionProduct.FreeBadgeRuleCode.List("BOOTH").ToCodeObject()
                    End If
                    If String.IsNullOrEmpty(ExhibitionProduct.BoothPricingCodeString) Then
                        ExhibitionProduct.BoothPricingCode = ExhibitionProduct.BoothPricingCode.List("SQUNIT").ToCodeObject()
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Does nothing when both the lock state and the value already match. Otherwise it applies
        ''' the lock and, if the value still differs, writes it in memory only, unlocking briefly
        ''' when needed. For example, locking a master flag of true to false goes lock, unlock,
        ''' write false, then lock again.
        ''' </summary>
        Private Sub SetPropertyReadOnly(bo As BusinessObject, PropertyName As String, PropertyValue As Object, ReadOnlyAttribute As Boolean)
            If bo.ReadOnly(PropertyName) <> ReadOnlyAttribute OrElse bo.GetPropertyValue(PropertyName) <> PropertyValue Then
                bo.ReadOnly(PropertyName) = ReadOnlyAttribute
                If bo.GetPropertyValue(PropertyName) <> PropertyValue Then
                    If bo.ReadOnly(PropertyName) Then
                        bo.ReadOnly(PropertyName) = False
                        bo.SetPropertyValue(bo.Schema(PropertyName), PropertyValue, Enumerations.ValuePropogationFlags.InMemoryOnly)
                        bo.ReadOnly(PropertyName) = True
                    Else
                        bo.SetPropertyValue(bo.Schema(PropertyName), PropertyValue, Enumerations.ValuePropogationFlags.InMemoryOnly)
                    End If
                End If
            End If
        End Sub

        Private Sub SetReadOnlyForStandingOrderProduct(IsReadOnly As Boolean)
            If InventoryProduct IsNot Nothing Then
                ' Both flags are written before the fields are locked, so the writes are never
                ' blocked by the lock set below.
                InventoryProduct.InventoriedFlag = Not IsReadOnly
                InventoryProduct.AllowBackordersFlag = Not IsReadOnly
                InventoryProduct.ReadOnly("InventoriedFlag") = IsReadOnly
                InventoryProduct.ReadOnly("AllowBackordersFlag") = IsReadOnly
                InventoryProduct.ReadOnly("CogsAccount") = IsReadOnly
                InventoryProduct.ReadOnly("CostDate") = IsReadOnly
                InventoryProduct.ReadOnly("CostMethodCode") = IsReadOnly
                InventoryProduct.ReadOnly("InventoryAccount") = IsReadOnly
                InventoryProduct.ReadOnly("ReorderLevel") = IsReadOnly
                InventoryProduct.ReadOnly("ReorderQuantity") = IsReadOnly
                InventoryProduct.ReadOnly("VendorMasterCustomer") = IsReadOnly
                InventoryProduct.ReadOnly("VendorSubCustomer") = IsReadOnly
                InventoryProduct.ReadOnly("UnitWeight") = IsReadOnly
            End If
        End Sub

        Public Overrides ReadOnly Property DCDProduct() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
            Get
                ' Only ECD products have this child. A missing one is created through the
                ' collection's AddNew before the base value is returned, and other subsystems get
                ' Nothing.
                If StringsEqual(SubsystemString, "ECD") Then
                    If MyBase.DCDProduct Is Nothing Then
                        CType(Children("DCDProduct"), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProducts).AddNew()
                    End If
                    Return MyBase.DCDProduct
                End If
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
