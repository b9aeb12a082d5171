Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Exceptions
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
Partial Public Class OrderMaster
  Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Global attributes"
#End Region

#Region "Shared code"
  ''' <summary>
  ''' Removes lines after a failed addition, in one of three modes. A ParentLineNo of 0 removes
  ''' every detail line. With IsSubProductOrComp, only Added lines carrying ProductId are removed.
  ''' Otherwise the lines named by GetRelatedLineNos are removed.
  ''' </summary>
  Private Sub DeleteErrorLines(ParentLineNo As Int16, Optional ExcludeParent As Boolean = False, Optional ProductId As Int64 = 0, Optional IsSubProductOrComp As Boolean = False)
    Dim RelatedDetailNumbers As String()
    Dim lIndex As Int16
    Dim oDetail As IOrderDetail
    Dim strRelNo As String
    If ParentLineNo = 0 Then
      'Top Level
      For lIndex = Details.Count - 1 To 0 Step -1
        Details.Remove(Details.FindObject("OrderLineNumber", Details(lIndex).OrderLineNumber))
      Next
      Exit Sub
    Else
      If IsSubProductOrComp Then
        Dim arrFound As Core.IBusinessObject()
        arrFound = Details.FindAll("ProductId", ProductId)
        If arrFound.Length > 0 Then
          Dim currDetail As IOrderDetail
          For Each currDetail In arrFound
            ' Only lines added in this pass are removed; saved lines for the same product stay on
            ' the order.
            If currDetail.ObjectState = BusinessObjectState.Added Then
              Me.Details.Remove(currDetail)
            End If
          Next
        End If
      Else
        strRelNo = GetRelatedLineNos(ParentLineNo)
        ' An empty list must stop here, because Split of an empty string yields one empty element
        ' and CInt of it would throw.
        If strRelNo.Length = 0 Then Exit Sub
        'Get related detail lines and exclude parent with error from deletion
        RelatedDetailNumbers = Split(strRelNo, ",")
        For lIndex = RelatedDetailNumbers.Length - 1 To 0 Step -1
          ' With ExcludeParent, the line numbered ParentLineNo is kept and only its related lines
          ' are removed.
          If Not ExcludeParent OrElse CInt(RelatedDetailNumbers(lIndex)) <> ParentLineNo Then
            oDetail = Details.FindObject("OrderLineNumber", CInt(RelatedDetailNumbers(lIndex)))
            Details.Remove(oDetail)
          End If
        Next
      End If
    End If
  End Sub
#End Region

#Region "AddSubProduct"

  ''' <summary>
  ''' Adds ProductId under an existing line. Returns False when the parent line is not found or
  ''' CreateOrder fails. The shared fields _TypeOfLineAdded, _ParentLineNo and _ParentDetail drive
  ''' CreateOrder and are cleared before returning.
  ''' </summary>
  Public Overrides Function AddSubProduct(ByVal ProductId As Long, ByVal ParentLineNo As Integer) As Boolean
    Dim SuccessfulAddition As Boolean = True
    Dim strKey As String
    'Make sure that the IsRateStructureChangedManually flag is set to False
    IsRateStructureChangedManually = False
    'Check if parent line is valid
    Dim oParentDetail As IOrderDetail = GetParentDetail(ParentLineNo)
    'Check if relevant validation issue already in list
    strKey = InvalidParameterIssue.GetKey(Me)
    If oParentDetail Is Nothing Then
      ' The key check keeps a repeated bad call from adding the same issue twice.
      If Not ValidationIssues.Contains(strKey) Then
        ValidationIssues.Add(New InvalidParameterIssue(Me, "ParentLineNo", "AddSubProduct"))
      End If
      Return False
    Else
      'Remove validation exception if it exists on the list
      If ValidationIssues.Contains(strKey) Then ValidationIssues.Remove(strKey)
    End If
    'Flag to determine Add detail subproduct line
    _TypeOfLineAdded = AddType.SubProduct
    _ParentLineNo = ParentLineNo
    _ParentDetail = oParentDetail
    Me.ValidationIssues.TriggerValidationIssueEvent = True
    'Check if the relevant validation issue already added
    InvalidComponentForParentDetailIssue.Assert(False, Me, Nothing, False)
    'Create the Order lines as normal and generate errors as appropriate
    If Not CreateOrder(ProductId) Then
      ' If there were errors on a sub detail, delete this line (and its children) from the Order, and attach the errors to the parent line
      IsDetailErrorExists = False
      ' _SubProductDetail points at the sub-product line (CreateSubProductLine leaves it on a failed
      ' line, CreateOrder sets it once the line is made), so it has to be read here, before it is
      ' cleared below. Errors are moved to the parent before the lines are removed.
      Me.BuildValidationIssuesForParentLine(_SubProductDetail.OrderLineNumber)
      DeleteErrorLines(_SubProductDetail.OrderLineNumber, False, ProductId, True)
      _ParentDetail = Nothing
      SuccessfulAddition = False
    End If
    _SubProductDetail = Nothing
    _ParentDetail = Nothing
    Me.ValidationIssues.TriggerValidationIssueEvent = True
    ' Make the above flag True as the entire Rate Structure Change is done by the Order Master.
    IsRateStructureChangedManually = True
    Return SuccessfulAddition
  End Function

  ''' <summary>
  ''' With SetRelatedLineNumber, links the line not yet numbered (OrderLineNumber 0) to the parent.
  ''' Otherwise it creates a blank line one level below the parent and stores it in
  ''' _SubProductDetail, so CreateSubProductLine fills that line instead of adding another.
  ''' </summary>
  Public Overrides Function AddSubProduct(ByVal oParentDetail As IOrderDetail, Optional SetRelatedLineNumber As Boolean = False) As Boolean
    Dim oChildDetail As IOrderDetail
    Dim HasMembership As Boolean = False

    If SetRelatedLineNumber Then
      oChildDetail = Details.FindObject("OrderLineNumber", 0)
      If oChildDetail IsNot Nothing Then
        With oChildDetail
          .PreventRecursion = True
          .RelatedLineNumber = oParentDetail.OrderLineNumber
          .PreventRecursion = False
        End With
      End If
    Else

      'get the blank added detail
      oChildDetail = Details.AddNew()

      'create the basic detail line structure
      With oChildDetail
        .PreventRecursion = True
        .LineLevel = oParentDetail.LineLevel + 1
        ' MBR and ADV lines, and BOOTH lines under XBT, pass on the parent's own ParentProduct so
        ' every level points at the same top product. Other parents become the ParentProduct
        ' themselves.
        If StringInArr(oParentDetail.Subsystem, "MBR", "ADV") OrElse (StringsEqual(oParentDetail.Subsystem, "XBT") AndAlso StringsEqual(oParentDetail.ProductTypeCodeString, "BOOTH")) Then
          .ParentProduct = oParentDetail.ParentProduct
        Else
          .ParentProduct = oParentDetail.ProductCode
        End If
        .PreventRecursion = False
      End With
      _SubProductDetail = oChildDetail
    End If
    Return True
  End Function

#End Region

#Region "AddComponent"
  ''' <summary>
  ''' Returns Nothing when the parent line is not found. Any stale InvalidParameterIssue is cleared
  ''' first, so only the current call's issue is on the list.
  ''' </summary>
  Public Overrides Function AddComponent(ByVal ProductId As Long, ByVal ParentLineNo As Integer) As IOrderDetails

    Dim strKey As String

    _ParentDetail = GetParentDetail(ParentLineNo)

    'Check if relevant validation issue already in list
    strKey = InvalidParameterIssue.GetKey(Me)
    If ValidationIssues.Contains(strKey) Then ValidationIssues.Remove(strKey)

    If _ParentDetail Is Nothing Then
      ValidationIssues.Add(New InvalidParameterIssue(Me, "ParentLineNo", "AddComponent"))
      'Respond to exception if there is no one responding
      If ValidationIssues(strKey).Responded Then ValidationIssues.Remove(strKey)
      Return Nothing
    End If
    _TypeOfLineAdded = AddType.Component
    _ParentLineNo = ParentLineNo

    If Not CreateOrder(ProductId) Then
      'if there were errors on a sub detail, delete the parent line (and its children) from the Order, and attach the errors to the parent line
      DeleteErrorLines(_ParentDetail.OrderLineNumber, , ProductId, True)
      IsDetailErrorExists = False
    End If
    _ParentDetail = Nothing
    Return Me.Details
  End Function
#End Region

#Region "CreateOrder"

  ''' <summary>
  ''' Builds the new lines for _TypeOfLineAdded and collects their numbers, then applies the coupon,
  ''' prices the lines and adds sub-detail data, in that order. The coupon must come before pricing
  ''' so amounts include it. Sub-detail data must come after pricing because payment schedules
  ''' depend on BaseTotalAmount. On any error it returns False and leaves already created lines for
  ''' the caller to remove.
  ''' </summary>
  Private Function CreateOrder(Optional ByVal ProductId As Int64 = Nothing) As Boolean
    Dim i As Integer
    Dim DetailLines As ArrayList
    Dim subComponentLines As ArrayList
    Dim oParentDetail As IOrderDetails = Nothing
    Dim oParentLineDetail As IOrderDetail = Nothing

    DetailLines = New ArrayList
    subComponentLines = New ArrayList
    ' The flag is shared by every step below, so a value left from an earlier call must not leak
    ' in.
    IsDetailErrorExists = False

    Select Case _TypeOfLineAdded
      Case AddType.ParentLine
        ' Create the parent line
        oParentLineDetail = CreateParentLine(ProductId)

        'Check if the parent detail order line added not found , or there is an error
        If oParentLineDetail Is Nothing OrElse IsDetailErrorExists Then Return False

        ' Add to the line list
        DetailLines.Add(oParentLineDetail.OrderLineNumber)

        subComponentLines = CreateAdditionalDetailLines(oParentLineDetail)

      ' For Extension no new line is created; only the additional lines of the existing
      ' _ParentDetail are built.
      Case AddType.Component, AddType.Extension
        Dim spLineNo As Int32
        '(Membership Special Pricing)
        'parent detail when calling create order for add extensions(Needed for add component)
        If _TypeOfLineAdded = AddType.Component Then
          ' Create the component line
          spLineNo = CreateSubProductLine(ProductId)

          'Check if there is an error
          If IsDetailErrorExists Then Return False

          ' Add to the line list
          DetailLines.Add(spLineNo)

          'Create membership information if any(Membership Special Pricing)
          If _ParentDetail IsNot Nothing AndAlso _ParentDetail.Product IsNot Nothing AndAlso _
                 StringsEqual(_ParentDetail.Product.PackageSelectionTypeCodeString, "SELECT", True) AndAlso StringsEqual(_ParentDetail.Product.ProductTypeCodeString, "P", True) Then
            Dim oMembershipDetail As IOrderDetail = Nothing
            ' Only components of SELECT packages with product type P get their own additional
            ' lines.
            oMembershipDetail = Details.FindObject("OrderLineNumber", spLineNo)
            subComponentLines = CreateAdditionalDetailLines(oMembershipDetail)
          End If
        Else
          subComponentLines = CreateAdditionalDetailLines(_ParentDetail)
        End If
      Case AddType.SubProduct
        ' Create the sub product line
        Dim oLineDetail As IOrderDetail = Nothing
        Dim spLineNo As Int32
        spLineNo = CreateSubProductLine(ProductId)

        'Check if there is an error
        If IsDetailErrorExists Then Return False
        ' Add to the line list
        DetailLines.Add(spLineNo)

        'Create additional lines for the sub product.
        oLineDetail = Details.FindObject("OrderLineNumber", spLineNo)
        subComponentLines = CreateAdditionalDetailLines(oLineDetail)
        If _SubProductDetail Is Nothing Then _SubProductDetail = oLineDetail

    End Select

    'Check if there is an error
    If IsDetailErrorExists Then Return False

    ' CreateAdditionalDetailLines may return Nothing, which means no extra lines.
    If subComponentLines IsNot Nothing Then
      For i = 0 To subComponentLines.Count - 1
        ' Add newly created lines to the line list
        DetailLines.Add(subComponentLines(i))
      Next
    End If

    'Apply Order level coupon Code to the new details
    Me.ApplyOrderLevelCouponToDetails(DetailLines)


    ' Now compute the pricing information for all the lines added
    If Not ComputeAmountForDetails(True) Then Return False

    ' now add subdetail line items
    CreateSubDetailData(DetailLines)

    'still need to do this to avoid duplicate data passed to action framework methods
    IsDataPreserved = False
    PreserveData()
    Return True
  End Function

  ''' <summary>
  ''' Every number in DetailLines is expected to match a line in Details. Lines with a
  ''' BaseTotalAmount of zero or less get no payment schedule.
  ''' </summary>
  Private Sub CreateSubDetailData(ByVal DetailLines As ArrayList)
    Dim oDetail As IOrderDetail
    Dim i As Integer
    For i = 0 To DetailLines.Count - 1
      oDetail = Details.FindObject("OrderLineNumber", DetailLines(i))
      With oDetail
        .PreventRecursion = True
        ' Create Exhibition Booth Related Data
        If .Subsystem = "XBT" Then
          .CreateExhibitionBoothProduct()
          'copied booth information to Share booth because Exhibition booth details are not updated when Total expressoffer 
          'is selected as Non Binding offer. 
          If StringsEqual(.ProductTypeCodeString, "SHARE") Then
            CopyBoothInformationToShareBooth(oDetail)
          End If
        End If


        'Add a Blank FundRaising Details object
        If .Product.IsDonationFlag AndAlso .OrderFundRaisingDetail Is Nothing Then
          Dim oODF As IOrderFundRaisingDetail = .OrderFundRaisingDetail
          If oODF Is Nothing Then
            CType(.Children("OrderFundRaisingDetail"), IOrderFundRaisingDetails).AddNew()
          End If
        End If

        ' Create Payment Schedules for the new Order Lines added
        If .BaseTotalAmount > 0 Then
          If .Subsystem = "XBT" Then
            .CreateExhibitionPaymentSchedule()
          Else
            .CreatePaymentSchedule(.PayFrequencyCodeString, .CycleBeginDate)
          End If
        End If

        'Add a Blank Advertising Details object
        If .Subsystem = "ADV" AndAlso .OrderAdvertisingDetail Is Nothing Then
          CType(.Children("OrderAdvertisingDetail"), IOrderAdvertisingDetails).AddNew()
        End If

        'Add a Blank FacilityOption Details object
        If .Subsystem = "FAC" AndAlso .ProductTypeCodeString.ToUpper = "FEES" Then
          .AddFacilityOptionDetails()
        End If

      End With
    Next

  End Sub

  ''' <summary>
  ''' Gives each new line the first order-scope coupon found on the order. Lines for which the
  ''' coupon is not valid get no coupon amount.
  ''' </summary>
  Private Sub ApplyOrderLevelCouponToDetails(ByVal DetailLines As ArrayList)
    Dim oDetail As IOrderDetail
    Dim strCouponCode As String

    'first get an existing order level coupon, if one exists
    strCouponCode = GetExisitingOrderLevelCoupon()

    ' GetExisitingOrderLevelCoupon returns an empty string, never Nothing, when no order-scope
    ' coupon exists.
    If (strCouponCode.Length > 0) Then
      For i As Integer = 0 To DetailLines.Count - 1
        oDetail = Details.FindObject("OrderLineNumber", DetailLines(i))
        With oDetail
          .CouponCode = strCouponCode

          If Not .IsCouponValid Then
            .SetNull("CouponCode")
          Else
            .ApplyCouponAmount(strCouponCode)
          End If
        End With
      Next
    End If

  End Sub

  'Check if any existing order level coupon exists.
  Private Function GetExisitingOrderLevelCoupon() As String
    ' The first line whose coupon has scope ORDER wins; later lines are not checked.
    Dim CouponCode As String

    For Each oDetail As IOrderDetail In Me.Details
      With oDetail
        If .CouponCode.Length > 0 AndAlso .Coupon IsNot Nothing AndAlso StringsEqual(.Coupon.OrderScopeRuleCodeString, "ORDER") Then
          CouponCode = .CouponCode
          Exit For
        End If
      End With
    Next

    If CouponCode Is Nothing Then CouponCode = ""
    Return CouponCode

  End Function

  ''' <summary>
  ''' Fills the blank line left by AddSubProduct, or a new one when that line is deleted or already
  ''' preserved. Every error return leaves _SubProductDetail set so the caller can find the failed
  ''' line. Success clears it.
  ''' </summary>
  Private Function CreateSubProductLine(ByVal ProductId As Int64) As Int32
    Dim oNewDetail As IOrderDetail
    Dim objDate As Date
    Dim strRateStructure As String
    Dim compInfo As Tuple(Of Int32, String, String)


    'First check if we are in the process of adding a line
    If _SubProductDetail Is Nothing OrElse _SubProductDetail.ObjectState = BusinessObjectState.Deleted OrElse _SubProductDetail.ObjectState = BusinessObjectState.Preserved Then
      oNewDetail = Details.AddNew()
      _SubProductDetail = oNewDetail
    Else
      oNewDetail = _SubProductDetail
    End If

    With oNewDetail
      .SetPropertyAccess(False)
      .PreventRecursion = True
      .ProductId = ProductId
      .ParentLineNo = _ParentLineNo
      'assign keys for the newly created line
      If Not .SetDetailKeys(_TypeOfLineAdded) Then
        IsDetailErrorExists = True
        Return _SubProductDetail.OrderLineNumber
      End If

      'Assign rate structure and rate code
      If .ParentDetail.Subsystem = "ADV" Then
        .RateStructure = .ParentDetail.RateStructure
        .RateCode = .ParentDetail.RateCode
      Else

        .RateStructure = .OrderMaster.RateStructure
        'If no valid rate structure then drill down till you find a rate structure which is valid
        If String.IsNullOrEmpty(.RateStructureString) AndAlso .OrderMaster.QualifiedRateStructures Is Nothing Then
          objDate = .OrderMaster.OrderDate
          'Rate structure should consider the financial batchdate and not the systemdate.
          If .TransferFromOrder = "" OrElse .TransferFromOrderLineNumber = 0 Then
            If Not [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
              objDate = [Global].App.ServerDateTime.Date
            Else
              objDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
            End If
          End If
          RefreshQualifications(objDate)
        End If
        If String.IsNullOrEmpty(.RateStructureString) AndAlso .OrderMaster.QualifiedRateStructures IsNot Nothing Then
          ' The first qualified rate structure that resolves to a code is used.
          For Each strRateStructure In .OrderMaster.QualifiedRateStructures
            .RateStructure = .RateStructure.List(strRateStructure).ToCodeObject()
            If Not String.IsNullOrEmpty(.RateStructureString) Then
              Exit For
            End If
          Next

        End If

        'Rate code should be copied if the Parent line is member and component product belongs to Membership
        If StringsEqual(.ParentDetail.Subsystem, "MBR") AndAlso StringsEqual(.Product.SubsystemString, "MBR") Then
          .RateCode = .ParentDetail.RateCode
        End If

        If .RateCodeString.Length = 0 Then .RateCode.Code = .GetDefaultRateCode()
      End If

      .ShipAddressId = .ParentDetail.ShipAddressId
      .ShipAddressTypeCode = .ParentDetail.ShipAddressTypeCode
      .ShipMasterCustomerId = .ParentDetail.ShipMasterCustomerId
      .ShipSubCustomerId = .ParentDetail.ShipSubCustomerId
      ' Lines under a FAC parent always get quantity 1.
      If StringsEqual(.ParentDetail.Subsystem, "FAC") Then
        .OrderQuantity = 1
      ElseIf StringsEqual(.ParentDetail.Subsystem, "PCK") AndAlso StringsEqual(.ParentDetail.Product.PackageSelectionTypeCodeString, "SELECT") Then

        ' For SELECT packages, quantity is parent quantity times component quantity, e.g. 3 × 2 =
        ' 6. When no component entry matches, quantity and rates stay as set above.
        compInfo = GetComponentInfo(oNewDetail, .ParentDetail.ProductId, .ProductId)
        If compInfo IsNot Nothing Then
          .OrderQuantity = .ParentDetail.OrderQuantity * compInfo.Item1
          .RateStructureString = compInfo.Item2
          .RateCodeString = compInfo.Item3
        End If
      Else
        .OrderQuantity = .ParentDetail.OrderQuantity
      End If
      .OrderDate = .ParentDetail.OrderDate
      .LineLevel = .ParentDetail.LineLevel + 1

      'Check if the Product is valid
      If Not .IsProductValid Then
        IsDetailErrorExists = True
        Return _SubProductDetail.OrderLineNumber
      End If
      If Not .SetDefaultValues() Then
        IsDetailErrorExists = True
        Return _SubProductDetail.OrderLineNumber
      End If

      'Bug#8636 : fix for inherited membership end date and description. 
      If .Subsystem = "MBR" AndAlso .ParentDetail.Subsystem = "MBR" Then
        If NewTransferDetailCycleBeginDate <> Date.MinValue Then
          .CycleBeginDate = NewTransferDetailCycleBeginDate
        Else
          .CycleBeginDate = .ParentDetail.CycleBeginDate
        End If
        .CycleEndDate = oNewDetail.ComputeMembershipEndDate
        If NewTransferDetailCycleEndDate <> Date.MinValue Then
          .CycleEndDate = NewTransferDetailCycleEndDate
        Else
          .CycleEndDate = .ParentDetail.CycleEndDate
        End If
        ' The parent's grace date is kept unless it is later than the end date plus GraceUnits
        ' months, which caps it. AddMonths clamps to month end: a 31st plus 2 months lands on the
        ' last day of the second month.
        If .ParentDetail.GraceDate <= .CycleEndDate.AddMonths(.RateCodeItem.GraceUnits) Then
          .GraceDate = .ParentDetail.GraceDate
        Else
          .GraceDate = .CycleEndDate.AddMonths(.RateCodeItem.GraceUnits)
        End If
        .InitialBeginDate = .ParentDetail.InitialBeginDate
        ' The invariant culture keeps the month abbreviation the same whatever the thread culture.
        .Description = .ParentProduct & " - " & .Product.ShortName & " " & .CycleBeginDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & " to " & .CycleEndDate.ToString("dd-MMM-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)

      End If

      'Compute pricing information
      If Not oNewDetail.ComputePricing() Then
        'If there is an error, don't need to add child validation issues to the parent
        IsDetailErrorExists = True
        Return _SubProductDetail.OrderLineNumber
      End If

      If Not SetSubSystemValues(oNewDetail) Then
        IsDetailErrorExists = True
        Return _SubProductDetail.OrderLineNumber
      End If

      'add some data for advertising detail lines
      If .Subsystem = "ADV" AndAlso .ParentDetail.Subsystem = "ADV" Then
        .FulfillStatusCode = .ParentDetail.FulfillStatusCode
        .CycleBeginDate = .ParentDetail.CycleBeginDate
        .CycleEndDate = .ParentDetail.CycleEndDate
        .MarketCode = .ParentDetail.MarketCode
        .ListCode = .ParentDetail.ListCode
        .KeyCode = .ParentDetail.KeyCode
      End If

    End With
    _SubProductDetail = Nothing
    Return oNewDetail.OrderLineNumber
  End Function

  ''' <summary>
  ''' Each component entry is colon-separated. Field 1 holds the product id, 2 the rate structure, 3
  ''' the rate code, 4 the pricing mode and 5 the quantity. CALCULATED keeps the line's own rates.
  ''' Returns Nothing when the product is not a component.
  ''' </summary>
  Private Function GetComponentInfo(ByRef oDetail As IOrderDetail, ByVal ParentProductId As Long, ByVal ProductId As Long) As Tuple(Of Int32, String, String)
    Dim Components As ArrayList
    Dim CompInfo As String()
    Dim RateCodeList As Tuple(Of Int32, String, String)


    Components = New ArrayList()
    Components = GetComponentsForProduct(ParentProductId)

    For i As Integer = 0 To Components.Count - 1
      CompInfo = Split(Components(i), ":")
      If StringsEqual(ProductId, CLng(CompInfo(1))) Then
        If Not StringsEqual(CompInfo(4), "CALCULATED", True) Then
          RateCodeList = Tuple.Create(CInt(CompInfo(5)), CompInfo(2), CompInfo(3))
        Else
          RateCodeList = Tuple.Create(CInt(CompInfo(5)), oDetail.RateStructureString, oDetail.RateCodeString)
        End If
        Return RateCodeList
      End If
    Next

    Return RateCodeList
  End Function

  Private Function GetParentDetail(ByVal ParentLineNo As Integer) As IOrderDetail
    Return Me.Details.FindObject("OrderLineNumber", ParentLineNo)
  End Function

  ''' <summary>
  ''' Reuses _ParentDetail when set and keeps a ProductId that is already non-zero. On error the
  ''' line is still returned; callers must check IsDetailErrorExists.
  ''' </summary>
  Private Function CreateParentLine(ByVal ProductId As Int64) As IOrderDetail
    Dim oNewDetail As IOrderDetail

    If _ParentDetail Is Nothing Then
      oNewDetail = Details.AddNew()
      _ParentDetail = oNewDetail
    Else
      oNewDetail = _ParentDetail
    End If

    ' The failure is only logged; execution continues.
    If oNewDetail Is Nothing Then Diagnostics.DiagnosticsServices.DiagnosticsLogging.Error(Diagnostics.DiagnosticsEventCategory.General, New BaseException("Detail object added is not found in the details collection"), Nothing)
    With oNewDetail
      Me.ValidationIssues.TriggerValidationIssueEvent = True
      .PreventRecursion = True
      .SetPropertyAccess(False)
      If .ProductId = 0 Then
        .ProductId = ProductId
      End If

      'assign keys for the newly created line
      If Not .SetDetailKeys(CInt(_TypeOfLineAdded)) Then
        IsDetailErrorExists = True
        Return oNewDetail
      End If

      If Not .IsProductValid() Then
        IsDetailErrorExists = True
        Return oNewDetail
      End If

      If Not .SetDefaultValues() Then
        IsDetailErrorExists = True
        Return oNewDetail
      End If

      'pricing functions
      If Not .ComputePricing() Then
        'There is an error, the error issue should have been added by the ComputePricing function
        IsDetailErrorExists = True
        Return oNewDetail
      End If

      If Not SetSubSystemValues(oNewDetail) Then
        IsDetailErrorExists = True
        Return oNewDetail
      End If
    End With
    Return oNewDetail

  End Function

  ''' <summary>
  ''' SELECT packages get no automatic components and return an empty list. A P product with no
  ''' components raises ComponentsMissingIssue and sets the error flag.
  ''' </summary>
  Private Function GetComponentOrderDetails(ByVal oParentDetail As IOrderDetail, ByVal ParentProductId As Int64, ByVal LineNumber As Integer) As ArrayList
    ' Create Detail Lines for all mandatory components
    Dim ComponentDetails As SortedList = New SortedList()
    Dim MandatoryComponentDetails As SortedList = New SortedList()
    Dim AdditionalComponentDetails As ArrayList = New ArrayList()

    'Check if the Parent product is a select type
    Me.ValidationIssues.TriggerValidationIssueEvent = False

    If Not StringsEqual(oParentDetail.Product.PackageSelectionTypeCodeString, "SELECT") Then

      '#12661: If a customer has a previously established Standing Order for a combo product,  the system should not automatically add the components when adding the combo product.
      If StringsEqual(oParentDetail.Product.ProductTypeCodeString, "S") AndAlso StringsEqual(oParentDetail.Product.SubsystemString, "INV") AndAlso Not CanAddStandingOrderComponent(oParentDetail) Then
        Return AdditionalComponentDetails
      End If

      _IsAppendToComponentList = True
      ComponentDetails = GetComponents(ParentProductId, LineNumber, oParentDetail.OrderLineNumber, oParentDetail.Subsystem, oParentDetail.ProductTypeCodeString)
      Dim strKey As String = ComponentsMissingIssue.GetKey(Me)
      If ValidationIssues.Contains(strKey) Then ValidationIssues.Remove(strKey)
      If ComponentDetails IsNot Nothing AndAlso ComponentDetails.Count > 0 Then
        AdditionalComponentDetails = AddComponentsToOrder(oParentDetail, ParentProductId, ComponentDetails)
      Else
        If StringsEqual(oParentDetail.ProductTypeCodeString, "P") Then
          ValidationIssues.Add(New ComponentsMissingIssue(Me, oParentDetail.Product.ShortName))
          If ValidationIssues(strKey).Responded Then
            ValidationIssues.Remove(strKey)
          End If
          IsDetailErrorExists = True
        End If
      End If
    End If

    Return AdditionalComponentDetails

  End Function

  Private Function CanAddStandingOrderComponent(oParentDetail As IOrderDetail) As Boolean

    Dim hasComponentAdd As Boolean

    ' Always returns False for Extension lines.
    If Not _TypeOfLineAdded = AddType.Extension AndAlso StringsEqual(oParentDetail.Product.ProductTypeCodeString, "S") AndAlso StringsEqual(oParentDetail.Product.SubsystemString, "INV") Then
      'determine if we fulfilled standing order component is added on top,if yes component should not be added when add component is performed.
      'we are not checking assumption like FOC order line exists, since adding product assume standing order is interested in adding component for a new order.
      hasComponentAdd = oParentDetail.IsFulfilledStandingOrderComponentAvailable()

      'remove the existing fulfilled standing order exists validation issue if any
      Dim strKey As String = FulFilledStandingOrderExistsIssue.GetKey(Me)
      If Me.ValidationIssues.Contains(strKey) Then Me.ValidationIssues.Remove(strKey)

      If hasComponentAdd Then
        ' Events are enabled only around this Add, so only this issue is raised.
        Me.ValidationIssues.TriggerValidationIssueEvent = True
        Me.ValidationIssues.Add(New FulFilledStandingOrderExistsIssue(Me, oParentDetail.Product.ShortName, oParentDetail.OrderLineNumber))
        Me.ValidationIssues.TriggerValidationIssueEvent = False
        'Respond to exception if there is no one responding
        If Me.ValidationIssues(strKey).Responded Then
          ' A Cancel response turns the addition off. An issue with no response stays on the list.
          If Me.ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.Cancel Then hasComponentAdd = False
          Me.ValidationIssues.Remove(strKey)
        End If
      End If

    End If

    Return hasComponentAdd

  End Function

#End Region

End Class
End Namespace
