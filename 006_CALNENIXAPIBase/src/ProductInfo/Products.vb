' Extends the generated product collection with keyword searches that build SQL filters, a save
' that expires cached pricing and room-inventory data, and validation that rebuilds the accounts
' of copied exhibition products. Its main job is copying products. CopyProduct validates the
' arguments with ValidateProductBeforeCopy, packs them into a ProductCopyArgs and hands each
' product to CopyProductProcess. That method clones the base row through CloneGenericProduct, then
' runs subsystem and option helpers on the same new product in a fixed order. The helpers share
' the CloneProductInfo overloads, RemoveAllObjects and SetMinDate, and meeting copies end with a
' revalidation pass.
Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.SubscriptionInfo
Imports Milerel.Core.DataServices.Common
Imports CALNENIX.Extensions

Namespace ProductInfo

''' <summary>
''' Serializable so the collection can be rebuilt through the serialization constructor below.
''' Loading, AddNew, filters and validation issues come from the generated base class; this class
''' only overrides and adds behaviour on top of them.
''' </summary>
<Serializable()> _
Public Class Products
    Inherits CALNENIX.API.Generated.ProductInfo.Products

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; it forwards the stored
    ''' state to the base and adds nothing of its own.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a collection scoped to the given organization and organization unit; both values go
    ''' straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Forwards the collection name and the parent business object to the base constructor, for
    ''' collections held as children of another object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

