' Extends the generated product business object with price lookups, certification and transcript
' processing, and product validation. GetDefaultPrice, GetMemberPrice and GetCustomerPrice all
' return -1 when no price is found, and they send package products ("P") to GetPackagePrice.
' ScanCRTOrders must run before UpdateCRTOrderDetail: it loads the requirement details and sets
' the upload batch id that UpdateCRTOrderDetail stamps on each matched detail. Validate runs the
' base rules first and then adds the product-specific ones. All problems go into the shared
' ValidationIssues collection, where an issue can stay across calls until the user responds to it.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Utilities
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports Enums = CALNENIX.Enumerations
Imports System.Text

Namespace ProductInfo
  <Serializable()>
  Partial Public Class Product
    Inherits Generated.ProductInfo.Product

    ' private variables to hold lazy loaded properties
    Private _QualifiedDiscounts As Core.IDiscounts
    Private _SubProducts As API.ProductInfo.IProducts
    Private _BadgeProducts As API.ProductInfo.IProducts
    Private _LinkedCoupons As API.OrderInfo.IOrderCouponViewList
    Private _BadgeInfo As API.MeetingInfo.IMeetingBadgeConfigMasters

    ' UploadBatchId and JobId from API Database
    Private _UploadBatchId As String
    Private _JobId As Long
    Private _CertificationCodeList As Core.ICodeList
    ''' <summary>
    ''' Holds the requirement details loaded by ScanCRTOrders. _UploadBatchId is set in the same
    ''' call, but only when at least one detail was found.
    ''' </summary>
    Private _CertificationCustomerRequirementDetails As ICertificationCustomerRequirementDetails = Nothing

    Private _IsBadgeProductsFetched As Boolean
    Private _FillRevenueDistributionGroups As Boolean ' Used for inserting RevenueGroupCode into Session table.
    Private _IsOrderPricingFilled As Boolean

    Private _IsSubsystemAlreadySet As Boolean

    ''' <summary>
    ''' Deserialization constructor used by the .NET serialization pattern that the Serializable
    ''' attribute needs; it passes the stored state to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.new(Container)
    End Sub

    ''' <summary>
    ''' Builds the product from an existing DataRow inside a collection, so the row's original and
    ''' current versions are both available to the validation code below.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Private _OrderMaster As API.OrderInfo.IOrderMaster = Nothing

    Private _IsRateDefinitionRequired As Boolean = True
    Private _IsProductFileDeleteRequired As Boolean = False
    Private maxLengthForProductFiles As Integer = 1
    ''' <summary>
    ''' A VB array declared with an upper bound of maxLengthForProductFiles (1) has two slots,
    ''' indexes 0 and 1.
    ''' </summary>
    Private fileNameToDelete(maxLengthForProductFiles) As String

    Private _LocalTextListLong As API.ProductInfo.IProductTextList = Nothing
    Private _LocalTextListShort As API.ProductInfo.IProductTextList = Nothing
    Private _LocalTextListProductDescription As API.ProductInfo.IProductTextList = Nothing
    Private _LocalTextListRelated As API.ProductInfo.IProductTextList = Nothing
    Private _PrimarySearchGroupName As String = String.Empty
    Private _FoodServiceProducts As API.ProductInfo.IProducts

    Private _FoodOptionProducts As API.ProductInfo.IProducts

    Private _CanCreateDigitalVersion As Boolean = False
    Private _CanCreatePrintVersion As Boolean = False
    Private _HasStarRating As Boolean?
    Private _BoothsWithBoothNumber As IExhibitionProductBooths = Nothing
    Private _LocalThankYouTextList As API.ProductInfo.IProductTextList = Nothing

    Private _refreshText As Boolean = False

    Private _IsVantivVerified As Boolean = False
    Private _IsCCBillingDescription As Boolean = False

#Region "Shared Constants"

    Protected Const C_DEFAULT_UNITOFMEASURECODE As String = "EACH"
    Protected Const C_DEFAULT_PRODUCTSTATUSCODE As String = "A"
    Protected Const C_DEFAULT_PRICINGMETHODCODE As String = "PROD"