#Region " Base Overrides "
    ''' <summary>
    ''' Saves the collection and then expires cached data that depends on products. The pricing list
    ''' cache is expired after every successful save. Cached room inventory lookups are cleared only
    ''' when at least one dirty meeting product enforces its master block. The result mirrors the
    ''' base save, True or False.
    ''' </summary>
    Public Overrides Function Save() As Boolean


        Dim ReacreatePackage As Boolean

        ' The scan runs before MyBase.Save, so it sees the products' pending dirty state. One
        ' qualifying meeting product is enough, hence the Exit For.
        For Each product As IProduct In Me
            If Utilities.StringsEqual(product.SubsystemString, "MTG") _
               AndAlso product.IsDirty AndAlso product.MeetingProduct IsNot Nothing _
               AndAlso product.MeetingProduct.EnforceMasterBlockFlag Then

                ReacreatePackage = True
                Exit For
            End If
        Next
        ' Caches are touched only after the base save succeeds. A failed save returns False and
        ' leaves both caches as they were.
        If MyBase.Save Then

            ' Any successful save expires the cached IProductPricingList data, since saved
            ' products may carry changed rates or prices.
            CachedApplicationData.ApplicationDataCache.Expire(GetType(IProductPricingList))
            ' Only saves that include a qualifying meeting product clear the room inventory lookup
            ' entries. The pattern passed to Clear starts with that lookup type's full name; other
            ' saves keep those entries.
            If ReacreatePackage Then
                ' Clear conditioned information when MTG products are saved
                'Clear cache when block is changed 
                [Global].App.CodeCache.Clear(String.Format("^{0}:*", GetType(FacilityRoomInventoryLookup).FullName))
            End If
            Return True
        Else
            Return False
        End If


    End Function


    ''' <summary>
    ''' Runs the base validation, then settles the copy-account question on newly added
    ''' exhibition-subsystem products. When the user answered Yes, the product's system accounts and
    ''' revenue distributions are replaced by clones of its parent product's. The answered issue is
    ''' then taken off the collection's issues, and the result is the collection's IsValid, read
    ''' after that removal.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean

        ' The base result is not used directly; validity is read through IsValid at the end, after
        ' this method may have removed an issue.
        MyBase.Validate()

        Dim oMembershipRevenueAccount As IProductRevenueDistributionMaster = Nothing
        Dim oMembershipDeferredAccount As IProductRevenueDistribution = Nothing
        Dim oIssue As Validation.IIssue

        'Defect #31433: Membership: Issue with receiving error on copy when changing master
        'Check the Programming notes on this defect for more information
        For Each product As IProduct In Me
            ' Only products added in this session, belonging to the exhibition subsystem and not
            ' of the EXHIBITION type take part; existing products and the exhibition product
            ' itself keep their accounts.
            If product.ObjectState = Enumerations.BusinessObjectState.Added _
                AndAlso CType(product, IProduct).IsXBTProduct _
                AndAlso Not CType(product.ProductTypeCodeString = "EXHIBITION", Boolean) Then

                'Check whether the issue-> CopyAccountsIssue is there in the product
                oIssue = product.ValidationIssues(CopyAccountsIssue.GetKey(product))
                ' The issue is acted on only once a response has been picked; an unanswered issue
                ' stays where it is and no accounts change.
                If oIssue IsNot Nothing AndAlso oIssue.Responses.SelectedResponse IsNot Nothing Then

                    'Check if user selected Yes for response to the issue->CopyAccountsIssue
                    If oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(Validation.StandardResponseEnum.Yes).Value Then

                        'Delete the system account's & revenue distribution 
                        If product.Accounts.Count > 0 Then
                            'Clear system accounts 
                            For intaccountCounter As Int32 = product.Accounts.Count - 1 To 0 Step -1

                                ' Walking the indices from the end keeps each remaining index
                                ' valid while items are removed.
                                product.Accounts.RemoveAt(intaccountCounter)


                            Next
                        End If
                        ' Revenue accounts under each master are removed before the masters
                        ' themselves, so no master is dropped while it still holds child rows.
                        If product.RevenueDistributionMasters.Count > 0 Then
                            For Each oMasterDist As IProductRevenueDistributionMaster In product.RevenueDistributionMasters
                                If oMasterDist.RevenueAccounts.Count > 0 Then
                                    RemoveAllObjects(oMasterDist.RevenueAccounts)
                                End If
                            Next

                            RemoveAllObjects(product.RevenueDistributionMasters)
                        End If

                        'Copy System account from parent product
                        For intAccountContour As Integer = 0 To product.ParentProductInfo.Accounts.Count - 1
                            ' Each parent system account becomes a new row in this product's
                            ' Accounts. Key and audit columns are handled by the collection
                            ' overload of CloneProductInfo.
                            CloneProductInfo(product.ParentProductInfo.Accounts(intAccountContour), product.Accounts)

                        Next
                        ' Copy revenue accounts from parent 
                        For Each oParentMasterDist As IProductRevenueDistributionMaster In product.ParentProductInfo.RevenueDistributionMasters
                            ' The cloned master is kept so the parent's revenue accounts are
                            ' cloned under the new master rather than under the parent's.
                            oMembershipRevenueAccount = CloneProductInfo(oParentMasterDist, product.RevenueDistributionMasters)
                            For Each oDistAccount As IProductRevenueDistribution In oParentMasterDist.RevenueAccounts
                                oMembershipDeferredAccount = CloneProductInfo(oDistAccount, oMembershipRevenueAccount.RevenueAccounts)
                            Next

                        Next
                    End If
                    ' The issue is removed from the collection's ValidationIssues whether the
                    ' answer was Yes or any other choice, once a response exists.
                    ValidationIssues.Remove(oIssue)
                End If

            End If

        Next

        ' IsValid is evaluated after any removal above, so an answered copy-account issue no
        ' longer counts against the collection.
        Return Me.IsValid

    End Function


    ''' <summary>
    ''' Loads orderable, valid and currently available products of the current organization and unit
    ''' whose text, keyword or category rows contain any of the space-separated words in Keyword.
    ''' The filter is built as one SQL fragment and passed to the base Fill.
    ''' </summary>
    Public Overrides Sub Fill(ByVal Keyword As String)

        Dim sRet As String
        Dim i As Integer
        Dim sList() As String
        Dim sWork As String

        Dim sb As New StringBuilder

        sWork = String.Empty
        ' Splitting on single spaces leaves empty entries where spaces repeat; the loop below
        ' skips them, so extra spaces add no conditions.
        sList = Split(Keyword, " ")       'seperate keywords into array sList
        For i = 0 To sList.Length - 1
            If Not String.IsNullOrEmpty(sList(i)) Then
                ' Each word has single quotes doubled and percent signs bracketed so they match
                ' literally inside LIKE, then it is wrapped in percent wildcards. For example,
                ' it's becomes '%it''s%' and 50% becomes '%50[%]%'.
                sRet = String.Format("'%{0}%'", sList(i).Trim().Replace("'", "''").Replace("%", "[%]"))
                If String.IsNullOrEmpty(sWork) Then
                    ' The first word opens the WHERE clause and later words are ORed on. The
                    ' [ColumnName] placeholder lets one clause serve three tables. The words red
                    ' and hat give: Where [ColumnName] LIKE '%red%' OR [ColumnName] LIKE '%hat%'.
                    sWork = String.Format(" Where [ColumnName] LIKE {0}", sRet)
                Else
                    sWork = String.Format(" {0} OR [ColumnName] LIKE {1}", sWork, sRet)
                End If
            End If
        Next


        ' An empty or all-space keyword leaves sWork empty. Each inner SELECT then has no WHERE,
        ' and every product with any text, keyword or category row can qualify.
        With sb
            .Append(" PRODUCT_ID IN ")
            .Append("              ( ")
            .Append("               SELECT DISTINCT PRODUCT_ID FROM PRODUCT_CHOOSER_VW ")
            .Append("               WHERE PRODUCT_ID IN ")
            .Append("                                   ( ")
            .Append("                                       SELECT DISTINCT PRODUCT_ID FROM PRODUCT_TEXT ")
            ' The placeholder is replaced by each table's own column, so the same word test runs
            ' against text, keyword and category rows. UNION merges the three product ID lists
            ' into one.
            .Append(sWork.Replace("[ColumnName]", "[TEXT]"))
            .Append("                                       UNION ")
            .Append("                                       SELECT DISTINCT PRODUCT_ID FROM PRODUCT_KEYWORD ")
            .Append(sWork.Replace("[ColumnName]", "[KEYWORD]"))
            .Append("                                       UNION ")
            .Append("                                       SELECT DISTINCT PRODUCT_ID FROM PRODUCT_CATEGORY ")
            .Append(sWork.Replace("[ColumnName]", "[CATEGORY]"))
            .Append("                                   ) ")
            ' The outer view is limited to the current business context's organization and unit,
            ' and to products flagged as available to orders and valid.
            .Append("                   AND ORG_ID = ")
            .Append(Functions.QuoteString(BusinessContext.OrgId))
            .Append("                   AND ORG_UNIT_ID = ")
            .Append(Functions.QuoteString(BusinessContext.OrgUnitId))
            .Append("                   AND AVAILABLE_TO_ORDERS_FLAG = 'Y' ")
            .Append("                   AND VALID_FLAG = 'Y' ")
            ' AVAILABLE_DATE must fall before tomorrow's server date, meaning available at any
            ' time today or earlier. The expiration date must be today or later, or absent.
            .Append("                   AND AVAILABLE_DATE < ")
            .Append(Functions.QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime.Date.AddDays(1))))
            .Append("                   AND ( EXPIRATION_DATE >= ")
            .Append(Functions.QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime.Date)))
            .Append("                        OR EXPIRATION_DATE IS NULL )")
            .Append("                ) ")
        End With

        ' The whole fragment becomes a single filter item, and the base Fill then loads the
        ' matching rows into this collection.
        Filter.Add(New FilterItem(sb.ToString()))

        MyBase.Fill()


    End Sub

    ''' <summary>
    ''' Extension of CALNENIX.API.Generated.ProductInfo.Products Fill Method, Keyword here could be only Product Name(Authpor Name)
    ''' </summary>
    ''' <param name="Keyword">Product Name(Author Name)</param>
    ''' <param name="AuthorsFlag">Search In Authors</param>
    ''' <param name="ArticleFlag">Search in Abstract Titles</param>
    ''' <remarks></remarks>
    Public Overrides Sub Fill(ByVal Keyword As String, ByVal AuthorsFlag As String, ByVal ArticleFlag As String)

        ' Builds a filter for products linked to abstract submissions whose author search name,
        ' title or submission keyword contains any word of Keyword. AuthorsFlag Y with ArticleFlag
        ' N tests author names and keywords. N with Y tests titles and keywords. Any other pair
        ' tests all three. Words are trimmed, uppercased and wrapped in percent wildcards before
        ' Functions.QuoteString quotes them.
        Dim sb As New StringBuilder

        Dim MyArray As String()
        MyArray = Split(Keyword, " ")

        Dim FirstTime As Boolean

        ' The two opening parentheses are closed together by the ' ))' appended after the
        ' branches, so every branch must leave its own AND group balanced.
        sb.Append(" product_id in ((")
        sb.Append(" SELECT DISTINCT PRODUCT.PRODUCT_ID FROM PRODUCT ")
        ' The web short and long texts are left-joined, so products without those texts are not
        ' dropped. The joins add no condition to the word tests.
        sb.Append(" LEFT OUTER JOIN PRODUCT_TEXT WS ")
        sb.Append(" ON PRODUCT.PRODUCT_ID = WS.PRODUCT_ID ")
        sb.Append(" AND WS.TEXT_TYPE_CODE = 'WEB_SHORT' ")
        sb.Append(" LEFT OUTER JOIN PRODUCT_TEXT WL ")
        sb.Append(" ON PRODUCT.PRODUCT_ID = WL.PRODUCT_ID ")
        sb.Append(" AND WL.TEXT_TYPE_CODE = 'WEB_LONG', ")
        ' Submission, author and customer are comma-joined and tied together in the WHERE below.
        ' The keyword table is right-joined to the product link, so linked submissions without
        ' keywords still appear, with AK.KEYWORD null.
        sb.Append(" ABS_SUBMISSION, ABS_SUBMISSION_AUTHOR, CUSTOMER, ABS_SUBMISSION_KEYWORD AK RIGHT OUTER JOIN ABS_SUBMISSION_PRODUCT_LINK AL ")
        sb.Append(" ON AK.ABS_SUBMISSION_ID = AL.ABS_SUBMISSION_ID ")
        sb.Append(" WHERE ABS_SUBMISSION_AUTHOR.ABS_SUBMISSION_ID = ABS_SUBMISSION.ABS_SUBMISSION_ID ")
        sb.Append(" AND ABS_SUBMISSION_AUTHOR.MASTER_CUSTOMER_ID = CUSTOMER.MASTER_CUSTOMER_ID ")
        sb.Append(" AND ABS_SUBMISSION_AUTHOR.SUB_CUSTOMER_ID = CUSTOMER.SUB_CUSTOMER_ID ")
        sb.Append(" AND PRODUCT.PRODUCT_ID = AL.PRODUCT_ID ")
        sb.Append(" AND ABS_SUBMISSION.ABS_SUBMISSION_ID = AL.ABS_SUBMISSION_ID ")
        ' Both flags are plain string comparisons joined with And, so both sides are evaluated,
        ' which has no side effect here.
        If AuthorsFlag = "Y" And ArticleFlag = "N" Then
            FirstTime = True
            sb.Append(" AND ( ")
            ' With the words heart and valve, this branch emits one group: AND (
            ' (CUSTOMER.SEARCH_NAME LIKE ...HEART...) Or ( UPPER(AK.KEYWORD) LIKE ...HEART...) Or
            ' the same two tests for VALVE ). Each value is quoted by Functions.QuoteString.
            For Each SearchString As String In MyArray
                ' FirstTime keeps the joining Or off the first word, so the group never opens with
                ' an operator.
                If FirstTime = False Then
                    sb.Append(" Or ")
                End If
                sb.Append(" (CUSTOMER.SEARCH_NAME LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                sb.Append(" Or ")
                sb.Append("( UPPER(AK.KEYWORD) LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                FirstTime = False
            Next
            sb.Append(")")

        ElseIf AuthorsFlag = "N" And ArticleFlag = "Y" Then
            ' The article-only search replaces the author name test with the uppercased submission
            ' title, keeping the keyword test.
            FirstTime = True
            sb.Append(" AND ( ")
            For Each SearchString As String In MyArray
                If FirstTime = False Then
                    sb.Append(" Or ")
                End If
                sb.Append(" (UPPER(ABS_SUBMISSION.TITLE) LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                sb.Append(" Or ")
                sb.Append("( UPPER(AK.KEYWORD) LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                FirstTime = False
            Next
            sb.Append(")")
        Else
            ' Any other flag combination, including both Y, both N or unexpected values, searches
            ' author names, titles and keywords together.
            FirstTime = True
            sb.Append(" AND ( ")
            For Each SearchString As String In MyArray
                If FirstTime = False Then
                    sb.Append(" Or ")
                End If
                sb.Append(" (CUSTOMER.SEARCH_NAME LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                sb.Append(" Or ")
                sb.Append(" (UPPER(ABS_SUBMISSION.TITLE) LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                sb.Append(" Or ")
                sb.Append("( UPPER(AK.KEYWORD) LIKE ")
                sb.Append(Functions.QuoteString("%" & Trim(SearchString.ToUpper) & "%"))
                sb.Append(")")
                FirstTime = False
            Next
            sb.Append(")")
        End If

        ' Closes the inner subquery and the IN list opened at the start of the fragment.
        sb.Append(" ))")

        ' As in the one-argument Fill, the text becomes a single filter item before the base Fill
        ' loads the rows.
        Filter.Add(New FilterItem(sb.ToString()))

        MyBase.Fill()

    End Sub

#End Region

#Region " CopyProduct "
    ''' <summary>
    ''' This overload of copy accepts only a ProductCopyArgs object, its properties
    ''' are used to specify all behavior of the copy process.
    ''' </summary>
    ''' <param name="sourceProduct"></param>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function CopyProduct(ByVal sourceProduct As IProduct, ByVal args As ProductCopyArgs) As Integer
        ' Unpacks every ProductCopyArgs field into the long overload by position, so this argument
        ' list must follow that overload's parameter order exactly. The start and end dates go
        ' through CDate. The result is the new product ID, or 0 when validation fails.
        Return CopyProduct(sourceProduct, args.ParentProductNew, args.ProductCodeNew, args.FullProductNameNew, args.ProdDescNew,
                           CDate(args.StartDateNew), CDate(args.EndDateNew), args.ProductClassCodeNew, args.AvailableDateNew,
                           args.CopyRatesAndPrices, args.CopySubscriptionBenefit, args.CopyCancellation, args.CopyShipping, args.CopyComponents, args.CopyWebTextinformation,
                           args.CopySubIssues, args.UseDefaultSysAccts, args.MaskSysAccts, args.CopyRevenueAccts, args.MaskRevenueAccts,
                           args.CopySubproducts,
                           args.CopyRequirements, args.AccountMask, args.Level2New, args.Level3New, args.CopyLocation, args.CopyBoothInventory, args.AssociatedProductType,
                           args.AdType, args.AdSize, args.AdColorWebMediaCode, args.AdPremiumPostion, args.InvoiceRule, args.MembersOnlyFlag, args.EligibleForSalesComFlag, args.EligibleForAgencyComFlag,
                           args.RequiresContractFlag, args.IncludePCTFeeSurchargeCalculationFlag, args.IsDonationFlag, args.PctFeeProduct, args.CopyLinkedCustomer, args.CreateProductRelationshipType, args.CopyEbusinessControls,
                           args.CopyCategoriesAndKeywords, args.CopyRelationships, args.CopyPaymentSchedules, args.RecognitionMethodCodeNew, args.RecognitionDateNew,
                           args.CopyQuestionnaire, args.CopyImages, args.CopyRotatingImages, args.IsRepeatingMeeting)

    End Function

    ''' <summary>
    ''' Validates the copy arguments, then copies the product and, where requested, its sub products.
    ''' </summary>
    ''' <param name="SourceProduct"></param>
    ''' <param name="ParentProductNew"></param>
    ''' <param name="ProductCodeNew"></param>
    ''' <param name="FullProductNameNew"></param>
    ''' <param name="ProdDescNew"></param>
    ''' <param name="StartDateNew"></param>
    ''' <param name="EndDateNew"></param>
    ''' <param name="ProductClassCodeNew"></param>
    ''' <param name="AvailableDateNew"></param>
    ''' <param name="CopyRate"></param>
    ''' <param name="CopySubscriptionBenefit"></param>
    ''' <param name="CopyCancellation"></param>
    ''' <param name="CopyShipping"></param>
    ''' <param name="CopyComponents"></param>
    ''' <param name="CopyWebTextInfo"></param>
    ''' <param name="CopySubIssues"></param>
    ''' <param name="DefaultSysAccts"></param>
    ''' <param name="ImpMaskOnSysAccts"></param>
    ''' <param name="CopyRevenueAccounts"></param>
    ''' <param name="ImpMasksOnRevenueAccts"></param>
    ''' <param name="CopySubproducts"></param>
    ''' <param name="CopyRequirements"></param>
    ''' <param name="GLAccountMask"></param>
    ''' <param name="MBRLevel2New"></param>
    ''' <param name="MBRLevel3New"></param>
    ''' <param name="CopyLocation"></param>
    ''' <param name="CopyXBTBoothInv"></param>
    ''' <param name="AssociatedProductTypeCode"></param>
    ''' <param name="AdTypeCode"></param>
    ''' <param name="AdSizeCode"></param>
    ''' <param name="AdColorWebMedia"></param>
    ''' <param name="AdPremiumPostionCode"></param>
    ''' <param name="InvoiceRuleCode"></param>
    ''' <param name="MembersOnly"></param>
    ''' <param name="EligibleForSalesCom"></param>
    ''' <param name="EligibleForAgencyCom"></param>
    ''' <param name="RequiresContract"></param>
    ''' <param name="IncludePCTFeeSurchargeCalculation"></param>
    ''' <param name="UseAdvRateCardPrice"></param>
    ''' <param name="PctFeeProduct"></param>
    ''' <param name="CopyLinkedCustomer"></param>
    ''' <param name="CreateProductRelationshipType"></param>
    ''' <param name="CopyEbusinessControls"></param>
    ''' <param name="CopyCategoriesAndKeywords"></param>
    ''' <param name="CopyRelationships"></param>
    ''' <param name="CopyPaymentSchedules"></param>
    ''' <param name="RecognitionMethodCodeNew"></param>
    ''' <param name="RecognitionDateNew"></param>
    ''' <param name="CopyQuestionnaire"></param>
    ''' <returns>The Product ID of the new product.</returns>
    ''' <remarks></remarks>
    Public Overrides Function CopyProduct(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, _
                                          ByVal ProductCodeNew As String, ByVal FullProductNameNew As String, _
                                          ByVal ProdDescNew As String, ByVal StartDateNew As Date, _
                                          ByVal EndDateNew As Date, ByVal ProductClassCodeNew As String, _
                                          ByVal AvailableDateNew As Date, _
                                          Optional ByVal CopyRate As Boolean = False, _
                                          Optional ByVal CopySubscriptionBenefit As Boolean = False, _
                                          Optional ByVal CopyCancellation As Boolean = False, _
                                          Optional ByVal CopyShipping As Boolean = False, _
                                          Optional ByVal CopyComponents As Boolean = False, _
                                          Optional ByVal CopyWebTextInfo As Boolean = False, _
                                          Optional ByVal CopySubIssues As Boolean = False, _
                                          Optional ByVal DefaultSysAccts As Boolean = False, _
                                          Optional ByVal ImpMaskOnSysAccts As Boolean = False, _
                                          Optional ByVal CopyRevenueAccounts As Boolean = False, _
                                          Optional ByVal ImpMasksOnRevenueAccts As Boolean = False, _
                                          Optional ByVal CopySubproducts As Boolean = False, _
                                          Optional ByVal CopyRequirements As Boolean = False, _
                                          Optional ByVal GLAccountMask As String = Nothing, _
                                          Optional ByVal MBRLevel2New As String = Nothing, _
                                          Optional ByVal MBRLevel3New As String = Nothing, _
                                          Optional ByVal CopyLocation As Boolean = False, _
                                          Optional ByVal CopyXBTBoothInv As Boolean = False, _
                                          Optional ByVal AssociatedProductTypeCode As String = Nothing, _
                                          Optional ByVal AdTypeCode As String = Nothing, _
                                          Optional ByVal AdSizeCode As String = Nothing, _
                                          Optional ByVal AdColorWebMedia As String = Nothing, _
                                          Optional ByVal AdPremiumPostionCode As String = Nothing, _
                                          Optional ByVal InvoiceRuleCode As String = Nothing, _
                                          Optional ByVal MembersOnly As Boolean = False, _
                                          Optional ByVal EligibleForSalesCom As Boolean = False, _
                                          Optional ByVal EligibleForAgencyCom As Boolean = False, _
                                          Optional ByVal RequiresContract As Boolean = False, _
                                          Optional ByVal IncludePCTFeeSurchargeCalculation As Boolean = False, _
                                          Optional ByVal UseAdvRateCardPrice As Boolean = False, _
                                          Optional ByVal PctFeeProduct As Boolean = False, _
                                          Optional ByVal CopyLinkedCustomer As Boolean = False, _
                                          Optional ByVal CreateProductRelationshipType As Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Print, _
                                          Optional ByVal CopyEbusinessControls As Boolean = False, _
                                          Optional ByVal CopyCategoriesAndKeywords As Boolean = False, _
                                          Optional ByVal CopyRelationships As Boolean = False, _
                                          Optional ByVal CopyPaymentSchedules As Boolean = False, _
                                          Optional ByVal RecognitionMethodCodeNew As String = Nothing, _
                                          Optional ByVal RecognitionDateNew As Date = Nothing, _
                                          Optional ByVal CopyQuestionnaire As Boolean = False, _
                                          Optional ByVal CopyImages As Boolean = False, _
                                          Optional ByVal CopyRotatingImages As Boolean = False, _
                                          Optional ByVal IsRepeatingMeeting As Boolean = False) As Integer

        ' nRtn holds the ID returned by CopyProductProcess for the top-level copy, which is -1
        ' when one of its optional steps fails. Sub product copies below never change it.
        Dim nRtn As Integer
        Dim oProductCopyArgs As ProductCopyArgs

        ' Validation returns an error text, or an empty string when every check passes. Any text
        ' stops the copy with 0 before anything is added to the collection.
        If Not ValidateProductBeforeCopy(SourceProduct, ParentProductNew, ProductCodeNew, FullProductNameNew, ProdDescNew, _
                                         StartDateNew, EndDateNew, MBRLevel2New, MBRLevel3New, ImpMaskOnSysAccts, ImpMasksOnRevenueAccts, _
                                         GLAccountMask, SourceProduct.ProductTypeCodeString, AdTypeCode, AdSizeCode, AdPremiumPostionCode) = "" Then

            Return 0

        End If
        ' All caller options are packed into one ProductCopyArgs. The source product supplies the
        ' type code and the donation flag; the caller supplies the rest.
        oProductCopyArgs = ProductCopyArgs.GetCopyProductArgsObject(ProductCodeNew, ParentProductNew, FullProductNameNew, _
                                                                     ProductClassCodeNew, SourceProduct.ProductTypeCodeString, _
                                                                     AvailableDateNew, ProdDescNew, StartDateNew, EndDateNew, _
                                                                     CopyRate, CopySubscriptionBenefit, _
                                                                     CopyCancellation, CopyShipping, CopyComponents, _
                                                                     CopyWebTextInfo, CopySubIssues, CopyXBTBoothInv, CopySubproducts, _
                                                                     DefaultSysAccts, ImpMaskOnSysAccts, _
                                                                     CopyRevenueAccounts, ImpMasksOnRevenueAccts, _
                                                                     GLAccountMask, MBRLevel2New, _
                                                                     MBRLevel3New, CopyRequirements, CopyLocation, _
                                                                     AssociatedProductTypeCode, AdTypeCode, AdSizeCode, AdColorWebMedia, _
                                                                     AdPremiumPostionCode, InvoiceRuleCode, MembersOnly, EligibleForSalesCom, _
                                                                     EligibleForAgencyCom, RequiresContract, IncludePCTFeeSurchargeCalculation, UseAdvRateCardPrice, _
                                                                     PctFeeProduct, SourceProduct.IsDonationFlag, _
                                                                     CopyLinkedCustomer, CreateProductRelationshipType, _
                                                                     CopyEbusinessControls, CopyCategoriesAndKeywords, CopyRelationships, _
                                                                     CopyPaymentSchedules, RecognitionMethodCodeNew, _
                                                                     RecognitionDateNew, CopyQuestionnaire, CopyImages, _
                                                                     CopyRotatingImages, IsRepeatingMeeting)

        ' CopyProductProcess adds the new product to this collection and fills it; no Save call is
        ' made anywhere in this method.
        nRtn = CopyProductProcess(SourceProduct, oProductCopyArgs)

        ' Meeting sub products are copied only when the caller asked for sub products and the
        ' source is itself a parent, meaning its product code equals its parent product code
        ' (compared in lower case).
        If Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "MTG") Then  'TQA-765 cross sell only applicable to meetings products not X-Booth
            If CopySubproducts AndAlso Utilities.StringsEqual(SourceProduct.ProductCode.ToLower(), SourceProduct.ParentProduct.ToLower()) Then 'TQA-716 Copy sub product needs to happen when parent product is cpied not when sub product types sleected in copy search.
                For Each oSubProduct As IProduct In SourceProduct.SubProducts
                    'Their is a scenario where even when the parent exist the sub product is not properly assigned to the parent product. 
                    'This happens in cases where the parent product was created on a much early date to the oldest session for a session. 
                    'Thus, in such cases where the parent product start and end date do not match the subproduct start and end date we have to explicitly check if MeetingProduct is not null.
                    Dim dtStartDateNew As Date
                    Dim dtEndDateNew As Date
                    ' When the sub product has its own meeting data, its start keeps the same
                    ' offset from the parent's start and its length is kept. Example: source
                    ' starts day 1 09:00, session runs day 2 13:00 to 15:00, new start is day 10
                    ' 09:00. The copied session runs day 11 13:00 to 15:00.
                    If oSubProduct.MeetingProduct IsNot Nothing Then
                        dtStartDateNew = StartDateNew.Add(oSubProduct.MeetingProduct.StartDate.Subtract(SourceProduct.MeetingProduct.StartDate))
                        dtEndDateNew = dtStartDateNew.Add(oSubProduct.MeetingProduct.EndDate.Subtract(oSubProduct.MeetingProduct.StartDate))
                    Else
                        ' Without meeting data on the sub product, the offset is counted in whole
                        ' hours between the source's parent meeting and the source. The length
                        ' also comes from the source, so every such sub product receives the same
                        ' window.
                        dtStartDateNew = StartDateNew.AddHours(DateDiff(DateInterval.Hour, SourceProduct.ParentProductInfo.MeetingProduct.StartDate, SourceProduct.MeetingProduct.StartDate))
                        dtEndDateNew = dtStartDateNew.AddHours(DateDiff(DateInterval.Hour, SourceProduct.MeetingProduct.StartDate, SourceProduct.MeetingProduct.EndDate))
                    End If

                    ' Sub products keep their own code, long name as product name, short name as
                    ' invoice description, class and type, but move under ParentProductNew. Ad
                    ' codes, commission and donation flags, relationship media and recognition
                    ' overrides are all cleared. The questionnaire is always copied; images,
                    ' relationships, categories and payment schedules never are.
                    oProductCopyArgs = ProductCopyArgs.GetCopyProductArgsObject(oSubProduct.ProductCode, _
                                                                              ParentProductNew, _
                                                                              oSubProduct.LongName, _
                                                                              oSubProduct.ProductClassCodeString, _
                                                                              oSubProduct.ProductTypeCodeString, _
                                                                              AvailableDateNew, _
                                                                              oSubProduct.ShortName, _
                                                                              dtStartDateNew, _
                                                                              dtEndDateNew, _
                                                                              CopyRate, _
                                                                              CopySubscriptionBenefit, _
                                                                              CopyCancellation, _
                                                                              CopyShipping, _
                                                                              CopyComponents, _
                                                                              CopyWebTextInfo, _
                                                                              CopySubIssues, _
                                                                              CopyXBTBoothInv, _
                                                                              CopySubproducts, _
                                                                              DefaultSysAccts, _
                                                                              ImpMaskOnSysAccts, _
                                                                              CopyRevenueAccounts, _
                                                                              ImpMasksOnRevenueAccts, _
                                                                              GLAccountMask, _
                                                                              MBRLevel2New, _
                                                                              MBRLevel3New, _
                                                                              CopyRequirements, _
                                                                              CopyLocation, _
                                                                              Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                                              False, False, False, False, False, False, False, False, False, _
                                                                              Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.None, _
                                                                              False, False, False, False, _
                                                                              Nothing, Nothing, True, False, False, False)
                    ' The ID returned for each sub product copy is discarded, so a failed sub
                    ' product copy does not change this method's result.
                    CopyProductProcess(oSubProduct, oProductCopyArgs)
                Next
            End If

        End If

        ' Booth sub products are copied under the new parent only when booth inventory was
        ' requested and the source is the parent product. They take the parent's new start and end
        ' dates unchanged.
        If Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "XBT") Then
            'TQA-1269 Copy only booth inventory from parent product if product type booth is selected, not say X-Review and Coaching product associated with a boot 
            'First treat the case for copying boot invetory only.
            'when booth inventory is selected for copying then only its base product is copied regardless of subproduct is checked or not,
            If CopyXBTBoothInv AndAlso Utilities.StringsEqual(SourceProduct.ProductCode.ToLower(), SourceProduct.ParentProduct.ToLower()) Then
                For Each oSubProduct As IProduct In SourceProduct.SubProducts
                    ' Only sub products of type BOOTH are copied in this block; all other sub
                    ' products are left to the CopySubproducts block below.
                    If Utilities.StringsEqual(oSubProduct.ProductTypeCodeString, "BOOTH") Then
                        oProductCopyArgs = ProductCopyArgs.GetCopyProductArgsObject(oSubProduct.ProductCode, _
                                                                              ParentProductNew, _
                                                                              oSubProduct.LongName, _
                                                                              oSubProduct.ProductClassCodeString, _
                                                                              oSubProduct.ProductTypeCodeString, _
                                                                              AvailableDateNew, _
                                                                              oSubProduct.ShortName, _
                                                                              StartDateNew, _
                                                                              EndDateNew, _
                                                                              CopyRate, _
                                                                              CopySubscriptionBenefit, _
                                                                              CopyCancellation, _
                                                                              CopyShipping, _
                                                                              CopyComponents, _
                                                                              CopyWebTextInfo, _
                                                                              CopySubIssues, _
                                                                              CopyXBTBoothInv, _
                                                                              CopySubproducts, _
                                                                              DefaultSysAccts, _
                                                                              ImpMaskOnSysAccts, _
                                                                              CopyRevenueAccounts, _
                                                                              ImpMasksOnRevenueAccts, _
                                                                              GLAccountMask, _
                                                                              MBRLevel2New, _
                                                                              MBRLevel3New, _
                                                                              CopyRequirements, _
                                                                              CopyLocation, _
                                                                              Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                                              False, False, False, False, False, False, False, False, False, _
                                                                              Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.None, _
                                                                              False, False, False, False, _
                                                                              Nothing, Nothing, True, False, False, False)
                        CopyProductProcess(oSubProduct, oProductCopyArgs)
                    End If
                Next
            End If
        End If


        ' This block copies the remaining exhibition sub products when sub products were requested
        ' and the source is the parent product.
        If Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "XBT") Then
            'TQA-1269 Copy only booth inventory from parent product if product type booth is selected, not say X-Review and Coaching product associated with a boot
            'First treat the case if copy search search product type booth is selected
            If CopySubproducts AndAlso Utilities.StringsEqual(SourceProduct.ProductCode.ToLower(), SourceProduct.ParentProduct.ToLower()) Then 'TQA-716 Copy sub product needs to happen when parent product is cpied not when sub product types sleected in copy search.
                Dim boothInvCopyPerformed As Boolean
                For Each oSubProduct As IProduct In SourceProduct.SubProducts
                    ' A BOOTH sub product already handled by the booth inventory block is flagged
                    ' here so it is not copied a second time.
                    If CopyXBTBoothInv AndAlso Utilities.StringsEqual(oSubProduct.ProductTypeCodeString, "BOOTH") Then
                        boothInvCopyPerformed = True
                    End If
                    If Not boothInvCopyPerformed Then
                        ' CopyXBTBoothInv is passed as False, so sub products copied in this block
                        ' never bring booth inventory of their own.
                        oProductCopyArgs = ProductCopyArgs.GetCopyProductArgsObject(oSubProduct.ProductCode, _
                                                                         ParentProductNew, _
                                                                         oSubProduct.LongName, _
                                                                         oSubProduct.ProductClassCodeString, _
                                                                         oSubProduct.ProductTypeCodeString, _
                                                                         AvailableDateNew, _
                                                                         oSubProduct.ShortName, _
                                                                         StartDateNew, _
                                                                         EndDateNew, _
                                                                         CopyRate, _
                                                                         CopySubscriptionBenefit, _
                                                                         CopyCancellation, _
                                                                         CopyShipping, _
                                                                         CopyComponents, _
                                                                         CopyWebTextInfo, _
                                                                         CopySubIssues, _
                                                                         False, _
                                                                         CopySubproducts, _
                                                                         DefaultSysAccts, _
                                                                         ImpMaskOnSysAccts, _
                                                                         CopyRevenueAccounts, _
                                                                         ImpMasksOnRevenueAccts, _
                                                                         GLAccountMask, _
                                                                         MBRLevel2New, _
                                                                         MBRLevel3New, _
                                                                         CopyRequirements, _
                                                                         CopyLocation, _
                                                                         Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                                         False, False, False, False, False, False, False, False, False, _
                                                                         Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.None, _
                                                                         False, False, False, False, _
                                                                         Nothing, Nothing, True, False, False, False)
                        CopyProductProcess(oSubProduct, oProductCopyArgs)
                    End If
                    ' The flag is reset for every sub product, so one booth does not block the sub
                    ' products that follow it.
                    boothInvCopyPerformed = False
                Next
            End If
        End If


        'Copy of product items is not validating,so manually revalidating for Meeting Product
        If Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "MTG") Then
            ' Meeting copies are validated again here. When issues arise, RespondToIssues removes
            ' only the session-outside-meeting-dates issues and leaves the others in place.
            MyBase.Validate()
            If MyBase.ValidationIssues.Count > 0 Then
                RespondToIssues()
            End If
        End If
        Return nRtn

    End Function

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Adds a blank product to this collection for a new session that sits under the same parent as
    ''' SourceProduct, and copies over the source's subsystem, parent code and rate codes. Meeting
    ''' products also get the S product type and the source's facility customer, session conflict
    ''' and attendance settings. Nothing is saved; the caller finishes and saves the returned
    ''' product.
    ''' </summary>
    Public Overrides Function CreateNewProductForMeeting(SourceProduct As IProduct) As IProduct

        Dim newMeetingProduct As IProduct = AddNew()
        With newMeetingProduct
            .OrganizationId = BusinessContext.OrgId
            .OrganizationUnitId = BusinessContext.OrgUnitId
            ' TQA-104 - when a parent program is created the child child session is also created with Product Prefix of meetings 
            ' This child session get SLS "S" role for the product type code and the sub system code gets MTG defined.
            .Subsystem = .Subsystem.List(SourceProduct.SubsystemString).ToCodeObject
            ' The new product is a sibling of the source: it takes the source's parent code, not
            ' the source's own product code.
            .ParentProduct = SourceProduct.ParentProduct
            'TQA-3447 Assign default session product type for child session
            If .IsMTGProduct Then
                ' Sessions get the product type S, looked up in the product type code list.
                .ProductTypeCode = .ProductTypeCode.List("S").ToCodeObject
                With .MeetingProduct
                    .FacilityMasterCustomer = SourceProduct.MeetingProduct.FacilityMasterCustomer
                    .FacilitySubCustomer = SourceProduct.MeetingProduct.FacilitySubCustomer
                    .AllowSessionConflictFlag = SourceProduct.MeetingProduct.AllowSessionConflictFlag
                    .AttendanceDefaultFlag = SourceProduct.MeetingProduct.AttendanceDefaultFlag
                End With
            End If

            ' Any rate codes created with the new product are removed first, so the result holds
            ' exactly the clones of the source's rate codes.
            If .RateCodes.Count > 0 Then
                RemoveAllObjects(.RateCodes)
            End If

            For Each oRate As IProductRateCode In SourceProduct.RateCodes

                CloneProductInfo(oRate, .RateCodes)

            Next


            ' For products that are not master products, each cloned rate's MaxBadges is set to 0.
            ' The property is unlocked, set and locked again, and it ends read-only whatever its
            ' earlier state was.
            If Not .MasterProductFlag Then

                For Each oRate As IProductRateCode In .RateCodes

                    CType(oRate, IBusinessObject).ReadOnly("MaxBadges") = False
                    oRate.MaxBadges = 0
                    CType(oRate, IBusinessObject).ReadOnly("MaxBadges") = True

                Next

            End If


        End With

        Return newMeetingProduct

    End Function

    ''' <summary>
    ''' Adds a blank product under the source's parent code with the source's subsystem and rate
    ''' codes. The parent code and type code are written directly to the underlying row columns. An
    ''' exhibition-subsystem product has its type code emptied, leaving the choice of type to the
    ''' caller. Nothing is saved here.
    ''' </summary>
    Public Overrides Function CreateNewXBTProduct(SourceProduct As IProduct) As IProduct

        Dim newProduct As IProduct = AddNew()

        With newProduct

            .OrganizationId = BusinessContext.OrgId

            .OrganizationUnitId = BusinessContext.OrgUnitId

            .Subsystem = .Subsystem.List(SourceProduct.SubsystemString).ToCodeObject

            .SourceRow("Parent_Product") = SourceProduct.ParentProduct

            If .IsXBTProduct Then

                ' Writing an empty type code clears whatever type the new row received from
                ' AddNew.
                .SourceRow("Product_Type_Code") = ""

            End If

        End With


        ' Clearing first means the result holds exactly the source's rate codes and nothing
        ' created by AddNew.
        If newProduct.RateCodes.Count > 0 Then

            RemoveAllObjects(newProduct.RateCodes)

        End If

        For Each oRate As IProductRateCode In SourceProduct.RateCodes

            CloneProductInfo(oRate, newProduct.RateCodes)

        Next

        Return newProduct

    End Function

    ''' <summary>
    ''' Checks the basic copy arguments and returns an error text, or an empty string when every
    ''' check passes. Each failing check overwrites Error_List, so only the last failing check in
    ''' the order below is reported. For example, a blank product code together with a blank invoice
    ''' description reports only the invoice description.
    ''' </summary>
    Public Overrides Function ValidateProductBeforeCopy(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, _
                                                        ByVal ProductCodeNew As String, _
                                                        ByVal FullProductNameNew As String, ByVal ProdDescNew As String, _
                                                        ByVal StartDateNew As Date, ByVal EndDateNew As Date, _
                                                        ByVal MBRLevel2New As String, ByVal MBRLevel3New As String, _
                                                        ByVal ImpMaskOnSysAccts As Boolean, _
                                                        ByVal ImpMasksOnRevenueAccts As Boolean, ByVal GLAccountMask As String) As String

        Dim Error_List As String = String.Empty

        ' Trimmed lengths are tested, so strings made only of spaces count as blank.
        If ParentProductNew.Trim.Length = 0 Then

            Error_List = "Parent Product not defined"

        End If

        If ProductCodeNew.Trim.Length = 0 Then

            Error_List = "Product code not defined"

        End If

        If FullProductNameNew.Trim.Length = 0 Then

            Error_List = "Product description not defined"

        End If

        If ProdDescNew.Trim.Length = 0 Then

            Error_List = "Invoice description not defined"

        End If

        ' The GL account mask is required only when masking is requested for system accounts or
        ' revenue accounts.
        If ImpMaskOnSysAccts OrElse ImpMasksOnRevenueAccts Then

            If GLAccountMask.Trim.Length = 0 Then

                Error_List = "GL Account Mask not defined"

            End If

        End If

        Select Case SourceProduct.SubsystemString.ToUpper

            Case "XBT", "MTG"

                ' Comparing a Date with Nothing tests for the type's default value, so an unset
                ' start or end date fails here.
                If StartDateNew = Nothing Then

                    Error_List = "Start date not defined"

                End If

                If EndDateNew = Nothing Then

                    Error_List = "End date not defined"

                End If


            Case "MBR"

                ' Membership copies need both level codes; either one blank is enough to fail.
                If MBRLevel2New.Trim.Length = 0 OrElse MBRLevel3New.Trim.Length = 0 Then

                    Error_List = "Level 2 or Level 3 needs to be defined for Membership products"

                End If

        End Select


        Select Case SourceProduct.SubsystemString.ToUpper

            Case "MTG"

                ' Only meeting products of type M are bound by this rule; sessions and other
                ' meeting types may have a parent code that differs from their own code.
                If Utilities.StringsEqual(SourceProduct.ProductTypeCodeString, "M") Then ' for Meeting, parent and sub products have same RecVA code

                    If Not Utilities.StringsEqual(ParentProductNew, ProductCodeNew) Then

                        Error_List = "Parent Product and Product code has to be same for Meeting Products"

                    End If

                End If

            Case "XBT"

        End Select

        ' An empty result means the copy may go ahead; the caller treats any other text as a
        ' refusal.
        Return Error_List

    End Function

    ''' <summary>
    ''' Runs the basic checks first. Only when they pass for an advertising source with a type code
    ''' does it add ad-specific checks. Types outside the benefit, fee, sponsorship, short rate and
    ''' rebate list need an ad type. Print display, web display, sponsorship and insert types need
    ''' an ad size. Position surcharges need a premium position. As before, a later failing check
    ''' replaces an earlier message.
    ''' </summary>
    Public Overrides Function ValidateProductBeforeCopy(ByVal SourceProduct As IProduct, ByVal ParentProductNew As String, _
                                                        ByVal ProductCodeNew As String, _
                                                        ByVal FullProductNameNew As String, ByVal ProdDescNew As String, _
                                                        ByVal StartDateNew As Date, ByVal EndDateNew As Date, _
                                                        ByVal MBRLevel2New As String, ByVal MBRLevel3New As String, _
                                                        ByVal ImpMaskOnSysAccts As Boolean, _
                                                        ByVal ImpMaskOnRevenueAccts As Boolean, ByVal GLAccountMask As String, _
                                                        ByVal ProductTypeCode As String, ByVal AdTypeCode As String, _
                                                        ByVal AdSizeCode As String, _
                                                        ByVal AdPremiumPositionCode As String) As String

        Dim strResult As String = ""

        strResult = ValidateProductBeforeCopy(SourceProduct, ParentProductNew, ProductCodeNew,
                                              FullProductNameNew, ProdDescNew, StartDateNew, EndDateNew, MBRLevel2New,
                                              MBRLevel3New, ImpMaskOnSysAccts, ImpMaskOnRevenueAccts, GLAccountMask)

        ' ADV checks are skipped once the basic checks have produced a message, so that message is
        ' returned unchanged.
        If Utilities.StringsEqual(SourceProduct.SubsystemString(), "ADV") AndAlso strResult.Length = 0 AndAlso
                ProductTypeCode IsNot Nothing AndAlso ProductTypeCode.Length > 0 Then

            ' SPONSORSHIP is exempt from the ad type requirement, but the next check still
            ' requires it to have an ad size.
            If Not Utilities.StringInArr(ProductTypeCode, "BENEFIT", "PROGRAM_FEE", "SPONSORSHIP", "SHORT_RATE", "REBATE") Then
                If AdTypeCode Is Nothing OrElse AdTypeCode.Length = 0 Then

                    strResult = "Ad Type is not defined."
                End If
            End If

            If Utilities.StringInArr(ProductTypeCode, "PRINT_DISPLAY", "WEB_DISPLAY", "SPONSORSHIP", "INSERT") Then
                If AdSizeCode Is Nothing OrElse AdSizeCode.Length = 0 Then

                    strResult = "Ad Size is not defined."
                End If
            End If

            If Utilities.StringsEqual(ProductTypeCode, "POSITION_SURCHARGE") Then
                If AdPremiumPositionCode Is Nothing OrElse AdPremiumPositionCode.Length = 0 Then

                    strResult = "Ad Premium Position is not defined."

                End If
            End If

        End If

        Return strResult

    End Function

    ''' <summary>
    ''' Counts or updates inventory products whose free shipping flag differs from the requested
    ''' value, using optional criteria from args. UPDATE_FLAG gives the target value. MIN_PRODUCT_ID
    ''' and MAX_PRODUCT_ID bound the ID range, PRODUCT_CLASS is a comma list of class codes, and
    ''' MIN_PRICE sets a floor on the lowest current price. With countOnly the result is how many
    ''' rows would change; otherwise it is the number of rows updated.
    ''' </summary>
    Public Overrides Function UpdateFreeShippingFlag(ByVal args As System.Collections.Specialized.NameValueCollection, ByVal countOnly As Boolean) As Long

        ' ECT-1019: set free shipping eligibility based on a complex criteria

        Dim whereBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim addToFreeShipping As String

        ' A missing or empty UPDATE_FLAG means products are being made eligible, so the target
        ' value is Y.
        If Not String.IsNullOrEmpty(args("UPDATE_FLAG")) Then
            addToFreeShipping = args("UPDATE_FLAG")
        Else
            addToFreeShipping = "Y"
        End If

        ' The base condition keeps only INV products with status A or D, not expired as of the
        ' database server's current date, whose flag is not already the target. Running the same
        ' update twice therefore changes nothing the second time.
        whereBuilder.AppendFormat("SUBSYSTEM='INV' AND PRODUCT_STATUS_CODE IN ('A','D') AND (EXPIRATION_DATE IS NULL OR EXPIRATION_DATE >= CAST(GETDATE() AS DATE)) AND ELIGIBLE_FOR_FREE_SHIPPING_FLAG <> {0}", Functions.QuoteString(addToFreeShipping))

        If Not String.IsNullOrEmpty(args("MIN_PRODUCT_ID")) Then
            ' CLng converts the value to a number before it is written into the SQL; a value that
            ' cannot be converted throws before any SQL runs.
            Dim productId = CLng(args("MIN_PRODUCT_ID"))
            ' The builder already holds the base condition, so this AND is always added, starting
            ' on a new line.
            If whereBuilder.Length > 0 Then whereBuilder.AppendLine(" AND ")
            whereBuilder.AppendFormat("PRODUCT_ID >= {0}", productId)
        End If

        If Not String.IsNullOrEmpty(args("MAX_PRODUCT_ID")) Then
            Dim productId = CLng(args("MAX_PRODUCT_ID"))
            If whereBuilder.Length > 0 Then whereBuilder.AppendLine(" AND ")
            whereBuilder.AppendFormat("PRODUCT_ID <= {0}", productId)
        End If

        If Not String.IsNullOrEmpty(args("PRODUCT_CLASS")) Then
            ' Spaces are removed, quotes doubled and each comma expanded to quote-comma-quote, so
            ' an entry such as A, B becomes PRODUCT_CLASS_CODE IN ('A','B').
            Dim productClass = args("PRODUCT_CLASS").Replace(" ", "").Replace("'", "''").Replace(",", "','")
            If whereBuilder.Length > 0 Then whereBuilder.AppendLine(" AND ")
            whereBuilder.AppendFormat("PRODUCT_CLASS_CODE IN ('{0}')", productClass)
        End If

        If Not String.IsNullOrEmpty(args("MIN_PRICE")) Then
            ' CDbl converts the floor to a number first; a value that cannot be converted throws
            ' before any SQL runs.
            Dim minPrice = CDbl(args("MIN_PRICE"))
            If whereBuilder.Length > 0 Then whereBuilder.AppendLine(" AND ")
            ' EXISTS with HAVING MIN(PRICE) compares the lowest price among pricing rows in effect
            ' today with the floor. Without GROUP BY, a product with no such rows yields a null
            ' minimum, the HAVING test fails, and the product does not qualify.
            whereBuilder.AppendFormat("EXISTS (SELECT TOP 1 1 FROM PRODUCT_PRICING WHERE PRODUCT_PRICING.PRODUCT_ID = PRODUCT.PRODUCT_ID AND PRICE_BEGIN_DATE <= CAST(GETDATE() AS DATE) AND (PRICE_END_DATE IS NULL OR PRICE_END_DATE >= CAST(GETDATE() AS DATE)) HAVING MIN(PRICE) >= {0})", minPrice)
        End If

        ' Counting reuses the exact WHERE clause of the update, so the preview and the update
        ' cover the same rows as long as the data does not change between the two calls.
        If countOnly = True Then
            Return CommonHelper.ExecuteSQLAndReturnSingleValue(Of Long)(String.Format("SELECT COUNT(PRODUCT_ID) FROM PRODUCT WHERE {0}", whereBuilder.ToString()))
        End If

        ' The update and the row count run as one batch; @@ROWCOUNT reports the rows changed by
        ' the UPDATE just before it.
        Return CommonHelper.ExecuteSQLAndReturnSingleValue(Of Long)(String.Format("UPDATE PRODUCT SET ELIGIBLE_FOR_FREE_SHIPPING_FLAG={0} WHERE {1}; SELECT @@ROWCOUNT;", Functions.QuoteString(addToFreeShipping), whereBuilder.ToString()))

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Runs after every save of this collection. On success it walks every product, deletes
    ''' server-side product files marked for deletion, and has products whose IsDCDProduct is set
    ''' drop their deleted DCD files.
    ''' </summary>
    Private Overloads Sub Products_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave

        ' After a failed save nothing is deleted, so no file is removed for a change that did not
        ' reach the database.
        If SaveSuccessful Then

            For Each oProduct As IProduct In Me

                Dim bIsProductFileDeleted As Boolean

                ' A server-side file is deleted only for products that report the deletion as
                ' required.
                If oProduct.IsProductFileDeleteRequired Then

                    bIsProductFileDeleted = oProduct.DeleteServerSideProductFile()

                End If

                If oProduct.IsDCDProduct Then

                    oProduct.DCDFiles.RemoveDeletedFiles()

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Loads a separate read-only product collection filtered to the given parent code, product
    ''' type M and subsystem MTG. It returns True when at least one row matches. Otherwise the
    ''' function ends without a Return and yields False, the Boolean default.
    ''' </summary>
    Private Function CheckProduct(ByVal ParentProduct As String) As Boolean

        Dim oProducts As IProducts = DirectCast(GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products"), IProducts)

        With oProducts

            .Filter.Add("ParentProduct", ParentProduct)
            .Filter.Add("ProductTypeCode", "M")
            .Filter.Add("Subsystem", "MTG")
            .Fill()

            If .Count > 0 Then

                Return True

            End If

        End With

    End Function


    ''' <summary>
    ''' Copies the source's subsystem detail record into the new product and adjusts it per
    ''' subsystem. INV resets cost and identity fields, MTG and XBT delegate to their helpers, MBR
    ''' sets the new levels and description, SUB delegates to CopyProductProcessSUB, and ADV applies
    ''' ad codes and commission flags. Sources of type P or U skip this step, and unlisted
    ''' subsystems get no detail copy.
    ''' </summary>
    Private Sub CopyProductProcessSubsystemSpecific(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        If Not Utilities.StringsEqual(SourceProduct.ProductTypeCodeString, "P") Then
            If Utilities.StringsEqual(SourceProduct.ProductTypeCodeString, "U") Then Exit Sub

            With oCopiedProduct
                Select Case .SubsystemString.ToUpper()
                    Case "INV"

                        ' The detail record is cloned into the existing InventoryProduct object.
                        ' Columns skipped by that CloneProductInfo overload keep the new object's
                        ' values.
                        CloneProductInfo(SourceProduct.InventoryProduct, oCopiedProduct.InventoryProduct)

                        With .InventoryProduct

                            ' ISBN, average cost, unit weight and next receipt date are cleared
                            ' and the cost date starts today. Only the inventoried flag is carried
                            ' over from the source.
                            .ISBN = ""
                            .AverageUnitCost = 0
                            .CostDate = [Global].App.ServerDateTime.Date
                            .UnitWeight = 0
                            .NextInventoryReceiptDate = Nothing
                            .InventoriedFlag = SourceProduct.InventoryProduct.InventoriedFlag

                        End With


                    Case "MTG"
                        ' Meeting details are copied first, because the repeating flag below is
                        ' set on the copied MeetingProduct that this call fills.
                        CopyProductProcessMTG(oCopiedProduct, SourceProduct, args)
                        oCopiedProduct.MeetingProduct.RepeatingFlag = args.IsRepeatingMeeting
                        ' A repeating copy points at the same repeating root as its source, so all
                        ' its repetitions refer to one root product.
                        If args.IsRepeatingMeeting Then
                            oCopiedProduct.MeetingProduct.RepeatingRootProductId = SourceProduct.MeetingProduct.RepeatingRootProductId
                        End If

                    Case "XBT"

                        CopyProductProcessXBT(oCopiedProduct, SourceProduct, args)

                    Case "MBR"

                        ' Membership detail is cloned into the copy's existing MembershipProduct
                        ' before the levels and description below overwrite the cloned values.
                        CloneProductInfo(SourceProduct.MembershipProduct, oCopiedProduct.MembershipProduct)

                        With .MembershipProduct

                            .Level2 = args.Level2New
                            .Level3 = args.Level3New
                            ' The membership description follows the new product name rather than
                            ' the source's description.
                            .Description = args.ProductNameTo
                            ' Without CopyLinkedCustomer, the subgroup customer is cleared: the
                            ' master id is set to null and the sub id to 0.
                            If Not args.CopyLinkedCustomer Then
                                .SetNull("SubgroupMasterCustomer")
                                .SubgroupSubCustomer = 0
                            End If

                        End With


                    Case "SUB"

                        CopyProductProcessSUB(oCopiedProduct, SourceProduct, args)

                    Case "ADV"

                        ' Advertising detail is cloned first, so the ad codes and flags set below
                        ' replace the cloned values.
                        CloneProductInfo(SourceProduct.AdvertisingProduct, oCopiedProduct.AdvertisingProduct)
                        ' TQA-3951 - For advertising same product code needs to be assign to child product
                        .ProductCode = args.ProductCodeNew


                        With .AdvertisingProduct

                            ' Each ad code and the contract and percent-fee inclusion flags come
                            ' from args, replacing the values cloned from the source.
                            .AssociatedProductTypeCode.Code = args.AssociatedProductType
                            .AdTypeCode.Code = args.AdType
                            .AdSizeCode.Code = args.AdSize
                            .AdColorWebmediaCode.Code = args.AdColorWebMediaCode
                            .AdPremiumPositionCode.Code = args.AdPremiumPostion
                            .RequiresContractFlag = args.RequiresContractFlag
                            .IncludeInPercentFeeFlag = args.IncludePCTFeeSurchargeCalculationFlag

                            ' The percent fee flag is only ever cleared here; when PctFeeProduct
                            ' is True, the value cloned from the source stays.
                            If Not args.PctFeeProduct Then .PercentFeeFlag = False

                        End With

                        ' These flags live on the product itself rather than on its advertising
                        ' detail, which is why they sit outside the With block.
                        .MembersOnlyFlag = args.MembersOnlyFlag
                        .EligibleForCommissionFlag = args.EligibleForSalesComFlag
                        .EligibleForAgencyCommissionFlag = args.EligibleForAgencyComFlag

                End Select

            End With
        End If

    End Sub

    ''' <summary>
    ''' Clones the source meeting detail into the copy, then sets its dates, parent link,
    ''' registration counters, fill date and location for the new meeting. Registrations, wait list
    ''' registrations and fill date are protected on insert by the schema, so each is unlocked only
    ''' long enough to reset it. Requirements are copied last, only if args asks for them, using the
    ''' dates set here.
    ''' </summary>
    Private Sub CopyProductProcessMTG(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        ' The detail is cloned into the copy's existing MeetingProduct object, not into a new
        ' collection row.
        CloneProductInfo(SourceProduct.MeetingProduct, oCopiedProduct.MeetingProduct)

        With oCopiedProduct.MeetingProduct

            ' Mirrors the copy's being-copied flag onto the meeting's own product reference.
            .ProductInfo.IsProductBeingCopied = oCopiedProduct.IsProductBeingCopied
            ' set the start and end dates for the parent meeting product explicitly
            'When the parent product is copied spanning over multi-dates, the dates assignment by "UpdateWithMeetingDates"  creates troubles.
            'the program just copies the sessions in the parent product and does not update the dates.
            If IsParentProduct(oCopiedProduct) Then
                .StartDate = CDate(args.StartDateNew)
                .EndDate = CDate(args.EndDateNew)
            ElseIf oCopiedProduct.ProductTypeCodeString.ToUpper() = "S" Then ' if session product ,assign dates explicitly 
                ' Session dates also come from args. The multi-day flag is set when the short date
                ' texts of start and end differ, and it is never cleared here.
                .StartDate = CDate(args.StartDateNew)
                .EndDate = CDate(args.EndDateNew)
                If Not Utilities.StringsEqual(.StartDate.ToShortDateString, .EndDate.ToShortDateString) Then
                    .MultiDayFlag = True
                End If
            End If

            If oCopiedProduct.ParentProductInfo IsNot Nothing Then
                ' ParentProductID is set only when the copy resolves a parent product; otherwise
                ' the cloned value stays.
                .ParentProductID = oCopiedProduct.ParentProductInfo.ProductId
            End If
            ' The registration and refund cut-offs both default to the new meeting end date,
            ' replacing the source's cut-offs.
            .LastRegistrationDate = .EndDate
            .LastRefundDate = .EndDate
            ' The counter fields are unlocked on insert, zeroed and locked again; they end
            ' read-only on insert regardless of their earlier setting.
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("Registrations").IsReadOnly.OnInsert = False
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("WaitListRegistrations").IsReadOnly.OnInsert = False
            .Registrations = 0
            .WaitListRegistrations = 0
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("Registrations").IsReadOnly.OnInsert = True
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("WaitListRegistrations").IsReadOnly.OnInsert = True
            ' FillDate instead saves its current read-only setting and restores it after being
            ' cleared.
            Dim bOnInsertAccessible As Boolean = CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("FillDate").IsReadOnly.OnInsert
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("FillDate").IsReadOnly.OnInsert = False
            .FillDate = Nothing
            CType(oCopiedProduct.MeetingProduct.Schema, Core.IPropertyInfoList).Item("FillDate").IsReadOnly.OnInsert = bOnInsertAccessible
            ' Locations are cloned into the copy's location list only when requested. Otherwise
            ' the facility customer is blanked, so the new meeting has no facility.
            If args.CopyLocation Then
                For Each oMeetingProductLocation As IMeetingProductLocation In SourceProduct.MeetingProduct.ProductLocations

                    CloneProductInfo(oMeetingProductLocation, .ProductLocations)

                Next
            Else
                .FacilityMasterCustomer = ""
                .FacilitySubCustomer = 0
            End If
        End With
        If args.CopyRequirements Then

            ' Runs after the dates above are set, because the copied requirements take the copied
            ' meeting's start and end dates.
            CopyProductProcessMTGRequirements(oCopiedProduct, SourceProduct)

        End If

    End Sub

    ''' <summary>
    ''' Replaces the copy's revenue distribution masters with clones of the source masters still in
    ''' effect on or after the copy's available date, each with its revenue accounts. With masking
    ''' on, every cloned revenue and deferred account is rebuilt through BuildAccountbyMask, and
    ''' both must match the organization's GL expression. The first mismatch returns False, which
    ''' CopyProductProcess turns into -1. Finally the earliest copied master begins on the available
    ''' date.
    ''' </summary>
    Private Function CopyProductProcessRevenueAccounts(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs) As Boolean

        Dim oCopiedRevenueAccount As IProductRevenueDistribution
        Dim oCopiedMasterDist As IProductRevenueDistributionMaster

        ' Accounts under each master are removed before the masters themselves.
        If oCopiedProduct.RevenueDistributionMasters.Count > 0 Then
            For Each oMasterDist As IProductRevenueDistributionMaster In oCopiedProduct.RevenueDistributionMasters
                If oMasterDist.RevenueAccounts.Count > 0 Then
                    RemoveAllObjects(oMasterDist.RevenueAccounts)
                End If
            Next
            RemoveAllObjects(oCopiedProduct.RevenueDistributionMasters)
        End If


        For Each oMasterDist As IProductRevenueDistributionMaster In SourceProduct.RevenueDistributionMasters

            oCopiedMasterDist = Nothing

            ' A master is kept if it begins on or after the available date, has no end date, or
            ' ends on or after it. With availability on day 10, a master running day 1 to day 5 is
            ' dropped, while one from day 1 with no end is kept.
            If oMasterDist.EffectiveBeginDate >= oCopiedProduct.AvailableDate OrElse
                         oMasterDist.EffectiveEndDate = Nothing OrElse
                         oMasterDist.EffectiveEndDate >= oCopiedProduct.AvailableDate Then


                oCopiedMasterDist = CloneProductInfo(oMasterDist, _
                                                         oCopiedProduct.RevenueDistributionMasters)
            End If

            ' A skipped master leaves oCopiedMasterDist as Nothing, which is why it is reset at
            ' the top of every pass.
            If oCopiedMasterDist IsNot Nothing Then

                For Each oDistAccount As IProductRevenueDistribution In oMasterDist.RevenueAccounts

                    oCopiedRevenueAccount = CloneProductInfo(oDistAccount, _
                                                                    oCopiedMasterDist.RevenueAccounts)

                    If args.MaskRevenueAccts Then

                        ' Both masked strings are built before any assignment, so a failing
                        ' expression check leaves this account's cloned values unchanged.
                        Dim sRevenueAcctTmp As String = BuildAccountbyMask(args.AccountMask, _
                                                                           oCopiedRevenueAccount.RevenueAccount, _
                                                                           oCopiedProduct.Organization.GLAccountSeparator)

                        Dim sDeferredAcctTmp As String = BuildAccountbyMask(args.AccountMask, _
                                                                           oCopiedRevenueAccount.DeferredAccount, _
                                                                            oCopiedProduct.Organization.GLAccountSeparator)
                        'VPP-7522: Check against DONATION GL Account Regular Expression
                        If Not Text.RegularExpressions.Regex.IsMatch(sRevenueAcctTmp, oCopiedProduct.Organization.GLAccountRegularExpression) OrElse
                           Not Text.RegularExpressions.Regex.IsMatch(sDeferredAcctTmp, oCopiedProduct.Organization.GLAccountRegularExpression) Then
                            Return False
                        End If
                        ' PreventRecursion is raised only around the revenue account assignment
                        ' and lowered before the deferred account is set.
                        oCopiedRevenueAccount.PreventRecursion = True
                        oCopiedRevenueAccount.RevenueAccount = sRevenueAcctTmp
                        oCopiedRevenueAccount.PreventRecursion = False
                        oCopiedRevenueAccount.DeferredAccount = sDeferredAcctTmp

                    End If


                Next

            End If


        Next


        ' The earliest copied master is given the available date as its begin date, whether its
        ' cloned date was earlier or later.
        SetMinDate(oCopiedProduct.RevenueDistributionMasters, "EffectiveBeginDate", oCopiedProduct.AvailableDate)

        Return True

    End Function

    ''' <summary>
    ''' Either copies the source's system accounts onto the copy or, when default accounts are used,
    ''' keeps the copy's own accounts and only adjusts their dates and recognition. In copy mode,
    ''' source accounts are walked from the highest index down, and those still in effect at the
    ''' available date are cloned. The first clone begins on the available date; the rest keep their
    ''' source begin dates. Masking and recognition overrides apply to each clone.
    ''' </summary>
    Private Sub CopyProductProcessDefaultSystemAccounts(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim bIsCopied As Boolean

        Dim oCopiedAccount As IProductAccount

        If Not args.UseDefaultSysAccts Then


            bIsCopied = True

            ' Only the first existing account of the copy is removed before the clones are added.
            If oCopiedProduct.Accounts.Count > 0 Then

                oCopiedProduct.Accounts.RemoveAt(0)

            End If

            ' Because the loop runs from the highest index down, the account given the available
            ' date is the one at the highest source index that passes the date test.
            For nIndex As Int32 = SourceProduct.Accounts.Count - 1 To 0 Step -1

                With SourceProduct.Accounts(nIndex)

                    ' Same in-effect test as for revenue masters: the account begins on or after
                    ' the available date, has no end date, or ends on or after it.
                    If .EffectiveBeginDate >= oCopiedProduct.AvailableDate OrElse
                         .EffectiveEndDate = Nothing OrElse
                         .EffectiveEndDate >= oCopiedProduct.AvailableDate Then


                        oCopiedAccount = CloneProductInfo(SourceProduct.Accounts(nIndex), _
                                                                     oCopiedProduct.Accounts)

                        If bIsCopied Then

                            oCopiedAccount.EffectiveBeginDate = oCopiedProduct.AvailableDate
                            bIsCopied = False

                        Else

                            oCopiedAccount.EffectiveBeginDate = SourceProduct.Accounts(nIndex).EffectiveBeginDate

                        End If

                        If args.MaskSysAccts Then

                            ' If any masked account fails the organization's expression,
                            ' CheckAccount returns before writing anything, so this clone keeps
                            ' its unmasked accounts.
                            CheckAccount(oCopiedProduct.Organization.GLAccountRegularExpression, oCopiedAccount, args.AccountMask, oCopiedProduct.Organization.GLAccountSeparator)

                        End If

                        ' An empty recognition method leaves the cloned recognition settings
                        ' alone. SPECDATE also takes the given recognition date; any other method
                        ' clears it.
                        If Not String.IsNullOrEmpty(args.RecognitionMethodCodeNew) Then

                            oCopiedAccount.RevenueRecogMethodCode.Code = args.RecognitionMethodCodeNew
                            If oCopiedAccount.RevenueRecogMethodCode.Code = "SPECDATE" Then
                                oCopiedAccount.RevenueRecogDate = args.RecognitionDateNew

                            Else
                                oCopiedAccount.RevenueRecogDate = Nothing

                            End If
                        End If

                    End If

                End With

            Next

        Else

            ' If Use Default System Account is Yes then
            SetMinDate(oCopiedProduct.Accounts, "EffectiveBeginDate", oCopiedProduct.AvailableDate)
            ' With default accounts, the earliest account starts on the available date, and only
            ' the latest-starting account receives the new recognition method.
            SetRevenueRecognition(oCopiedProduct.Accounts, args)
        End If


    End Sub

    ''' <summary>
    ''' Copies the web page control section
    ''' </summary>
    ''' <param name="oCopiedProduct">
    ''' New Product
    ''' </param>
    ''' <param name="SourceProduct">
    ''' Source Product
    ''' </param>
    ''' <returns>
    ''' Returns true if web controls are copied
    ''' </returns>
    ''' <remarks></remarks>
    Private Function CopyProductWebControl(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oCopiedProductWebControl As IProductWebControl = Nothing

        ' Nothing is done when the source has no web control or the copy already has one; the
        ' method then returns True. A second call after an earlier copy step therefore returns
        ' True without changes.
        If SourceProduct.WebControl IsNot Nothing AndAlso oCopiedProduct.WebControl Is Nothing Then

            ' AddWebControl reports whether a control was added; when none is added, the method
            ' returns False.
            If oCopiedProduct.AddWebControl Then

                oCopiedProductWebControl = oCopiedProduct.WebControl

            End If

            If oCopiedProductWebControl Is Nothing Then Return False

            ' The collection of skipped columns in this CloneProductInfo overload keeps image file
            ' names and text IDs from being cloned onto the new control.
            CloneProductInfo(SourceProduct.WebControl, oCopiedProductWebControl)
            ' E-commerce begins on the copy's available date. A cloned end date that falls before
            ' that begin date is cleared, so the window is never reversed.
            oCopiedProductWebControl.EcommerceBeginDate = oCopiedProduct.AvailableDate

            If oCopiedProductWebControl.EcommerceEndDate <> Nothing AndAlso
               oCopiedProductWebControl.EcommerceBeginDate > oCopiedProductWebControl.EcommerceEndDate Then

                oCopiedProductWebControl.EcommerceEndDate = Nothing

            End If

            ' SEO data is copied only if the source has it, and its metadata only if the copy has
            ' none yet.
            If SourceProduct.ProductSEO IsNot Nothing Then

                oCopiedProduct.AddProductSEO()

                CloneProductInfo(SourceProduct.ProductSEO, oCopiedProduct.ProductSEO)

                If SourceProduct.ProductSEO.Metadata.Count > 0 AndAlso oCopiedProduct.ProductSEO.Metadata.Count = 0 Then

                    For Each oSEOMetadata As IProductSeoMetadata In SourceProduct.ProductSEO.Metadata

                        Dim oCopiedSEOMetadata As IProductSeoMetadata

                        oCopiedSEOMetadata = oCopiedProduct.ProductSEO.Metadata.AddNew

                        ' A failed AddNew on the metadata stops the method with False, leaving the
                        ' metadata cloned so far in place.
                        If oCopiedSEOMetadata Is Nothing Then

                            Return False

                        Else

                            CloneProductInfo(oSEOMetadata, oCopiedSEOMetadata)

                        End If

                    Next

                End If

            End If

            ' Related links are copied only when the copy has none, and their result becomes this
            ' method's result.
            If SourceProduct.ProductRelatedLinks.Count > 0 AndAlso oCopiedProduct.ProductRelatedLinks.Count = 0 Then

                Return CopyRelatedLinks(oCopiedProduct, SourceProduct)

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies the text information with in the product
    ''' </summary>
    ''' <param name="oCopiedProduct"></param>
    ''' <param name="sourceProduct"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CopyProductProcessCopyTextInformation(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oCopiedProductText As IProductText
        Dim oProductText As IProductText
        Dim oCopiedProductWebControl As IProductWebControl

        ' Makes sure the copy has a web control; texts are copied only if a control exists
        ' afterwards.
        CopyProductWebControl(oCopiedProduct, SourceProduct)

        If oCopiedProduct.WebControl IsNot Nothing Then

            oCopiedProductWebControl = oCopiedProduct.WebControl

            ' Text IDs are zeroed first so the control never points at the source product's texts;
            ' only texts cloned below are linked back.
            oCopiedProductWebControl.WebLongTextId = 0
            oCopiedProductWebControl.WebShortTextId = 0

            For Each oProductText In SourceProduct.TextList

                ' Only text types starting with WEB are copied. WEB_LONG and WEB_SHORT texts also
                ' become the control's long and short text.
                If oProductText.TextTypeCodeString.ToUpper.StartsWith("WEB") Then

                    ' The collection overload of CloneProductInfo skips PRODUCT_TEXT_ID, so the
                    ' clone keeps the ID given by AddNew, which is what the control is pointed at.
                    oCopiedProductText = CloneProductInfo(oProductText, oCopiedProduct.TextList)

                    If Utilities.StringsEqual(oCopiedProductText.TextTypeCodeString.ToUpper(), "WEB_LONG") Then

                        oCopiedProductWebControl.WebLongTextId = oCopiedProductText.ProductTextId

                    ElseIf Utilities.StringsEqual(oCopiedProductText.TextTypeCodeString.ToUpper(), "WEB_SHORT") Then

                        oCopiedProductWebControl.WebShortTextId = oCopiedProductText.ProductTextId

                    End If

                End If

            Next

        End If

        ' The method returns True in every path.
        Return True

    End Function

    ''' <summary>
    ''' Clones the meeting's actual and inventory requirements into the copy and stretches each one
    ''' over the copied meeting's start and end, replacing the source requirement dates. The copied
    ''' MeetingProduct dates must already be set, as CopyProductProcessMTG does before calling this.
    ''' </summary>
    Private Sub CopyProductProcessMTGRequirements(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct)

        Dim oMeetingRequirementActual As IMeetingRequirementActual
        Dim oMeetingRequirementInventory As IMeetingRequirementInventory
        Dim oSourceMeetingRequirementActual As IMeetingRequirementActual
        Dim oSourceMeetingRequirementInventory As IMeetingRequirementInventory

        For Each oSourceMeetingRequirementActual In SourceProduct.MeetingProduct.RequirementActuals

            ' The collection overload skips MTG_REQUIREMENT_ACTUAL_ID, so each clone keeps the key
            ' assigned by AddNew.
            oMeetingRequirementActual = CloneProductInfo(oSourceMeetingRequirementActual, _
                                                         oCopiedProduct.MeetingProduct.RequirementActuals)

            With oMeetingRequirementActual

                .StartDate = oCopiedProduct.MeetingProduct.StartDate
                .EndDate = oCopiedProduct.MeetingProduct.EndDate

            End With

        Next


        For Each oSourceMeetingRequirementInventory In SourceProduct.MeetingProduct.RequirementInventories

            ' Inventory requirements likewise skip MTG_REQUIREMENT_INVENTORY_ID and keep new keys.
            oMeetingRequirementInventory = _
                CloneProductInfo(oSourceMeetingRequirementInventory, _
                                 oCopiedProduct.MeetingProduct.RequirementInventories)

            With oMeetingRequirementInventory

                .RequiredStartDate = oCopiedProduct.MeetingProduct.StartDate
                .RequiredEndDate = oCopiedProduct.MeetingProduct.EndDate

            End With

        Next


    End Sub

    ''' <summary>
    ''' Copies space reduction fees when both cancellation and rate copying are on, and copies booth
    ''' inventory when it is requested for a BOOTH source that has booths. Fees are kept only if
    ''' they begin on or after the copy's available date, and the earliest kept fee then begins on
    ''' that date. Each booth clone is tied to the copy's parent product as ProductId and to the
    ''' copy as BoothProductId, with customer, order and free badge fields cleared.
    ''' </summary>
    Private Sub CopyProductProcessXBTBoothInfoAndSpaceReductionFees(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim oCopiedSpaceReductionFee As IExhibitionSpaceReductionFee
        Dim oOriginalSpaceReductionFee As IExhibitionSpaceReductionFee
        Dim oCopiedBooth As IExhibitionProductBooth
        Dim oOriginalBooth As IExhibitionProductBooth

        With oCopiedProduct

            If args.CopyCancellation AndAlso args.CopyRatesAndPrices Then

                If .ExhibitionProduct.SpaceReductionFees.Count > 0 Then

                    RemoveAllObjects(.ExhibitionProduct.SpaceReductionFees)

                End If

                For Each oOriginalSpaceReductionFee In SourceProduct.ExhibitionProduct.SpaceReductionFees

                    ' Unlike the rate and account copies, a fee that began before the available
                    ' date is dropped even if it is still in effect.
                    If oOriginalSpaceReductionFee.EffectiveBeginDate >= .AvailableDate Then

                        oCopiedSpaceReductionFee = CloneProductInfo(oOriginalSpaceReductionFee, .ExhibitionProduct.SpaceReductionFees)

                    End If

                Next

                SetMinDate(oCopiedProduct.ExhibitionProduct.SpaceReductionFees, "EffectiveBeginDate", .AvailableDate)

            End If

        End With

        If args.CopyBoothInventory AndAlso
           Utilities.StringsEqual(SourceProduct.ProductTypeCodeString.ToUpper, "BOOTH") AndAlso
            SourceProduct.Booths.Count > 0 Then

            For Each aBooth As IExhibitionProductBooth In SourceProduct.Booths

                oOriginalBooth = aBooth

                ' The collection overload skips XBT_PRODUCT_BOOTH_ID, so each booth clone keeps
                ' the new key from AddNew.
                oCopiedBooth = CloneProductInfo(oOriginalBooth, oCopiedProduct.Booths)

                With oCopiedBooth

                    ' ParentProductInfo must resolve here, since its product ID becomes the
                    ' booth's product.
                    .ProductId = oCopiedProduct.ParentProductInfo.ProductId
                    .BoothProductId = oCopiedProduct.ProductId
                    .MasterCustomerId = ""
                    .SubCustomerId = 0
                    .OrderNumber = ""
                    .OrderLineNumber = 0
                    .FreeBadges = 0

                End With

            Next

        End If

    End Sub

    ''' <summary>
    ''' Clones the exhibition detail, sets its dates from args, copies or clears its locations, and
    ''' then hands booths and space reduction fees to
    ''' CopyProductProcessXBTBoothInfoAndSpaceReductionFees.
    ''' </summary>
    Private Sub CopyProductProcessXBT(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim oSourceExhibitionProductLocation As IExhibitionProductLocation

        CloneProductInfo(SourceProduct.ExhibitionProduct, _
                         oCopiedProduct.ExhibitionProduct)

        With oCopiedProduct.ExhibitionProduct

            ' The exhibition dates come from args; SetRateStructurePricingDate later measures
            ' non-meeting price dates from this start date.
            .StartDate = args.StartDateNew
            .EndDate = args.EndDateNew

        End With


        If args.CopyLocation Then

            For Each oSourceExhibitionProductLocation In SourceProduct.ExhibitionProduct.Locations

                CloneProductInfo(oSourceExhibitionProductLocation, _
                                 oCopiedProduct.ExhibitionProduct.Locations)

            Next

        Else

            With oCopiedProduct.ExhibitionProduct

                ' Without location copy, the facility and location columns are cleared directly on
                ' the detail row.
                .SourceRow("FACILITY_MAST_CUST") = ""
                .SourceRow("FACILITY_SUB_CUST") = 0
                .SourceRow("LOCATION") = ""

            End With

        End If

        CopyProductProcessXBTBoothInfoAndSpaceReductionFees(oCopiedProduct, SourceProduct, args)

    End Sub

    ''' <summary>
    ''' Replaces the copy's rate codes with clones of the source's and rebuilds each rate's pricing,
    ''' renewal code, cancellation fees and membership benefits, then optionally copies shipping.
    ''' Meeting and exhibition pricing is copied in full and re-dated by
    ''' SetRateStructurePricingDate. Other subsystems keep only pricing in effect at the available
    ''' date and move the earliest price to that date. Each copied rate's children are built before
    ''' the next rate is cloned.
    ''' </summary>
    Private Sub CopyProductProcessRatesAndPrices(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim oCopiedCancelFee As IProductCancelFee
        Dim oOriginalCancelFee As IProductCancelFee
        Dim oCopiedRateCode As IProductRateCode
        Dim oOriginalRateCode As IProductRateCode
        Dim oCopiedPricing As IProductPricing
        Dim oOriginalPricingList As IProductPricing
        Const nADVProductBenchmark As String = "adv"
        Dim oCopiedShipping As IProductShipping
        Dim oOriginalShipping As IProductShipping
        Dim oSortedBenefitList As List(Of IBusinessObject)
        Dim nCount As Integer
        Dim membershipRateSubscription As IMembershipRateSubscription
        Dim bAccessible As Boolean

        If oCopiedProduct.RateCodes.Count > 0 Then

            RemoveAllObjects(oCopiedProduct.RateCodes)

        End If


        For Each oOriginalRateCode In SourceProduct.RateCodes


            ' Each rate code clone is made first, so its pricing and fees below are cloned under
            ' the copied rate rather than the source's.
            oCopiedRateCode = CloneProductInfo(oOriginalRateCode, oCopiedProduct.RateCodes)

            With oCopiedRateCode

                For Each oOriginalPricingList In oOriginalRateCode.PricingList

                    ' Meeting and exhibition rates keep every price because their dates are
                    ' recomputed afterwards. Other subsystems use the usual in-effect test against
                    ' the available date.
                    If Utilities.StringInArr(oCopiedProduct.SubsystemString, "MTG", "XBT") OrElse
                       oOriginalPricingList.PriceBeginDate >= oCopiedProduct.AvailableDate OrElse
                       oOriginalPricingList.PriceEndDate = Nothing OrElse
                       oOriginalPricingList.PriceEndDate >= oCopiedProduct.AvailableDate Then

                        oCopiedPricing = CloneProductInfo(oOriginalPricingList, .PricingList)
                        ' For advertising copies without rate card pricing, the flag is unlocked,
                        ' cleared, and returned to its previous read-only state.
                        If Utilities.StringsEqual(SourceProduct.SubsystemString.ToLower, nADVProductBenchmark) AndAlso
                           args.UseAdvRateCardPriceFlag = False Then
                            bAccessible = CType(oCopiedPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag")
                            CType(oCopiedPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag") = False
                            oCopiedPricing.UseAdvertisingRateCardPricingFlag = False
                            CType(oCopiedPricing, IBusinessObject).ReadOnly("UseAdvertisingRateCardPricingFlag") = bAccessible
                        End If
                    End If
                Next

                If Utilities.StringsEqual(oCopiedProduct.SubsystemString.ToUpper(), "MBR") OrElse Utilities.StringsEqual(oCopiedProduct.SubsystemString.ToUpper(), "SUB") Then

                    ' A rate that renews as its own source product is pointed at the new product
                    ' code, so renewals of the copy renew into the copy.
                    If Utilities.StringsEqual(SourceProduct.ProductCode, oOriginalRateCode.RenewAsProductCode) Then

                        .RenewAsProductCode = oCopiedProduct.ProductCode

                    End If

                End If


                If Not Utilities.StringInArr(oCopiedProduct.SubsystemString, "MTG", "XBT") Then

                    ' For other subsystems, the earliest copied price begins on the available
                    ' date, whether its cloned date was earlier or later.
                    SetMinDate(.PricingList, "PriceBeginDate", oCopiedProduct.AvailableDate)

                Else

                    ' Meeting and exhibition prices are re-dated relative to the new dates; this
                    ' needs the copy's meeting or exhibition start, set earlier by the subsystem
                    ' step.
                    SetRateStructurePricingDate(oCopiedProduct, SourceProduct, oOriginalRateCode.PricingList, oCopiedRateCode.PricingList)

                End If

                If args.CopyCancellation Then

                    For Each oOriginalCancelFee In oOriginalRateCode.CancelFees

                        ' Cancellation fees pass the same in-effect test against the copy's
                        ' available date.
                        If oOriginalCancelFee.EffectiveBeginDate >= oCopiedProduct.AvailableDate OrElse
                            oOriginalCancelFee.EffectiveEndDate = Nothing OrElse
                            oOriginalCancelFee.EffectiveEndDate >= oCopiedProduct.AvailableDate Then

                            oCopiedCancelFee = CloneProductInfo(oOriginalCancelFee, .CancelFees)

                        End If

                    Next

                    If .CancelFees.Count > 0 Then

                        ' Only the earliest fee is moved, and only if it begins before the
                        ' available date; later fees keep their dates.
                        oSortedBenefitList = .CancelFees.GetSortedList("EffectiveBeginDate", ComponentModel.ListSortDirection.Ascending)

                        If oSortedBenefitList IsNot Nothing AndAlso
                            oSortedBenefitList.Count > 0 AndAlso
                            CType(oSortedBenefitList(0), IProductCancelFee).EffectiveBeginDate < oCopiedProduct.AvailableDate Then

                            CType(oSortedBenefitList(0), IProductCancelFee).EffectiveBeginDate = oCopiedProduct.AvailableDate

                        End If

                    End If

                End If

                ' Subscription benefits are copied only for membership sources and only if they
                ' end today or later or have no end. ACTIVEFLAG and MEMBERSHIPRATESUBSCRIPTIONID
                ' are left out of the property copy.
                If Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "MBR") AndAlso args.CopySubscriptionBenefit Then

                    For Each membershipRateSubscription In oOriginalRateCode.MembershipRateSubscriptions

                        If membershipRateSubscription.EffectiveEndDate >= [Global].App.ServerDateTime.Date OrElse
                           membershipRateSubscription.EffectiveEndDate = Nothing Then
                            CloneProductInfo(membershipRateSubscription, .MembershipRateSubscriptions, "ACTIVEFLAG,MEMBERSHIPRATESUBSCRIPTIONID")
                        End If

                    Next

                    ' Benefits that began before today are moved to the copy's available date;
                    ' later ones keep their own begin dates.
                    For nCount = 0 To .MembershipRateSubscriptions.Count - 1

                        If .MembershipRateSubscriptions(nCount).EffectiveBeginDate < [Global].App.ServerDateTime.Date Then

                            .MembershipRateSubscriptions(nCount).EffectiveBeginDate = oCopiedProduct.AvailableDate

                        End If

                    Next

                End If

            End With

        Next

        If args.CopyShipping Then

            For Each oOriginalShipping In SourceProduct.Shippings

                ' Shipping rows use the same in-effect test, and the earliest kept row begins on
                ' the available date.
                If oOriginalShipping.EffectiveBeginDate >= oCopiedProduct.AvailableDate OrElse
                    oOriginalShipping.EffectiveEndDate = Nothing OrElse
                    oOriginalShipping.EffectiveEndDate >= oCopiedProduct.AvailableDate Then

                    oCopiedShipping = CloneProductInfo(oOriginalShipping, _
                                                       oCopiedProduct.Shippings)

                End If

            Next

            SetMinDate(oCopiedProduct.Shippings, "EffectiveBeginDate", oCopiedProduct.AvailableDate)

        End If


    End Sub

    ''' <summary>
    ''' For exhibition sources only, replaces the copy's payment schedules with clones whose due
    ''' dates keep the same day offset from the available date. A source available on day 1 with a
    ''' payment due on day 31 gives a copy available on day 100 a due date of day 130.
    ''' </summary>
    Private Sub CopyPaymentSchedules(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim oCopiedPaymentSchedule As IProductPaymentSchedule

        If Utilities.StringsEqual(SourceProduct.SubsystemString, "XBT") AndAlso SourceProduct.PaymentSchedules.Count > 0 Then

            ' Existing schedules on the copy are removed only when the source has schedules to
            ' replace them.
            If oCopiedProduct.PaymentSchedules.Count > 0 Then

                RemoveAllObjects(oCopiedProduct.PaymentSchedules)

            End If

            For Each oProductPaymentSchedule As IProductPaymentSchedule In SourceProduct.PaymentSchedules

                oCopiedPaymentSchedule = CloneProductInfo(oProductPaymentSchedule, oCopiedProduct.PaymentSchedules)

                With oCopiedPaymentSchedule

                    .DueDate = oCopiedProduct.AvailableDate.AddDays(DateDiff(DateInterval.Day, SourceProduct.AvailableDate, oProductPaymentSchedule.DueDate))

                End With

            Next

        End If

    End Sub


    ''' <summary>
    ''' Replaces the copy's questions with clones when the source has any; when the source has none,
    ''' the copy is left as it is. Question rows skip ACTIVE_FLAG inside the collection overload of
    ''' CloneProductInfo.
    ''' </summary>
    Private Sub CopyQuestionnaire(ByVal oCopiedProduct As IProduct, ByVal sourceProduct As IProduct)

        Dim oProductQuestion As API.ApplicationInfo.IApplicationProductQuestion

        If sourceProduct.ProductQuestions.Count > 0 Then

            If oCopiedProduct.ProductQuestions.Count > 0 Then

                RemoveAllObjects(oCopiedProduct.ProductQuestions)

            End If

            For Each oProductQuestion In sourceProduct.ProductQuestions
                CloneProductInfo(oProductQuestion, oCopiedProduct.ProductQuestions)

            Next

        End If

    End Sub

    ''' <summary>
    ''' Copies the six online store image file names and their bytes from the source web control to
    ''' the copy's. Each non-empty name has the source product ID replaced by the copy's, so
    ''' 1234_large.jpg for product 1234 becomes 5678_large.jpg for product 5678. Both products need
    ''' a web control; without one nothing is copied.
    ''' </summary>
    Private Sub CopyOnlineStoreImages(ByVal targetProduct As IProduct, ByVal sourceProduct As IProduct)

        Dim sourceWebControl As IProductWebControl = sourceProduct.WebControl
        Dim targetWebControl As IProductWebControl = targetProduct.WebControl

        If sourceWebControl IsNot Nothing AndAlso targetWebControl IsNot Nothing Then
            ' These names are set here because the object overload of CloneProductInfo skips every
            ' image file name column.
            If Not String.IsNullOrEmpty(sourceWebControl.LargeImageFileName) Then
                targetWebControl.LargeImageFileName = sourceWebControl.LargeImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.DefaultLargeImageBytes = sourceWebControl.DefaultLargeImageBytes
            End If
            If Not String.IsNullOrEmpty(sourceWebControl.SmallImageFileName) Then
                targetWebControl.SmallImageFileName = sourceWebControl.SmallImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.DefaultSmallImageBytes = sourceWebControl.DefaultSmallImageBytes
            End If
            If Not String.IsNullOrEmpty(sourceWebControl.Alt1LargeImageFileName) Then
                targetWebControl.Alt1LargeImageFileName = sourceWebControl.Alt1LargeImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.Alt1LargeImageBytes = sourceWebControl.Alt1LargeImageBytes
            End If
            If Not String.IsNullOrEmpty(sourceWebControl.Alt1SmallImageFileName) Then
                targetWebControl.Alt1SmallImageFileName = sourceWebControl.Alt1SmallImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.Alt1SmallImageBytes = sourceWebControl.Alt1SmallImageBytes
            End If
            If Not String.IsNullOrEmpty(sourceWebControl.Alt2LargeImageFileName) Then
                targetWebControl.Alt2LargeImageFileName = sourceWebControl.Alt2LargeImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.Alt2LargeImageBytes = sourceWebControl.Alt2LargeImageBytes
            End If
            If Not String.IsNullOrEmpty(sourceWebControl.Alt2SmallImageFileName) Then
                targetWebControl.Alt2SmallImageFileName = sourceWebControl.Alt2SmallImageFileName.Replace(sourceWebControl.ProductId, targetWebControl.ProductId)
                targetWebControl.Alt2SmallImageBytes = sourceWebControl.Alt2SmallImageBytes
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes all images from the copy and clones only the source's rotating images, each
    ''' downloaded to a temporary folder first. The clone's FullLocalPath points at that download.
    ''' Images of other types are removed from the copy and not replaced.
    ''' </summary>
    Private Sub CopyRotatingImages(ByVal oCopiedProduct As IProduct, ByVal sourceProduct As IProduct)

        If sourceProduct.ProductImages.Count > 0 Then

            If oCopiedProduct.ProductImages.Count > 0 Then

                RemoveAllObjects(oCopiedProduct.ProductImages)

            End If

            For Each oProductImage As IProductImage In sourceProduct.ProductImages

                If oProductImage.ProductImageTypeCodeString = "ROTATING_IMAGE" Then
                    ' All downloads share one folder under the system temp path, which is created
                    ' when missing.
                    Dim tempResourceLocation As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "ProductRotatingImages")
                    If Not System.IO.Directory.Exists(tempResourceLocation) Then
                        System.IO.Directory.CreateDirectory(tempResourceLocation)
                    End If

                    tempResourceLocation = System.IO.Path.Combine(tempResourceLocation, oProductImage.ResourceInfo.FileName)
                    ' A file already present under the same name is replaced by a fresh
                    ' download, so each image gets its own current content.
                    If System.IO.File.Exists(tempResourceLocation) Then
                        System.IO.File.Delete(tempResourceLocation)
                    End If
                    ' The download goes to the temporary path, which becomes the clone's local
                    ' path below.
                    oProductImage.ResourceInfo.DownloadResource(tempResourceLocation)

                    ' The clone is made after the download, so its local path can be set to the
                    ' freshly downloaded file.
                    Dim oNewProductImage As IProductImage = CloneProductInfo(oProductImage, oCopiedProduct.ProductImages)
                    oNewProductImage.ResourceInfo.FullLocalPath = tempResourceLocation
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Clones the subscription detail, copies issues dated on or after the available date with
    ''' their quantities zeroed, and sets the print and digital edition flags from the relationship
    ''' media in args. Digital or Print media also link the copy to its source through
    ''' CreateRelationships. Both sets both flags and creates no relationship; None leaves the
    ''' cloned flags as they are.
    ''' </summary>
    Private Sub CopyProductProcessSUB(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs)

        Dim oCopiedSubscriptionIssue As ISubscriptionIssue
        Dim oSourceSubscriptionIssue As ISubscriptionIssue

        CloneProductInfo(SourceProduct.SubscriptionProduct, oCopiedProduct.SubscriptionProduct)

        ' The object overload of CloneProductInfo skips FULFILLMENT_TYPE_CODE, so the code is set
        ' here from the source.
        oCopiedProduct.SubscriptionProduct.FulfillmentTypeCode.Code = SourceProduct.SubscriptionProduct.FulfillmentTypeCodeString


        If args.CopySubIssues AndAlso SourceProduct.SubscriptionProduct.Issues.Count > 0 Then

            For Each oSourceSubscriptionIssue In SourceProduct.SubscriptionProduct.Issues

                ' Issues dated before the copy's available date are not copied.
                If oSourceSubscriptionIssue.IssueDate >= oCopiedProduct.AvailableDate Then

                    oCopiedSubscriptionIssue = CloneProductInfo(oSourceSubscriptionIssue, _
                                                                oCopiedProduct.SubscriptionProduct.Issues)

                    With oCopiedSubscriptionIssue

                        .SourceRow("DAMAGED_QTY") = 0
                        .SourceRow("Fulfilled_Qty") = 0
                        ' The collection clone skips FULFILL_DATE and MAIL_DATE. They are restored
                        ' from the source issue only for Digital or Print media; otherwise they
                        ' keep the new row's values.
                        If args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Digital OrElse
                            args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Print Then

                            .FulfillDate = oSourceSubscriptionIssue.FulfillDate
                            ' Mail date not copied and assign to print product - relationship is being created copy mail date only not fulfill date :)
                            .MailDate = oSourceSubscriptionIssue.MailDate

                        End If
                        ' Issue quantities and page counts start at zero for the copy;
                        ' DAMAGED_QTY, Fulfilled_Qty and ORDERED_QTY are written directly on the
                        ' row.
                        .BackIssuesQuantity = 0
                        .SingleCopyQuantity = 0
                        .AvailableQuantity = 0
                        .SourceRow("ORDERED_QTY") = 0
                        .Pages = 0
                        .StartPage = 0
                        .AdvertisingPages = 0
                    End With

                End If

            Next

        End If
        If args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Digital OrElse
                   args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Print Then
            CreateRelationships(SourceProduct, oCopiedProduct)
        End If

        'If PrintOnly flag is true SourceProduct.SubscriptionProduct.PrintEditionFlag = True
        'If DigitalOnly flag is true SourceProduct.SubscriptionProduct.DigitalEditionFlag = True
        'If Both flag is true SourceProduct.SubscriptionProduct.PrintEditionFlag = True and SourceProduct.SubscriptionProduct.DigitalEditionFlag = True
        'If None flag is true SourceProduct.SubscriptionProduct.PrintEditionFlag = False and SourceProduct.SubscriptionProduct.DigitalEditionFlag = False

        If args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Digital Then
            oCopiedProduct.SubscriptionProduct.PrintEditionFlag = False
            oCopiedProduct.SubscriptionProduct.DigitalEditionFlag = True
        End If
        If args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Print Then
            oCopiedProduct.SubscriptionProduct.PrintEditionFlag = True
            oCopiedProduct.SubscriptionProduct.DigitalEditionFlag = False
        End If
        If args.CreateProductRelationshipType = Enumerations.ProductInfo.ProductInfoEnumerations.SubscriptionMedia.Both Then
            oCopiedProduct.SubscriptionProduct.PrintEditionFlag = True
            oCopiedProduct.SubscriptionProduct.DigitalEditionFlag = True
        End If

    End Sub

    ''' <summary>
    ''' Adds one relation of type SUB_PRINT_DIGITAL on the copy pointing at the source product,
    ''' starting on the server's current date, with related product validation skipped for it.
    ''' </summary>
    Private Sub CreateRelationships(ByVal SourceProduct As IProduct, ByVal oCopiedProduct As IProduct)
        'TQA-3169 create relationships for print based subscription to digital
        Dim oprodRelation As IProductRelation = Nothing


        oprodRelation = Nothing
        oprodRelation = oCopiedProduct.Relations.AddNew()
        With oprodRelation
            .SkipRelatedProductValidation = True
            .RelatedProductId = SourceProduct.ProductId
            .RelationTypeCode.Code = "SUB_PRINT_DIGITAL"
            .StartDate = [Global].ServerDateTime.Date
        End With

    End Sub

    ''' <summary>
    ''' Clones each source category and its sub categories into the copy, but only when the copy has
    ''' no categories yet; a copy that already has some is left alone and True is returned. A failed
    ''' AddNew stops with False, leaving the categories copied so far in place.
    ''' </summary>
    Private Function CopyCategoryAndSubCategories(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oProdCategory As IProductCategory = Nothing
        Dim oSourcePoductCategory As IProductCategory


        If oCopiedProduct.Categories.Count = 0 Then

            For Each oSourcePoductCategory In SourceProduct.Categories

                oProdCategory = oCopiedProduct.Categories.AddNew()
                If oProdCategory Is Nothing Then

                    Return False

                Else

                    ' The object overload skips PRODUCT_CATEGORY_ID, so the new category keeps the
                    ' key given by AddNew.
                    CloneProductInfo(oSourcePoductCategory, oProdCategory)


                    For Each oSourceCategorySubCategory As IProductSubCategory In oSourcePoductCategory.SubCategories

                        CloneProductInfo(oSourceCategorySubCategory, oProdCategory.SubCategories.AddNew())

                    Next


                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same pattern as categories: keywords are cloned only into a copy with none,
    ''' PRODUCT_KEYWORD_ID is not copied, and a failed AddNew returns False.
    ''' </summary>
    Private Function CopyKeyWords(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oProdKeyword As IProductKeyword = Nothing
        Dim oSourcePoductKeyword As IProductKeyword

        If oCopiedProduct.Keywords.Count = 0 Then

            For Each oSourcePoductKeyword In SourceProduct.Keywords

                oProdKeyword = oCopiedProduct.Keywords.AddNew()
                If oProdKeyword Is Nothing Then

                    Return False

                Else

                    CloneProductInfo(oSourcePoductKeyword, oProdKeyword)

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies source relations that still fit the copy's dates. Start dates shift by the change in
    ''' available date; end dates shift by the change in expiration date when all three expiration
    ''' dates are set. A relation is kept only if its related product is available by the shifted
    ''' start, has not expired before it, and does not expire before the shifted end. Texts are
    ''' re-created and TextId follows the cloned text.
    ''' </summary>
    Private Function CopyProductRelationships(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oprodRelation As IProductRelation = Nothing
        Dim oproductText As IProductText = Nothing
        Dim dtCopySTart As Date = Nothing
        Dim dtCopyEnd As Date = Nothing

        dtCopySTart = Nothing
        dtCopyEnd = Nothing

        ' Only a copy with no relations is filled; otherwise True is returned with nothing copied.
        If oCopiedProduct.Relations.Count = 0 Then

            For Each oSourceProductRelation As IProductRelation In SourceProduct.Relations

                ' With the source available on day 1, the copy on day 31 and a relation starting
                ' on day 5, the copied relation starts on day 35.
                dtCopySTart = (oSourceProductRelation.StartDate + (oCopiedProduct.AvailableDate - SourceProduct.AvailableDate)).Date
                If oSourceProductRelation.ExpirationDate <> Nothing AndAlso SourceProduct.ExpirationDate <> Nothing AndAlso
                    oCopiedProduct.ExpirationDate <> Nothing Then

                    ' The end shifts by the difference between the copy's and the source's
                    ' expiration dates, so a relation ending 10 days before the source expires
                    ' ends 10 days before the copy expires.
                    dtCopyEnd = (oSourceProductRelation.ExpirationDate + (oCopiedProduct.ExpirationDate - SourceProduct.ExpirationDate)).Date

                End If

                If oSourceProductRelation.Product.AvailableDate.Date <= dtCopySTart Then

                    If oSourceProductRelation.Product.ExpirationDate = Nothing _
                       OrElse oSourceProductRelation.Product.ExpirationDate >= dtCopySTart Then

                        If oSourceProductRelation.Product.ExpirationDate <> Nothing Then
                            If oSourceProductRelation.Product.ExpirationDate <> Nothing AndAlso dtCopyEnd = Nothing Then
                                ' No copied end date to compare against, the relationship is copied
                            ElseIf oSourceProductRelation.Product.ExpirationDate <> Nothing AndAlso
                            dtCopyEnd <> Nothing AndAlso
                            oSourceProductRelation.Product.ExpirationDate.Date < dtCopyEnd Then
                                ' A related product that expires before the shifted end date
                                ' cannot cover the copied relation, so the relation is skipped.
                                Continue For
                            End If
                        End If

                        oprodRelation = oCopiedProduct.Relations.AddNew()
                        If oprodRelation Is Nothing Then

                            Return False

                        Else

                            CloneProductInfo(oSourceProductRelation, oprodRelation)

                            oprodRelation.StartDate = dtCopySTart
                            If dtCopyEnd <> Nothing Then
                                oprodRelation.ExpirationDate = dtCopyEnd
                            End If

                            For Each oSourceProductText As IProductText In oSourceProductRelation.TextDefinition

                                ' Each text is added to the copy under its own text type before
                                ' its columns are cloned over it.
                                oproductText = oCopiedProduct.AddProductText(oSourceProductText.TextTypeCodeString, oCopiedProduct.ProductId)

                                If oproductText Is Nothing Then

                                    Return False

                                Else

                                    CloneProductInfo(oSourceProductText, oproductText)

                                    ' The relation's text link is moved to the clone of the text
                                    ' it pointed at.
                                    If oSourceProductRelation.TextId = oSourceProductText.ProductTextId Then

                                        oprodRelation.TextId = oproductText.ProductTextId

                                    End If

                                End If

                            Next

                        End If

                    End If

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same pattern as keywords: related customers are cloned only into a copy with none, and False
    ''' is returned as soon as AddNew yields Nothing.
    ''' </summary>
    Private Function CopyRelatedCustomers(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oProdRelatedCustomers As IProductRelatedCustomer = Nothing
        Dim oSourcePoductRelatedCustomers As IProductRelatedCustomer

        If oCopiedProduct.RelatedCustomers.Count = 0 Then

            For Each oSourcePoductRelatedCustomers In SourceProduct.RelatedCustomers

                oProdRelatedCustomers = oCopiedProduct.RelatedCustomers.AddNew()
                If oProdRelatedCustomers Is Nothing Then

                    Return False

                Else

                    CloneProductInfo(oSourcePoductRelatedCustomers, oProdRelatedCustomers)

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Same pattern for related roles: cloned only into a copy with none, with False when AddNew
    ''' yields Nothing.
    ''' </summary>
    Private Function CopyRelatedRoles(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct) As Boolean

        Dim oProdRelatedRoles As IProductRelatedRole = Nothing
        Dim oSourcePoductRelatedRoles As IProductRelatedRole

        If oCopiedProduct.RelatedRoles.Count = 0 Then

            For Each oSourcePoductRelatedRoles In SourceProduct.RelatedRoles

                oProdRelatedRoles = oCopiedProduct.RelatedRoles.AddNew()
                If oProdRelatedRoles Is Nothing Then

                    Return False

                Else

                    CloneProductInfo(oSourcePoductRelatedRoles, oProdRelatedRoles)

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies related links into a copy that has none. The subsystem code set by AddNew is kept
    ''' aside and restored when the cloned link has no subsystem code.
    ''' </summary>
    Private Function CopyRelatedLinks(ByVal oCopiedProduct As IProduct, ByVal sourceProduct As IProduct) As Boolean

        Dim oProductLink As IProductRelatedLink = Nothing
        Dim oSourceProductLink As IProductRelatedLink
        Dim link As String

        If oCopiedProduct.ProductRelatedLinks.Count = 0 Then

            For Each oSourceProductLink In sourceProduct.ProductRelatedLinks

                oProductLink = oCopiedProduct.ProductRelatedLinks.AddNew()
                If oProductLink Is Nothing Then

                    Return False

                Else
                    link = oProductLink.Subsystem.Code
                    CloneProductInfo(oSourceProductLink, oProductLink)
                    'Related Link may not be in the same subsystem.
                    If String.IsNullOrEmpty(oProductLink.Subsystem.Code) Then oProductLink.Subsystem.Code = link

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' Copies related file records into a copy that has none and marks each clone as not requiring
    ''' an upload. A failed AddNew returns False.
    ''' </summary>
    Private Function CopyRelatedFiles(ByVal oCopiedProduct As IProduct, ByVal sourceProduct As IProduct) As Boolean

        Dim oProdRelatedFiles As IProductFile = Nothing
        Dim oSourcePoductRelatedFiles As IProductFile

        If oCopiedProduct.Files.Count = 0 Then

            For Each oSourcePoductRelatedFiles In sourceProduct.Files

                oProdRelatedFiles = oCopiedProduct.Files.AddNew()
                If oProdRelatedFiles Is Nothing Then

                    Return False

                Else

                    CloneProductInfo(oSourcePoductRelatedFiles, oProdRelatedFiles)

                    oProdRelatedFiles.IsFileUploadRequired = False

                End If

            Next

        End If

        Return True

    End Function

    ''' <summary>
    ''' This function is called by all the copy functions, performs the actual
    ''' cloning operation based on the flags which are passed.
    ''' </summary>
    ''' <param name="SourceProduct"></param>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CopyProductProcess(ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs) As Integer

        ' The new product's ID is read right after CloneGenericProduct and returned unless a later
        ' step fails. In that case -1 is returned and the remaining steps do not run, while the
        ' new product stays in this collection.
        Dim nRtn As Integer = -1

        Dim oCopiedProduct As IProduct

        oCopiedProduct = CloneGenericProduct(SourceProduct, args)
        nRtn = oCopiedProduct.ProductId

        ' Subsystem detail comes first because later steps read it, such as the meeting or
        ' exhibition start dates used when rate structures are re-dated.
        CopyProductProcessSubsystemSpecific(oCopiedProduct, SourceProduct, args)

        If args.CopyRatesAndPrices Then

            CopyProductProcessRatesAndPrices(oCopiedProduct, _
                                             SourceProduct, args)

        End If

        ' Only active components are copied.
        If args.CopyComponents Then

            For Each oComponent As IProductComponent In SourceProduct.Components
                If oComponent.ActiveFlag Then
                    CloneProductInfo(oComponent, oCopiedProduct.Components)
                End If
            Next

        End If

        If args.CopyEbusinessControls Then

            ' The web control is copied before the web texts. The text step calls
            ' CopyProductWebControl again, which then finds the control in place and changes
            ' nothing.
            If Not CopyProductWebControl(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

        End If

        If args.CopyWebTextinformation Then

            If Not CopyProductProcessCopyTextInformation(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

        End If

        ' System accounts are always processed; args decides whether they are copied from the
        ' source or the copy's defaults are adjusted.
        CopyProductProcessDefaultSystemAccounts(oCopiedProduct, _
                                                SourceProduct, args)

        If args.CopyRevenueAccts Then

            ' Revenue masking failures end the copy with -1, and the steps after it do not run.
            If Not CopyProductProcessRevenueAccounts(oCopiedProduct, SourceProduct, args) Then

                Return -1

            End If

        End If

        If args.CopyCategoriesAndKeywords Then

            ' Categories are copied before keywords; a failure in either ends the copy with -1.
            If Not CopyCategoryAndSubCategories(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

            If Not CopyKeyWords(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

        End If

        If args.CopyRelationships Then

            ' Relationship copying covers relations, files, roles and related customers in that
            ' order, and any failure ends the copy with -1.
            If Not CopyProductRelationships(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

            If Not CopyRelatedFiles(oCopiedProduct, SourceProduct) Then

                Return -1

            End If


            If Not CopyRelatedRoles(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

            If Not CopyRelatedCustomers(oCopiedProduct, SourceProduct) Then

                Return -1

            End If

        End If

        If args.CopyPaymentSchedules Then

            ' Payment schedule copying only applies to exhibition sources and never fails the
            ' copy.
            CopyPaymentSchedules(oCopiedProduct, SourceProduct, args)

        End If

        If args.CopyQuestionnaire Then

            CopyQuestionnaire(oCopiedProduct, SourceProduct)

        End If

        ' Images run last, after the web control steps above, since online store image names are
        ' written onto the copy's web control.
        If args.CopyRotatingImages Then

            CopyRotatingImages(oCopiedProduct, SourceProduct)

        End If

        If args.CopyImages Then

            CopyOnlineStoreImages(oCopiedProduct, SourceProduct)

        End If


        Return nRtn

    End Function

    ''' <summary>
    ''' CopyProductProcess helper, called by the general copy function to clone the basic data common to all subsystems
    ''' </summary>
    ''' <param name="sourceProduct">The product to be copied</param>
    ''' <param name="args">Arguments collection to control the copy behavior</param>
    ''' <returns>IProduct</returns>
    ''' <remarks></remarks>
    Private Function CloneGenericProduct(ByVal SourceProduct As IProduct, ByVal args As ProductCopyArgs) As IProduct

        ' Adds a product to this collection, then copies every column of the source row onto it
        ' except the product key, the modification audit columns and the subsystem. It then sets
        ' the copy's identity, parent, class, dates, names and status from args.
        Dim oClonedProduct As IProduct

        oClonedProduct = AddNew()

        With SourceProduct.SourceRow

            For Each oColumn As DataColumn In .Table.Columns

                Dim nameUpperCase As String = ((oColumn.ColumnName).ToUpper)

                Select Case nameUpperCase

                    Case "PRODUCT_ID"

                        ' Do Nothing

                    Case "MODOPER"

                        'Nothing todo 

                    Case "MODDATE"

                        'Nothing todo 

                    Case "SUBSYSTEM"

                        'Nothing todo 

                    Case "ADDOPER"

                        ' The add operator comes from the source's AddModOperatorAlias, the add
                        ' date is today's server date, and the concurrency counter restarts at 0.
                        oClonedProduct.SourceRow.Item(nameUpperCase) = SourceProduct.AddModOperatorAlias

                    Case "ADDDATE"

                        oClonedProduct.SourceRow.Item(nameUpperCase) = [Global].App.ServerDateTime.Date

                    Case "CONCURRENCY_ID"

                        oClonedProduct.SourceRow.Item(nameUpperCase) = 0

                    Case Else

                        oClonedProduct.SourceRow.Item(nameUpperCase) = .Item(nameUpperCase)

                End Select

            Next

        End With

        With oClonedProduct

            ' Setting IsProductBeingCopied first marks the product as a copy before the property
            ' assignments below run.
            .IsProductBeingCopied = True
            .OrganizationId = BusinessContext.OrgId
            .OrganizationUnitId = BusinessContext.OrgUnitId
            .Subsystem = .Subsystem.List(SourceProduct.SubsystemString).ToCodeObject
            ' P and U are written as raw codes; any other type is looked up in the type code list.
            If args.ProductTypeCodeNew = "P" Then
                .ProductTypeCode.Code = "P"
            Else
                If args.ProductTypeCodeNew = "U" Then
                    .ProductTypeCode.Code = "U"
                Else
                    .ProductTypeCode = .ProductTypeCode.List(args.ProductTypeCodeNew).ToCodeObject
                End If
            End If

            ' Parent, code, class and available date come from args. Later steps compare against
            ' AvailableDate to decide which dated rows are copied.
            .ParentProduct = args.ParentProductNew
            .ProductCode = args.ProductCodeNew
            .ProductClassCode = .ProductClassCode.List(args.ProductClassCodeNew).ToCodeObject
            .AvailableDate = args.AvailableDateNew

            ' The source master flag is assigned for all non-meeting products and for meeting
            ' children whose type is not M, COURSE or EXAMPROCT; in all other cases this
            ' assignment is skipped.
            If (Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "MTG") AndAlso
                    Not Utilities.StringsEqual(args.ParentProductNew.ToLower, args.ProductCodeNew.ToLower) AndAlso
                    Not Utilities.StringInArr(SourceProduct.ProductTypeCodeString, "M", "COURSE", "EXAMPROCT")) OrElse
               Not Utilities.StringsEqual(SourceProduct.SubsystemString.ToUpper(), "MTG") Then
                'TQA-3223 If copying a Master Parent meeting MasterProductFlag shoud be no and leave it set to that.
                'Program on coping master product program looses master product flag making the meeting not searchable.
                .MasterProductFlag = SourceProduct.MasterProductFlag

            End If

            ' Booth inventory copies keep the source's names. Others take the new name and derive
            ' the short name from the invoice description.
            If args.CopyBoothInventory Then
                .LongName = SourceProduct.LongName
                .ShortName = SourceProduct.ShortName
            Else
                .LongName = args.ProductNameTo
                'User commended in defect 33874-When X-booth and Booth are copied, program should maps the X-booth ToName to both Long name
                'and Short name when copying the X-booth and Booth.
                'Modeling the behavior similar to Copy Meeting Product 
                'If invoice description length is less than 50 set invoice desc in short name else take the first 50 characters of product description text
                If (args.ProdDescNew.Length > 50) Then
                    ' A 60-character description keeps its first 50 characters; one of 50
                    ' characters or fewer is used whole.
                    .ShortName = args.ProdDescNew.Substring(0, 50)
                Else
                    .ShortName = args.ProdDescNew
                End If

            End If
            ' The copy starts active as of today, with no expiration, no sales history and
            ' ValidFlag False.
            .ProductStatusDate = [Global].App.ServerDateTime.Date
            .ProductStatusCode = .ProductStatusCode.List("A").ToCodeObject
            .ExpirationDate = Nothing
            .LastSoldDate = Nothing
            .CumSoldQuantity = 0
            .YtdSoldQuantity = 0
            .ValidFlag = False
            .IsDonationFlag = args.IsDonationFlag

        End With

        Return oClonedProduct

    End Function

    ''' <summary>
    ''' Clones an object using the column names found n the source DataRow, for instances when the source and target arent
    ''' exactly the same type (e.g. when cloning across sub-systems)
    ''' </summary>
    ''' <param name="sourceProduct"></param>
    ''' <param name="targetProduct"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CloneProductInfo(ByVal sourceProduct As IBusinessObject, ByVal targetProduct As IBusinessObjectCollection) As IBusinessObject

        ' Adds a new object to the target collection and copies each source row column into it by
        ' name. Product and child key columns, modification audit and the fulfil and mail dates
        ' are skipped. Names are upper-cased before lookup, so the target row needs a column of
        ' the same name for every column that is not skipped.
        Dim CopiedProductObject As IBusinessObject

        CopiedProductObject = targetProduct.AddNew

        With sourceProduct.SourceRow

            For Each oColumn As DataColumn In .Table.Columns

                Dim oColumnUp As String = ((oColumn.ColumnName).ToUpper)

                'VDP-3283
                If .Table.TableName.ToUpper() = "APP_PRODUCT_QUESTION" Then

                    ' Question rows skip ACTIVE_FLAG; rows of other tables copy it normally.
                    If oColumn.ColumnName.ToUpper() = "ACTIVE_FLAG" Then

                        'VDP-3283,Fix: Avoid cloning of ACTIVE_FLAG column in  APP_PRODUCT_QUESTION table
                        'ACTIVE_FLAG column value default to "Y" when product is saved, hence cleared off for copied object.
                        Continue For

                    End If

                End If

                Select Case oColumnUp
                    ' Skipped key columns keep the values the new row received from AddNew.
                    Case "PRODUCT_ID" : 'Do Nothing
                    Case "MODOPER" : 'Nothing todo 
                    Case "MODDATE" : 'Nothing todo 
                    Case "PRODUCT_TEXT_ID" : 'Nothing todo 
                    Case "MTG_REQUIREMENT_ACTUAL_ID" : 'Nothing todo 
                    Case "MTG_REQUIREMENT_INVENTORY_ID" : 'Nothing todo 
                    Case "XBT_PRODUCT_BOOTH_ID" : 'Nothing todo 
                    Case "FULFILL_DATE" : 'Reset in caller. 
                    Case "MAIL_DATE" : 'Reset in caller. 
                    Case "APP_PRODUCT_QUESTION_ID" : 'Nothing todo
                    Case "ADDOPER"
                        ' Audit columns are reset rather than copied: add operator from the
                        ' source's AddModOperatorAlias, today's server date, and concurrency 0.
                        CopiedProductObject.SourceRow.Item(oColumnUp) = sourceProduct.AddModOperatorAlias

                    Case "ADDDATE"
                        CopiedProductObject.SourceRow.Item(oColumnUp) = [Global].App.ServerDateTime.Date

                    Case "CONCURRENCY_ID"
                        CopiedProductObject.SourceRow.Item(oColumnUp) = 0

                    Case Else
                        CopiedProductObject.SourceRow.Item(oColumnUp) = .Item(oColumnUp)

                End Select

            Next

        End With

        Return CopiedProductObject

    End Function

    ''' <summary>
    ''' Copies the source row's columns into an existing object by name, for detail records that
    ''' already exist on the copy. It skips keys, audit columns, restricted quantity columns, image
    ''' file names, category, keyword and text IDs, and the fulfillment type code; callers set those
    ''' on their own where needed.
    ''' </summary>
    Private Function CloneProductInfo(ByVal SourceProductObject As IBusinessObject, ByVal CopiedProductObject As IBusinessObject) As IBusinessObject

        With SourceProductObject.SourceRow

            For Each oColumn As DataColumn In .Table.Columns

                Dim oColumnUp As String = ((oColumn.ColumnName).ToUpper)

                Select Case oColumnUp
                    Case "PRODUCT_ID"
                        'Do Nothing
                    Case "MODOPER"
                        'Nothing todo 
                    Case "MODDATE"
                        'Nothing todo 
                    Case "FULFILLMENT_TYPE_CODE"
                        'This is assigned before calling staright copy from high level function CopyProductProcessSubscription.
                        'so do not overrided in base or generated class.
                        'Nothing todo 
                    Case "RESTRICTED_SALE_QTY" 'TQA-2933
                        ' restricted quantity fields should not be copied 
                        ' Nothing todo
                    Case "RESTRICTED_SOLD_QTY"
                        ' Nothing todo
                    Case "RESTRICTED_REMAINING_FOR_SALE_QTY"
                        ' Nothing todo
                    Case "SMALL_IMAGE_FILE_NAME" 'TQA-II-581
                        ' Small Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "LARGE_IMAGE_FILE_NAME"
                        'Large Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "ALT1_LARGE_IMAGE_FILE_NAME"
                        'Alt1 Large Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "ALT1_SMALL_IMAGE_FILE_NAME"
                        'Alt1 Small Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "ALT2_LARGE_IMAGE_FILE_NAME"
                        'Alt2 Large Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "ALT2_SMALL_IMAGE_FILE_NAME"
                        'Alt2 Small Image Flie Name should not be copied. Product ID is part of the file Name and so it would be wrong to copy it
                        ' Nothing todo
                    Case "PRODUCT_CATEGORY_ID"
                        ' Category ID should not be copied.
                        ' Nothing todo
                    Case "PRODUCT_KEYWORD_ID"
                        ' Keyword ID should not be copied.
                        ' Nothing todo
                    Case "PRODUCT_TEXT_ID"
                        ' TextId coming from API, so no need to set Text id  from the to be copied product.
                        ' Nothing todo
                    Case "ADDOPER"
                        ' Audit columns are reset here exactly as in the collection overload.
                        CopiedProductObject.SourceRow.Item(oColumnUp) = SourceProductObject.AddModOperatorAlias
                    Case "ADDDATE"
                        CopiedProductObject.SourceRow.Item(oColumnUp) = [Global].App.ServerDateTime.Date
                    Case "CONCURRENCY_ID"
                        CopiedProductObject.SourceRow.Item(oColumnUp) = 0
                    Case Else
                        CopiedProductObject.SourceRow.Item(oColumnUp) = .Item(oColumnUp)
                End Select


            Next

        End With

        Return CopiedProductObject

    End Function

    ''' <summary>
    ''' Adds a new object and copies values through the schema's value properties rather than row
    ''' columns. Excluded names are matched against upper-cased property names and are not trimmed,
    ''' so entries must be upper case with no spaces, as in ACTIVEFLAG,MEMBERSHIPRATESUBSCRIPTIONID.
    ''' PRODUCTID, CHANGEDBY and CHANGEDON are always excluded.
    ''' </summary>
    Private Function CloneProductInfo(ByVal SourceProductObject As IBusinessObject, ByVal CopiedProductObject As IBusinessObjectCollection, ByVal NotToCopyProperties As String) As IBusinessObject

        Dim oCopiedProductObject As IBusinessObject
        oCopiedProductObject = CopiedProductObject.AddNew
        Dim oNotToCopyPropertyList As New ArrayList

        For Each oNotToCopyProperty As String In NotToCopyProperties.Split(","c)

            oNotToCopyPropertyList.Add(oNotToCopyProperty)

        Next

        'Add all properties to exclude in the cloning.

        oNotToCopyPropertyList.Add("PRODUCTID")
        oNotToCopyPropertyList.Add("CHANGEDBY")
        oNotToCopyPropertyList.Add("CHANGEDON")

        With SourceProductObject.Schema
            Dim oPropertyInfo As PropertyInfo
            Dim oPropertyname As String
            For Each oPropertyInfo In .ValueProperties

                oPropertyname = oPropertyInfo.Name
                Select Case oPropertyname.ToUpper
                    Case "ADDEDBY"
                        ' AddedBy, AddedOn and ConcurrencyId are reset as in the other overloads,
                        ' even if named in the exclusion list.
                        oCopiedProductObject.SetPropertyValue(oPropertyInfo, SourceProductObject.AddModOperatorAlias)
                    Case "ADDEDON"
                        oCopiedProductObject.SetPropertyValue(oPropertyInfo, [Global].App.ServerDateTime.Date)
                    Case "CONCURRENCYID"
                        oCopiedProductObject.SetPropertyValue(oPropertyInfo, 0)
                    Case Else
                        If Not oNotToCopyPropertyList.Contains(oPropertyname.ToUpper) Then
                            oCopiedProductObject.SetPropertyValue(oPropertyInfo, SourceProductObject.GetPropertyValue(oPropertyname))
                        End If
                End Select

            Next
        End With

        Return oCopiedProductObject

    End Function

    ''' <summary>
    ''' Overlays a GL account mask onto an account, one character at a time. A question mark or the
    ''' separator in the mask keeps the account's character; any other mask character replaces it.
    ''' With separator -, mask ??-5?? turns 10-100 into 10-500. An empty account returns an empty
    ''' string.
    ''' </summary>
    Private Function BuildAccountbyMask(ByVal AccountMask As String, ByVal Account As String, ByVal AccountSeparator As String) As String

        Dim BuildAccount() As Char
        Dim AccountMaskArray() As Char
        Dim i As Integer
        Dim sReturnAccount As String = String.Empty
        Dim strAccount As StringBuilder
        Dim j As Integer = 0
        Dim iPosTemp As Integer = 0

        strAccount = New StringBuilder

        If Account.Length > 0 Then


            AccountMaskArray = AccountMask.ToCharArray
            BuildAccount = Account.ToCharArray

            For i = 0 To (AccountMaskArray.Length - 1)

                ' The separator is compared as a string with a single mask character, so it only
                ' matches a one-character separator.
                If Not String.Equals(AccountMaskArray(i).ToString, "?") _
                    AndAlso Not String.Equals(AccountMaskArray(i).ToString(), AccountSeparator) Then

                    BuildAccount(i) = AccountMaskArray(i)

                End If

            Next

            ' Characters past the end of the mask keep their original account values.
            For j = 0 To (BuildAccount.Length - 1)

                strAccount.Append(BuildAccount(j).ToString)

            Next

            sReturnAccount = strAccount.ToString

        End If

        Return sReturnAccount

    End Function

    ''' <summary>
    ''' Masks the thirteen system GL accounts of oAccount and writes them back only if every
    ''' non-empty result matches Expression. Any mismatch returns False with no account changed. On
    ''' success all thirteen values are set through schema properties named by the collection keys,
    ''' so each key must equal a property name in the account schema.
    ''' </summary>
    Private Function CheckAccount(ByVal Expression As String, ByRef oAccount As IProductAccount, ByVal AccountMask As String, ByVal Seperator As String) As Boolean

        Dim nvcMask As New Specialized.NameValueCollection
        Dim i As Integer

        nvcMask.Add("ARAccount", BuildAccountbyMask(AccountMask, oAccount.ARAccountString, Seperator))
        nvcMask.Add("PPLAccount", BuildAccountbyMask(AccountMask, oAccount.PplAccountString, Seperator))
        nvcMask.Add("WriteOffAccount", BuildAccountbyMask(AccountMask, oAccount.WriteOffAccountString, Seperator))
        nvcMask.Add("CancellationAccount", BuildAccountbyMask(AccountMask, oAccount.CancellationAccountString, Seperator))
        nvcMask.Add("DiscountAccount", BuildAccountbyMask(AccountMask, oAccount.DiscountAccountString, Seperator))
        nvcMask.Add("DeferredDiscountAccount", BuildAccountbyMask(AccountMask, oAccount.DeferredDiscountAccountString, Seperator))
        nvcMask.Add("AgencyDiscAccount", BuildAccountbyMask(AccountMask, oAccount.AgencyDiscAccountString, Seperator))
        nvcMask.Add("AgencyDeferredDiscAccount", BuildAccountbyMask(AccountMask, oAccount.AgencyDeferredDiscAccountString, Seperator))
        nvcMask.Add("DeferredShippingAccount", BuildAccountbyMask(AccountMask, oAccount.DeferredShippingAccountString, Seperator))
        nvcMask.Add("TradeForServicesAccount", BuildAccountbyMask(AccountMask, oAccount.TradeForServicesAccountString, Seperator))
        nvcMask.Add("SpaceCreditAccount", BuildAccountbyMask(AccountMask, oAccount.SpaceCreditAccountString, Seperator))
        nvcMask.Add("InKindExpenseAccount", BuildAccountbyMask(AccountMask, oAccount.InKindExpenseAccountString, Seperator))
        nvcMask.Add("FundRaisingAssetAccount", BuildAccountbyMask(AccountMask, oAccount.FundRaisingAssetAccountString, Seperator))

        For i = 0 To nvcMask.Count - 1

            With oAccount

                ' Empty results come from empty accounts and are not tested, so a blank account
                ' stays blank.
                If nvcMask(i).ToString.Length > 0 Then

                    If Not Text.RegularExpressions.Regex.IsMatch(nvcMask(i), Expression) Then

                        Return False

                    End If

                End If

            End With
        Next

        For i = 0 To nvcMask.Count - 1

            With oAccount

                ' Written back only after every value has passed, so the account is never left
                ' partly masked.
                CType(oAccount, Core.IBusinessObject).SetPropertyValue(CType(CType(oAccount, Core.IBusinessObject).Schema, Core.IPropertyInfoList).Item(CType(nvcMask.GetKey(i), String)), CType(nvcMask(i), Object))

            End With

        Next

        Return True

    End Function

    ''' <summary>
    ''' Removes every object from the collection, from the last index to the first, so each
    ''' remaining index stays valid as the count shrinks. An empty collection is left untouched.
    ''' </summary>
    Public Sub RemoveAllObjects(ByVal oCollection As IBusinessObjectCollection)

        If oCollection.Count > 0 Then
            For nIndex As Int32 = oCollection.Count - 1 To 0 Step -1
                oCollection.RemoveAt(nIndex)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sorts the accounts by begin date, latest first, and sets the recognition method from args on
    ''' the latest account only. SPECDATE also sets the recognition date; other methods clear it.
    ''' Nothing changes when args has no method or there are no accounts, and the collection keeps
    ''' the new descending order.
    ''' </summary>
    Private Function SetRevenueRecognition(ByRef oProductAccounts As IProductAccounts, ByVal args As ProductCopyArgs) As Boolean


        Dim oBusinessObject As IBusinessObject

        If Not String.IsNullOrEmpty(args.RecognitionMethodCodeNew) _
            AndAlso oProductAccounts.Count > 0 Then

            oProductAccounts.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)

            oBusinessObject = oProductAccounts(0)

            With oProductAccounts

                .Item(0).RevenueRecogMethodCode.Code = args.RecognitionMethodCodeNew
                If oProductAccounts.Item(0).RevenueRecogMethodCode.Code = "SPECDATE" Then
                    oProductAccounts.Item(0).RevenueRecogDate = args.RecognitionDateNew
                Else
                    oProductAccounts.Item(0).RevenueRecogDate = Nothing
                End If

            End With

            oBusinessObject = Nothing

        End If

    End Function

    ''' <summary>
    ''' Sorts the collection ascending by the named date property and sets that property of the
    ''' first object to oAvailableDate, whether it was earlier or later. With begin dates of day 12
    ''' and day 20 and an available date of day 10, the day 12 row becomes day 10. The collection
    ''' keeps the new order.
    ''' </summary>
    Private Function SetMinDate(ByRef oObjectCollection As IBusinessObjectCollection, ByVal oPropertyName As String, ByVal oAvailableDate As Date) As Boolean

        Dim oBusinessObject As IBusinessObject

        If oObjectCollection.Count > 0 Then

            oObjectCollection.Sort((oPropertyName), System.ComponentModel.ListSortDirection.Ascending)

            oBusinessObject = oObjectCollection.Item(0)

            oBusinessObject.SetPropertyValue(CType(oBusinessObject.Schema, Core.IPropertyInfoList).Item(oPropertyName), oAvailableDate)

            oBusinessObject = Nothing

        End If

    End Function

    ''' <summary>
    ''' Re-dates copied meeting or exhibition prices in three passes: assign new begin dates, make
    ''' them unique, then end each price the day before the next begins. oPricing is the source list
    ''' and oObjectCollection the copy; after the copy is sorted by begin date, they are paired by
    ''' index.
    ''' </summary>
    Private Sub SetRateStructurePricingDate(ByVal oCopiedProduct As IProduct, ByVal SourceProduct As IProduct, ByVal oPricing As IProductPricingList, ByVal oObjectCollection As IBusinessObjectCollection)

        Dim bDateHasOnChangeRule As Boolean
        Dim dtDateCalculated As Date
        Dim dtPreviousPriceBeginDate As Date
        Dim dtPreviousPriceBeginDateCalculated As Date


        If oObjectCollection.Count > 0 Then

            bDateHasOnChangeRule = False

            'TQA-64,starting date of each rate should be calculated dynamically
            'first rate should be same as the product available date and all other rate should be relative of this date        
            oObjectCollection.Sort("PriceBeginDate", System.ComponentModel.ListSortDirection.Ascending)
            Dim i As Int32

            For i = 0 To oObjectCollection.Count - 1
                If i = 0 Then

                    ' The first price keeps its day offset from the available date. Source
                    ' available on day 1 with a first price on day 3, and a copy available on day
                    ' 101, gives day 103.
                    dtPreviousPriceBeginDate = oPricing(i).PriceBeginDate
                    'new beginning date of first rate is equals to the cloned product available date + difference in days between original first rate start date and available date.
                    dtDateCalculated = oCopiedProduct.AvailableDate.AddDays(DateDiff(DateInterval.Day, SourceProduct.AvailableDate.Date, oPricing(i).PriceBeginDate.Date))
                    dtPreviousPriceBeginDateCalculated = dtDateCalculated
                    oObjectCollection(i).SetPropertyValue(CType(oObjectCollection(i).Schema, Core.IPropertyInfoList).Item("PriceBeginDate"), dtDateCalculated)
                Else
                    'Start date of remaining rateds is calculated relative to the start date of previous rate
                    'dtPreviousPriceBeginDateCalculated is  assigned dtDateCalculated ,so that it represents the copied product rate being assigned.
                    'TQA-2267- Rate Structure dates copied should be relative to the session start date instead of product available date 
                    If SourceProduct.SubsystemString = "MTG" Then
                        ' Later prices keep their day offset from the meeting start. A source
                        ' meeting starting day 50 with a price on day 40, and a copy starting day
                        ' 150, gives day 140. Non-meeting prices use the exhibition start instead.
                        dtDateCalculated = oCopiedProduct.MeetingStartDate.AddDays(DateDiff(DateInterval.Day, SourceProduct.MeetingStartDate.Date, oPricing(i).PriceBeginDate.Date))
                    Else
                        dtDateCalculated = oCopiedProduct.ExhibitionProduct.StartDate.AddDays(DateDiff(DateInterval.Day, SourceProduct.ExhibitionProduct.StartDate.Date, oPricing(i).PriceBeginDate.Date))
                    End If

                    ' When that lands before the copy's available date, the price keeps its gap
                    ' from the previous source price instead. If day 140 is before an available
                    ' date of day 145, and the previous source price on day 35 was mapped to day
                    ' 146, this price becomes day 151.
                    If dtDateCalculated.Date < oCopiedProduct.AvailableDate.Date Then
                        ' if copied product date is less than the available date, use the same date difference existing between original pricing date
                        dtDateCalculated = dtPreviousPriceBeginDateCalculated.AddDays(DateDiff(DateInterval.Day, dtPreviousPriceBeginDate.Date, oPricing(i).PriceBeginDate.Date))
                    End If
                    dtPreviousPriceBeginDate = oPricing(i).PriceBeginDate
                    dtPreviousPriceBeginDateCalculated = dtDateCalculated
                    ' Later prices are stored as date only, dropping any time part from the
                    ' meeting or exhibition start.
                    oObjectCollection(i).SetPropertyValue(CType(oObjectCollection(i).Schema, Core.IPropertyInfoList).Item("PriceBeginDate"), dtDateCalculated.Date)
                End If
            Next


            ' Re-sorting puts the computed dates in order before duplicates are resolved.
            oObjectCollection.Sort("PriceBeginDate", System.ComponentModel.ListSortDirection.Ascending)

            dtPreviousPriceBeginDate = Nothing
            dtDateCalculated = Nothing
            bDateHasOnChangeRule = False
            ' This is to make sure all begin dates are unique, to avoid a duplicate validation rule
            For j As Int32 = 0 To oObjectCollection.Count - 1

                ' Runs of equal begin dates are spread onto consecutive days. Three prices on day
                ' 5 become days 5, 6 and 7: each match moves by one day along with the equal rows
                ' after it, and the next pass compares again.
                If bDateHasOnChangeRule Then

                    dtPreviousPriceBeginDate = CType(oObjectCollection(j - 1).GetPropertyValue("PriceBeginDate"), Date)
                    dtDateCalculated = CType(oObjectCollection(j).GetPropertyValue("PriceBeginDate"), Date)
                    ' When there are 2 records with the same pricing beginning date
                    ' add 1 day to the beginning date to avoid duplicate errors
                    If dtDateCalculated.Date = dtPreviousPriceBeginDate.Date Then

                        oObjectCollection(j).SetPropertyValue(CType(oObjectCollection(j).Schema, Core.IPropertyInfoList).Item("PriceBeginDate"), dtDateCalculated.AddDays(1))

                        ' After updating the price beginning date that has the same beginning date check if it is updating the next record
                        ' if it is updating the next record then add 1 day more, due to the recursive calling of this function
                        For l As Int32 = 0 To oObjectCollection.Count - 1
                            If l > j Then

                                If Not dtDateCalculated = oObjectCollection(l).GetPropertyValue("PriceBeginDate") Then
                                    Exit For
                                End If

                                oObjectCollection(l).SetPropertyValue(CType(oObjectCollection(l).Schema, Core.IPropertyInfoList).Item("PriceBeginDate"), dtDateCalculated.AddDays(1))

                            End If
                        Next

                    End If

                End If

                bDateHasOnChangeRule = True


            Next

            dtDateCalculated = Nothing
            bDateHasOnChangeRule = False

            For i = 0 To oObjectCollection.Count - 1

                If bDateHasOnChangeRule Then

                    dtDateCalculated = oObjectCollection(i).GetPropertyValue("PriceBeginDate")
                    ' Each price ends one day before the next one begins.
                    oObjectCollection(i - 1).SetPropertyValue(CType(oObjectCollection(i - 1).Schema, Core.IPropertyInfoList).Item("PriceEndDate"), dtDateCalculated.AddDays(-1))

                End If

                bDateHasOnChangeRule = True

                If i = (oObjectCollection.Count) - 1 Then

                    ' The last price gets Date.MinValue, the same value VB gives a Date set to
                    ' Nothing.
                    oObjectCollection(i).SetPropertyValue(CType(oObjectCollection(i).Schema, Core.IPropertyInfoList).Item("PriceEndDate"), Date.MinValue)

                End If


            Next

        End If

    End Sub


    ''' <summary>
    ''' Shifts the first copied cancel fee's begin and end dates so each keeps its day offset from
    ''' the available date. The offset is measured against the original available date and applied
    ''' to the copied one. A date left as Nothing on the original fee is not changed.
    ''' </summary>
    Private Function AvailableCancellationDateDiff(ByRef oCopiedCancelFees As IProductCancelFees, _
                                   ByVal oOriginalCancelFee As IProductCancelFee, _
                                   ByVal oCopiedAvailableDate As Date, _
                                   ByVal oOriginalAvailableDate As Date) As Boolean

        If oCopiedCancelFees.Count > 0 Then

            Dim dtOriginalDateDiff As Double

            With oCopiedCancelFees(0)

                If oOriginalCancelFee.EffectiveBeginDate <> Nothing Then

                    dtOriginalDateDiff = DateDiff(DateInterval.Day, oOriginalAvailableDate, oOriginalCancelFee.EffectiveBeginDate)
                    .EffectiveBeginDate = oCopiedAvailableDate.AddDays(dtOriginalDateDiff)

                End If

                If oOriginalCancelFee.EffectiveEndDate <> Nothing Then

                    dtOriginalDateDiff = DateDiff(DateInterval.Day, oOriginalAvailableDate, oOriginalCancelFee.EffectiveEndDate)
                    .EffectiveEndDate = oCopiedAvailableDate.AddDays(dtOriginalDateDiff)

                End If

            End With

        End If

    End Function

    ''' <summary>
    ''' A product counts as a parent when its product code equals its parent product code; otherwise
    ''' the function ends without a Return and yields False.
    ''' </summary>
    Private Function IsParentProduct(ByVal oProduct As IProduct) As Boolean

        With oProduct

            ''TQA-103 product code cannot be greater than 10 character ,cannot post parent product code to db which already exists
            ' One method to assign a unique id is to assign the parent product code to itself, 
            ''if the parent and product codes match then this is a parent product
            'Product codes can be more than 10 characters. Therefore cannot assign product
            'code to itself if more than 10 characters.  This will be parent meeting code...

            If Utilities.StringsEqual(.ProductCode, .ParentProduct) Then
                Return True
            End If

        End With

    End Function


    ''' <summary>
    ''' Walks the collection's validation issues from last to first and removes each
    ''' SessionIsOutsideMeetingDatesIssue, leaving all other issues in place.
    ''' </summary>
    Private Sub RespondToIssues()

        Dim i As Int32
        'TQa-4437 Registration should be able to add asession even if the "SessionIsOutsideMeetingDatesIssue" issue
        i = MyBase.ValidationIssues.Count

        While i > 0
            i -= 1
            ' The count check before each read keeps the index inside the list if it has shrunk
            ' since the count was taken.
            If ValidationIssues.Count > i Then

                Dim id As Validation.IIssue = ValidationIssues(i)

                If TypeOf id Is MeetingInfo.SessionIsOutsideMeetingDatesIssue Then
                    ValidationIssues.Remove(id)

                End If

            End If

        End While

    End Sub

#End Region

End Class

End Namespace