#End Region

#Region "Variable Declarations"

    Private _QuickInfoPriceRange As String = String.Empty
    Private _QuickInfoAvailability As String = String.Empty
    Private _QuickInfoExtendedDescription As String = String.Empty

#End Region

#Region "Object Variables For Supress Fill Based On Parameter"

    Private _TotalAmount As Decimal = 0
    Private _TotalAdvertiser As Long = 0
    Private _TotalMultiGroupProducts As Integer
    Private _LinkedToMultiGroupInfoText As String

#End Region

    ''' <summary>
    ''' Builds a stored procedure request that uploads transcripts for this product and its parent
    ''' product within the current org and org unit. The three Boolean arguments choose whether all
    ''' sessions are updated and whether attendees and no-shows get transcripts. The created flag is
    ''' always sent as "N". The output parameters are declared but not read here; success is judged
    ''' only by the query result.
    ''' </summary>
    Public Overrides Function CreateTranscripts(UpdateforallSessions As Boolean, TranscriptforAttendees As Boolean, TranscriptforNoShows As Boolean) As Boolean

      Dim storedProcedureRequest As IStoredProcedureRequest = _
        New StoredProcedureRequest("usp_Attendees_Transcripts_Upload")

      With storedProcedureRequest.InvocationParameters
        .Add(New StoredProcedureParameterItem("ip_Parent_Product", ParentProduct, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_PRODUCT_ID", ProductId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_UpdateForAllSessions", UpdateforallSessions, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_Transcript_For_Attendees", TranscriptforAttendees, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_Transcript_For_No_SHOW", TranscriptforNoShows, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_Transcript_Created_Flag", "N", ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_org_id", BusinessContext.OrgId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_org_unit_id", BusinessContext.OrgUnitId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
        .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
      End With

      Dim queryRequest As New QueryRequest(storedProcedureRequest, Nothing)
      ' now run it
      Dim result As IQueryResult = Global.App.Execute(queryRequest)

      ' On failure, every validation message is joined with a newline after each one and stored as
      ' a single issue, so the caller must check ValidationIssues for the reason behind False.
      If Not result.Success Then
        Dim sbError As New StringBuilder()
        For i As Integer = 0 To result.ValidationMessages.Count - 1
          sbError.Append(result.ValidationMessages(i))
          sbError.Append(Environment.NewLine)
        Next

        ValidationIssues.Add(New StoredProcedureExecutionError("Upload_Transcripts", sbError.ToString))
        Return False
      End If
      Return True
    End Function

    ''' <summary>
    ''' For each certification requirement detail, scans the order details for the first one shipped
    ''' to the same master and sub customer. It then copies that order's number, line, date and
    ''' grade onto the detail, marks the detail completed and accepted, and stamps it with the batch
    ''' id from ScanCRTOrders. Details with no matching order are left unchanged. The method returns
    ''' True in every case.
    ''' </summary>
    Public Overrides Function UpdateCRTOrderDetail(IsDateRange As Boolean, StartDate As String, EndDate As String) As Boolean
      Dim builder As New Text.StringBuilder
      Dim oCRTOrderDetails As IOrderDetails = DirectCast(Me.GetCollection(Enums.NamespaceEnum.OrderInfo, "OrderDetails"), IOrderDetails)
      oCRTOrderDetails = GetCRTOrderDetails(ProductId, IsDateRange, StartDate, EndDate)

      For Each certrequirementdetail As ICertificationCustomerRequirementDetail In Me.CertificationCustomerRequirementDetails
        For Each crtorderdetail As IOrderDetail In oCRTOrderDetails
          With certrequirementdetail
            ' Exit For stops at the first match. If customer 100-0 has two qualifying orders, only
            ' the first one in the collection is recorded.
            If .MasterCustomerId = crtorderdetail.ShipMasterCustomerId AndAlso .SubCustomerId = crtorderdetail.ShipSubCustomerId Then
              .OrderNumber = crtorderdetail.OrderNumber
              .OrderLineNumber = crtorderdetail.OrderLineNumber
              .OrderDate = crtorderdetail.OrderDate
              .GradeCode = crtorderdetail.GradeCode
              .CompletedFlag = True
              'CompletedDate should always be MTG End Date for MTG Prod
              If StringsEqual(crtorderdetail.Subsystem, "MTG") Then
                ' Meeting orders are completed on the meeting's end date. Every other subsystem
                ' uses the date the order line status last changed.
                .CompletedDate = Me.MeetingProduct.EndDate
              Else
                .CompletedDate = crtorderdetail.LineStatusDate
              End If
              .AcceptedFlag = True
              .UploadBatchId = _UploadBatchId
              Exit For
            End If
          End With

        Next
      Next
      Return True
    End Function

    ''' <summary>
    ''' Loads the requirement details for the given certification and product, filtered by the
    ''' optional date range and CE credit date. A new upload batch id is fetched only when something
    ''' was found, and the return value tells the caller whether UpdateCRTOrderDetail has any work
    ''' to do.
    ''' </summary>
    Public Overrides Function ScanCRTOrders(IsAllCert As Boolean, CertificationCode As String, IsDateRange As Boolean, StartDate As String, EndDate As String, CECreditDate As String) As Boolean
      _CertificationCustomerRequirementDetails = GetCRTCUSREQDetails(CertificationCode, ProductId, IsDateRange, StartDate, EndDate, CECreditDate)
      If _CertificationCustomerRequirementDetails.Count > 0 Then
        _UploadBatchId = GetUploadBatchID()
        Return True
      Else
        Return False
      End If
    End Function

    ''' <summary>
    ''' Looks up the customer by id pair and, if exactly one matches, asks that customer for its
    ''' best price on this product. A lookup with zero or several matches returns -1 and records an
    ''' InvalidParameterIssue. For example, ids "C1" and 2 give an issue describing "C1-2".
    ''' </summary>
    Public Overrides Function GetCustomerPrice(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
      Dim returnValue As Decimal = -1

      Dim customers As ICustomers = DirectCast(GetCollection(Enums.NamespaceEnum.CustomerInfo, "Customers"), ICustomers)
      Dim badParamKey As String = CALNENIX.API.Base.OrderInfo.InvalidParameterIssue.GetKey(Me)

      ' Fill the customer collection using the passed parameters
      customers.Fill(MasterCustomerId, SubCustomerId)

      ' Check is the collection has only one customer
      If customers.Count = 1 Then

        ' A successful lookup clears any issue left by an earlier failed call, so a stale issue
        ' does not block the object later.
        If ValidationIssues.Contains(badParamKey) Then
          ValidationIssues.Remove(badParamKey)
        End If

        ' Fetch the price for the product
        returnValue = customers(0).GetBestPriceForProduct(Me.ParentProduct, Me.ProductCode, Currency, IsForWeb)
      Else

        ' Add an issue to the container
        ValidationIssues.Add(New CALNENIX.API.Base.OrderInfo.InvalidParameterIssue(Me, String.Concat(MasterCustomerId, "-", SubCustomerId), "GetCustomerPrice"))

        ' Remove the issue again once it has been responded to
        If ValidationIssues.Contains(badParamKey) AndAlso ValidationIssues(badParamKey).Responded Then

          ValidationIssues.Remove(badParamKey)

        End If

      End If

      Return returnValue

    End Function

    ''' <summary>
    ''' Packages are priced through GetPackagePrice with the third argument True, while
    ''' GetMemberPrice passes False. For other products, a given currency selects the pricing row
    ''' valid on today's server date in that currency. Without a currency, the pricing list's own
    ''' default lookup is used. If no pricing row is found, -1 is returned.
    ''' </summary>
    Public Overrides Function GetDefaultPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
      Dim pricing As API.ProductInfo.IProductPricing = Nothing
      Dim returnDecimal As Decimal = -1

      ' get the currency of the current organization
      Dim organizationCurrency As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString

      ' next -- are you a package? If so this gets handled differently.
      If StringsEqual(ProductTypeCodeString, "P") Then

        ' we need to get this package's price.
        returnDecimal = GetPackagePrice(Currency, IsForWeb, True, Nothing)

      Else
        ' Not a package -- so we get your prices -- we call a method to do it -- that way attached adjustments don't need to write the logic to get their prices.
        ' first get the price.
        If Currency IsNot Nothing Then
          pricing = Me.PricingList.GetPrice(Global.App.ServerDateTime.Date, Currency, IsForWeb)
        Else
          pricing = Me.PricingList.GetPrice(IsForWeb)
        End If

        ' Get the price
        If pricing IsNot Nothing Then
          returnDecimal = pricing.Price

        End If

      End If

      ' Return the price
      Return returnDecimal

    End Function

    ''' <summary>
    ''' Same branching as GetDefaultPrice, but for the member price. Packages pass False as the
    ''' third GetPackagePrice argument.
    ''' </summary>
    Public Overrides Function GetMemberPrice(Optional ByVal Currency As String = Nothing, Optional ByVal IsForWeb As Boolean = False) As Decimal
      Dim pricing As API.ProductInfo.IProductPricing = Nothing
      Dim returndecimal As Decimal = -1

      If StringsEqual(ProductTypeCodeString, "P") Then

        returndecimal = Me.GetPackagePrice(Currency, IsForWeb, False, Nothing)

      Else

        If Currency IsNot Nothing Then
          pricing = Me.PricingList.GetMemberPrice(Currency, IsForWeb)
        Else
          pricing = Me.PricingList.GetMemberPrice(IsForWeb)
        End If

      End If

      ' For packages, pricing is still Nothing at this point, so the value from GetPackagePrice is
      ' kept and not overwritten.
      If pricing IsNot Nothing Then
        returnDecimal = pricing.Price
      End If

      ' Return the price
      Return returnDecimal

    End Function

    ''' <summary>
    ''' Detects when segment control is being switched off on a product whose original segment still
    ''' has customer members, and asks the user about it through an issue. This runs over several
    ''' validation passes. The first pass adds the issue. A later pass reads the response: "No"
    ''' turns control back on. The issue is then removed once it has been answered or no longer
    ''' applies. Finally, while control is on, the rule, both qualifiers and the description are
    ''' required.
    ''' </summary>
    Private Sub ValidationProductSegmentation()

      Dim didIHaveSegments As Boolean
      Dim didIHaveThisSegment As ICustomerSegmentMembers
      ' Get those that have made it into the system
      Dim mySegmentArray(4) As String

      ' Does he currently have segment control disabled?
      If (MyBase.SegmentControlFlag = False) Then
        ' Only a Dirty object has a meaningful Original row version. That version holds the values
        ' as loaded, before the user's edits. Slots 0 to 4 hold the original flag, rule, qualifier
        ' 1, qualifier 2 and description.
        If ObjectState = Enums.BusinessObjectState.Dirty Then
          ' Get the original values
          mySegmentArray(0) = CType(NVLString(SourceRow.Item("SEGMENT_CONTROL_FLAG", DataRowVersion.Original)), String)
          mySegmentArray(1) = CType(NVLString(SourceRow.Item("SEGMENT_RULE_CODE", DataRowVersion.Original)), String)

          mySegmentArray(2) = CType(NVLString(SourceRow.Item("SEGMENT_QUALIFIER1", DataRowVersion.Original)), String)
          mySegmentArray(3) = CType(NVLString(SourceRow.Item("SEGMENT_QUALIFIER2", DataRowVersion.Original)), String)
          mySegmentArray(4) = CType(NVLString(SourceRow.Item("SEGMENT_DESCR", DataRowVersion.Original)), String)
          ' Were they in the system
          If mySegmentArray(0) = "Y" Then
            didIHaveThisSegment = ReturnCusSegmentMembers(mySegmentArray(1), mySegmentArray(2), mySegmentArray(3))
            ' Did they have segments?
            didIHaveSegments = didIHaveThisSegment.Count > 0
          End If
        End If
      End If

      ' Were they in the system and are they now disabling the control? If so
      ' and we don't have an issue already, then create the issue, otherwise
      ' process the existing one.
      Dim key As String = SegmentWithMembersDisabledIssue.GetKey(Me)
      ' The issue key is derived from this object, so each validation pass finds the same issue
      ' that an earlier pass added.
      Dim changedSegmentIssue As IIssue = ValidationIssues.Item(key)

      If changedSegmentIssue Is Nothing Then

        ' Ok it doesnt exist but did they have an issue with the segment?
        If didIHaveSegments Then
          ValidationIssues.Add(New SegmentWithMembersDisabledIssue(Me, mySegmentArray(1), mySegmentArray(4), mySegmentArray(2), mySegmentArray(3)))

        End If

      Else

        ' If the user answered No, keep segment control enabled
        If didIHaveSegments Then
          If changedSegmentIssue.Responded Then
            If changedSegmentIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.No Then
              SegmentControlFlag = True
            End If
          End If
        End If

        ' Remove the issue once it has been responded to or no longer applies
        If changedSegmentIssue.Responded OrElse didIHaveSegments = False Then
          ValidationIssues.Remove(changedSegmentIssue)
        End If

      End If


      ' Next validate the Segment Control part if segment control is on, we need rule, qualifier1, qualifier2 and description
      With ValidationIssues

        ' Each condition is true only while segment control is on and the field is empty, so these
        ' checks do nothing when control is off.
        .Assert(SegmentControlFlag AndAlso SegmentRuleCodeString.Length = 0, New BusinessObjectPropertyMissingIssue(Me, "SegmentRuleCode"))
        .Assert(SegmentControlFlag AndAlso SegmentQualifier1.Length = 0, New BusinessObjectPropertyMissingIssue(Me, "SegmentQualifier1"))
        .Assert(SegmentControlFlag AndAlso SegmentQualifier2.Length = 0, New BusinessObjectPropertyMissingIssue(Me, "SegmentQualifier2"))
        .Assert(SegmentControlFlag AndAlso SegmentDescription.Length = 0, New BusinessObjectPropertyMissingIssue(Me, "SegmentDescription"))

      End With
    End Sub

    ''' <summary>
    ''' A top-level meeting product, whose code equals its parent code, must be COURSE, EXAMPROCT, M
    ''' or F. A child must be BADGE, EXAMPROD, F or S, and its parent must resolve. For example, a
    ''' child of type M fails the type check, while F is allowed at both levels.
    ''' </summary>
    Private Sub ValidateMTGProduct()
      Dim invalidProductType As Boolean
      Dim invalidParent As Boolean

      If StringsEqual(ProductCode, ParentProduct) Then
        invalidProductType = Not StringInArr(Me.ProductTypeCodeString, New String() {"COURSE", "EXAMPROCT", "M", "F"})
      Else
        invalidProductType = Not StringInArr(Me.ProductTypeCodeString, New String() {"BADGE", "EXAMPROD", "F", "S"})
        If Me.ParentProductInfo Is Nothing Then
          invalidParent = True
        End If
      End If
      InvalidMeetingProductTypeIssue.Assert(invalidProductType, Me, StringsEqual(ProductCode, ParentProduct))
      XBTParentProductIssues.Assert(invalidParent, Me, "Invalid Parent product")
    End Sub

    ''' <summary>
    ''' A fundraising child product must link to at least one of a parent product, member group,
    ''' parent fund or parent campaign. Each exclusive flag that is set requires its matching fund,
    ''' campaign or appeal code to be non-empty.
    ''' </summary>
    Private Sub ValidateFNDProduct()
      Dim invalidParent As Boolean
      Dim invalidAppeal As Boolean
      Dim invalidCampaign As Boolean
      Dim invalidFund As Boolean
      If Not StringsEqual(Me.ProductCode, ParentProduct) AndAlso Me.ParentProductInfo Is Nothing AndAlso Me.MemberGroup Is Nothing AndAlso Me.ParentFundInfo Is Nothing AndAlso Me.ParentCampaignInfo Is Nothing Then
        invalidParent = True
      End If
      If Me.FundExclusiveFlag AndAlso Me.FundString.Length = 0 Then
        invalidFund = True
      End If
      If Me.CampaignExclusiveFlag AndAlso Me.CampaignString.Length = 0 Then
        invalidCampaign = True
      End If
      If Me.AppealExclusiveFlag AndAlso Me.AppealString.Length = 0 Then
        invalidAppeal = True
      End If

      XBTParentProductIssues.Assert(invalidParent, Me, "Invalid Parent product")
      FundExclusiveFlagIssue.Assert(invalidFund, Me)
      CampaignExclusiveFlagIssue.Assert(invalidCampaign, Me)
      AppealExclusiveFlagIssue.Assert(invalidAppeal, Me)
    End Sub

    ''' <summary>
    ''' Only an EXHIBITION product may be, and must be, its own parent. Any other product must have
    ''' a parent product that resolves. When the exhibition enforces inventory, the booth issue is
    ''' recalculated from scratch on each pass.
    ''' </summary>
    Private Sub ValidateXBTProduct()

      Dim invalidparent As Boolean = StringsEqual(Me.ProductCode, Me.ParentProduct) AndAlso Not StringsEqual(Me.ProductTypeCodeString.ToUpper(), "EXHIBITION")
      XBTParentProductIssues.Assert(invalidparent, Me, "Parent product and Product code can be same for only EXHIBITION product type")

      Dim invalidExhibitionParent As Boolean = (Not StringsEqual(Me.ProductCode, Me.ParentProduct)) AndAlso StringsEqual(Me.ProductTypeCodeString.ToUpper(), "EXHIBITION")
      XBTParentProductIssues.Assert(invalidExhibitionParent, Me, "Parent product and Product code must be same for EXHIBITION product type")

      XBTParentProductIssues.Assert((Not StringsEqual(Me.ProductCode, Me.ParentProduct)) AndAlso (Me.ParentProductInfo Is Nothing), Me, "Invalid Parent product")

      If Me.ExhibitionProduct IsNot Nothing AndAlso Me.ExhibitionProduct.EnforceInventoryFlag Then

        Dim boothIssueKey As String = String.Empty

        ' The key is found first and removed after the loop, so the collection is not changed
        ' while it is being enumerated. Only the first booth issue found is removed.
        For Each newissue As Validation.IIssue In Me.ValidationIssues
          If TypeOf newissue Is InvalidXBTProductBoothIssues Then
            boothIssueKey = newissue.Key
            Exit For
          End If
        Next
        If Not String.IsNullOrEmpty(boothIssueKey) Then
          Me.ValidationIssues.Remove(boothIssueKey)
        End If

        ' The booth check applies only when the parent exhibition has exactly one location. With
        ' no locations or several, no booth issue is raised.
        If Me.ParentProductInfo IsNot Nothing AndAlso Me.ParentProductInfo.ExhibitionProduct.Locations IsNot Nothing AndAlso Me.ParentProductInfo.ExhibitionProduct.Locations.Count = 1 Then
          ' 0L is a Long, which matches the type of the BoothProductId field. Booths found this
          ' way that are marked Deleted cause the issue.
          Dim ab As IBusinessObject() = Me.ParentProductInfo.ExhibitionProduct.Locations.Item(0).Booths.FindAll("BoothProductId", 0L)
          For inta As Integer = 0 To ab.Length - 1
            If ab(inta).ObjectState = Enums.BusinessObjectState.Deleted Then
              InvalidXBTProductBoothIssues.Assert(True, Me)
              Exit For
            End If
          Next
        End If
      End If
    End Sub


    ''' <summary>
    ''' Runs the base rules first, then removes the base class's general product issue, because the
    ''' checks below replace it. Only the first subsystem branch that matches, in the order written,
    ''' runs its checks. The date, membership flag and duplicate image checks at the end apply to
    ''' every product.
    ''' </summary>
    Public Overrides Sub Validate()
      Dim invalidParent As Boolean = False

      ' Ok call base class first so that we can layer in all the business rules.
      MyBase.Validate()


      ' remove general Line IC, since we are overiding this function to check other validations.
      ValidationIssues.Remove(ValidateProductInformationIssue.GetKey(Me))

      ValidationProductSegmentation()

      'Checking whether a default rate is present if Zero Price Flag is set.
      DefaultRateFlagNotSetIssue.Assert(ZeroPriceFlag AndAlso (MyBase.RateCodes IsNot Nothing AndAlso MyBase.RateCodes.Count = 0) AndAlso Not StringsEqual(Me.ProductTypeCodeString.ToUpper(), "P"), Me, Me.Subsystem.ToString)

      If IsMTGProduct Then
        ValidateMTGProduct()

      ElseIf IsXBTProduct Then
        ValidateXBTProduct()

      ElseIf IsFNDProduct Then
        ValidateFNDProduct()

      ElseIf IsDCDProduct Then
        XBTParentProductIssues.Assert(Not IsDCDParentProductValid, Me, "Invalid Parent product")
      ElseIf IsCRTProduct Then
        CRTCertificationDoesntExistsIssues.Assert(Certification Is Nothing, Me)
      ElseIf IsMBRProduct Then
        ' A membership product whose group detail has record type DONATION is marked as a
        ' donation. This branch only ever sets the flag to True and never clears it.
        If (MembershipProduct IsNot Nothing AndAlso MembershipProduct.MembershipGroupDetail IsNot Nothing _
            AndAlso StringsEqual(MembershipProduct.MembershipGroupDetail.RecordTypeCodeString, "DONATION")) Then
          Me.IsDonationFlag = True
        End If

      ElseIf IsMISCProduct Then
        invalidParent = ((Not StringsEqual(Me.ProductCode, Me.ParentProduct)) AndAlso ((Me.ParentProductInfo Is Nothing)))
        XBTParentProductIssues.Assert(invalidParent, Me, "Invalid Parent product")

      ElseIf Not IsMBRProduct AndAlso Not IsADVProduct Then
        If Me.ParentProduct.Length > 0 AndAlso ParentProductInfo Is Nothing _
          AndAlso (Not StringsEqual(Me.ProductTypeCodeString, "P") OrElse Not StringsEqual(Me.SubsystemString, "MBR")) Then
          invalidParent = True
        End If
        XBTParentProductIssues.Assert(invalidParent, Me, "Invalid Parent product")
      End If

      ' Check to make sure that we have a valid expiration date
      ' e.g. not zero and > available date.
      InvalidDateIssue.Assert(MyBase.ExpirationDate <> CDate(Nothing) AndAlso (Me.ExpirationDate < AvailableDate), Me, InvalidDateissueType.InvalidExpirationsDate)

      ' A membership product of type CAC may be neither a master product nor available to orders.
      MasterProductFlagIssue.Assert(IsMBRProduct AndAlso StringsEqual(Me.ProductTypeCodeString, "CAC") AndAlso Me.MasterProductFlag, Me)
      AvailableToOrdersFlagIssue.Assert(IsMBRProduct AndAlso StringsEqual(Me.ProductTypeCodeString, "CAC") AndAlso Me.AvailableToOrdersFlag, Me)

      ' An empty result means there are no duplicate images. Otherwise the list of duplicate image
      ' files is placed on a new line after the message heading.
      Dim duplicateImage As String = GetDuplicateImage()
      DuplicateProductImageIssue.Assert(Not String.IsNullOrEmpty(duplicateImage), Me, String.Format("Duplicate Image File(s):{0}{1}", Environment.NewLine, duplicateImage))

    End Sub

  End Class
End Namespace
