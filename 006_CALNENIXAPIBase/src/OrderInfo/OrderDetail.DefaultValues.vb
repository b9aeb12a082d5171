' Builds the default field values for a new order line from its order header, product and
' customer. SetDefaultValues drives the work: it picks the batch, then calls
' SetValuesFromOrderMaster and SetProductRelatedValues, and stops with False when either fails. It
' then sets line status, the taxable flag and the fulfill status, in that order, because each of
' these reads values set by the steps before it. Other helpers assign line numbers and line type
' codes within a package hierarchy, resolve rate structures, check tax exemptions and assign a
' fund-raising solicitor. The private flags _QualifiedStructure,
' _RateStructureDefaultedFromMaster, _IsValueManuallyChanged and
' _boolMultipleSolicitorResponceRecieved carry state between these steps.
Imports System.Text
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ApplicationInfo
Imports Milerel.DataServices.Common
Imports CALNENIX.API.UdfInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Enumerations.CustomerInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Base.InventoriedProductInfo
Imports CALNENIX.API.OrderInfo
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace OrderInfo
  Partial Public Class OrderDetail
    Inherits Generated.OrderInfo.OrderDetail

    ''' <summary>
    ''' Sets the QualifiedStructures collection for the OrderDetail's ShipToCustomer. This method
    ''' assumes that ShipToCustomer has already been set. This normally takes place through the
    ''' Property Access established in the SetPropertyAccess, SetProductRelatedValues, UpdateShipCustomer,
    ''' or when Ship Customer is added through order/copy.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SetQualifiedStructuresForCustomer()
      ' time saver...if shipto & billTo are same use the Order master's
      ' QualifiedRateStructures without making a trip to database
      If StringsEqual(ShipMasterCustomerId, Me.OrderMaster.ShipMasterCustomerId) AndAlso ShipSubCustomerId = Me.OrderMaster.ShipSubCustomerId AndAlso Me.OrderMaster.QualifiedRateStructures IsNot Nothing Then
        ' The header's list is reused only when this line has no structures of its own yet. When
        ' it already has some, control falls through and the first of them becomes the qualified
        ' structure. This early return leaves _QualifiedStructure unchanged.
        If ((Me.DetailQualifiedRateStructures Is Nothing) OrElse (Me.DetailQualifiedRateStructures IsNot Nothing AndAlso Me.DetailQualifiedRateStructures.Count = 0)) Then
          Me.DetailQualifiedRateStructures = Me.OrderMaster.QualifiedRateStructures
          Return
        End If
      End If

      ' Reached when the ship-to differs from the header's, when the header has no qualified list,
      ' or when the detail already holds structures.
      If (Me.DetailQualifiedRateStructures Is Nothing OrElse Me.DetailQualifiedRateStructures.Count = 0) Then
        Dim defStructure As New OrderDefaultStructure
        ' The lookup can qualify by customer only when both the ship and the bill customer are
        ' loaded. Otherwise it gets empty ids and zero sub ids and works from the date, rate
        ' structure and product alone.
        If ShipCustomer IsNot Nothing AndAlso Me.OrderMaster.BillToCustomer IsNot Nothing Then
          Me.DetailQualifiedRateStructures = defStructure.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.ShipCustomer.MasterCustomerId, Me.ShipCustomer.SubCustomerId, Me.OrderMaster.BillToCustomer.MasterCustomerId, Me.OrderMaster.BillToCustomer.SubCustomerId, Me.OrderDate, Me.RateStructureString, Me.ParentProduct, Me.ProductCode)
        Else
          Me.DetailQualifiedRateStructures = defStructure.GetRateStructuresForCustomer(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, String.Empty, 0, String.Empty, 0, Me.OrderDate, Me.RateStructureString, Me.ParentProduct, Me.ProductCode)
        End If
        ' After the lookup, the chosen default is read from the lookup object's RateStructure, not
        ' from the returned list.
        Me._QualifiedStructure = defStructure.RateStructure

      Else
        ' delegate to collections
        Me._QualifiedStructure = Me.DetailQualifiedRateStructures(0).ToString
      End If
    End Sub

    ''' <summary>
    ''' Gets the valid substitute products for the date on the detail line.
    ''' </summary>
    ''' <returns>List of productIds of the substitute products</returns>
    ''' <remarks></remarks>
    Private Function GetSubstitutePoductList() As ArrayList
      Dim substitutePoductList As ArrayList = Nothing
      Dim oRelation As IProductRelation = Nothing
      Dim substitueProductId As Long

      substitutePoductList = Nothing
      oRelation = Nothing

      ' A relation is kept only when its type is SUBST, it starts on or before the order date, and
      ' it expires on or after that date or has DateTime.MinValue, which counts as open-ended. For
      ' example, a relation starting 1 Jan with no expiry qualifies for an order dated 5 Mar.
      For Each oRelation In Me.Product.Relations
        ' And/Or do not short-circuit, so every date comparison is evaluated for every relation,
        ' even after the type check fails.
        If StringsEqual(oRelation.RelationTypeCodeString, "SUBST") And
          oRelation.StartDate <= OrderDate And
          (oRelation.ExpirationDate >= OrderDate Or oRelation.ExpirationDate = DateTime.MinValue) Then

          substitueProductId = CLng(CStr(oRelation.RelatedProductId))
          ' The list is created lazily, so a product with no matching substitutes yields Nothing
          ' rather than an empty list.
          If substitutePoductList Is Nothing Then
            substitutePoductList = New ArrayList()
          End If
          substitutePoductList.Add(substitueProductId)
        End If

      Next

      oRelation = Nothing
      ' Callers must test for Nothing before reading the list.
      Return substitutePoductList
    End Function

    ''' <summary>
    ''' Sets the readOnly property of all the value type field to the value
    ''' of the parameter IsReadOnly
    ''' </summary>
    ''' <param name="IsReadOnly"></param>
    ''' <remarks></remarks>
    Public Overrides Sub SetPropertyAccess(ByVal IsReadOnly As Boolean)
      Dim oProp As IValuePropertyInfo

      ' temporally turn OFF the notify property change to so the order header field
      ' is not marked dirty
      Me.DisableNotifyPropertyChange = True

      ' Every value property in the schema gets the same read-only state; no field is exempted.
      For Each oProp In Me.Schema.ValueProperties
        Me.ReadOnly(oProp.Name) = IsReadOnly
      Next
      Me.DisableNotifyPropertyChange = False

    End Sub

    ''' <summary>
    ''' properties to set master and related lines in infocopier
    ''' </summary>
    ''' <param name="LineTypeAdded"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function SetDetailKeys(ByVal LineTypeAdded As Integer) As Boolean
      ' Without a product, no keys are assigned. A MissingData issue is recorded and False tells
      ' the caller to stop.
      If Me.Product Is Nothing Then
        InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.MissingData)
        Return False
      End If

      ' A LineTypeAdded value outside these three cases leaves the line number, level and type
      ' untouched but still returns True.
      Select Case LineTypeAdded
        Case DetailLineTypeAdded.MasterProduct
          ' A top-level line of product type P becomes PK and any other top-level line becomes IP.
          ' A master line points to itself as its related line, at level 1.
          If StringsEqual(Me.Product.ProductTypeCodeString, "P") = True Then
            Me.LineTypeCode.Code = "PK"
          Else
            Me.LineTypeCode.Code = "IP"
          End If
          Me.OrderLineNumber = Me.DeterminelineNumber()
          Me.RelatedLineNumber = Me.OrderLineNumber
          Me.LineLevel = 1

        ' A selected child takes the parent's line number as its related line and sits one level
        ' deeper. It becomes PC under a PK parent and IP otherwise.
        Case DetailLineTypeAdded.SelectedProduct
          Me.OrderLineNumber = Me.DeterminelineNumber()
          Me.RelatedLineNumber = Me.ParentLineNo
          Me.LineLevel = Me.ParentDetail.LineLevel + 1
          If StringsEqual(Me.ParentDetail.LineTypeCodeString, "PK") = True Then
            Me.LineTypeCode.Code = "PC"
          Else
            Me.LineTypeCode.Code = "IP"
          End If

        ' An included product is linked to its parent but its LineLevel is not set here. Under a
        ' PK parent it becomes PC and records the parent as its package product; otherwise it
        ' becomes IC.
        Case DetailLineTypeAdded.IncludedProduct
          Me.OrderLineNumber = Me.DeterminelineNumber()
          Me.RelatedLineNumber = Me.ParentLineNo
          If StringsEqual(Me.ParentDetail.LineTypeCodeString, "PK") = True Then
            Me.LineTypeCode.Code = "PC"
            If Me.ParentDetail IsNot Nothing Then
              Me.PackageProductId = Me.ParentDetail.ProductId
            End If
          Else
            Me.LineTypeCode.Code = "IC"
          End If
      End Select

      Return True

    End Function

    ''' <summary>
    ''' calculates the line number
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeterminelineNumber() As Integer
      Dim lineArr As New ArrayList()
      Dim i As Short
      Dim deletedChanges As DataTable
      Dim drTemp As DataRow
      Dim maxLine As Integer
      Dim newLine As Integer
      Dim isDeleteFound As Boolean

      isDeleteFound = False

      ' Only lines that already carry a number above zero are counted, so unnumbered lines,
      ' including this one before it is assigned, are ignored.
      Dim detailColl As IOrderDetails = CType(Me.Container, IOrderDetails)

      If detailColl.Count > 0 Then
        For i = 0 To CShort(detailColl.Count - 1)
          If detailColl(i).OrderLineNumber > 0 Then
            lineArr.Add(detailColl(i).OrderLineNumber)
          End If
        Next
      End If
      ' The first numbered line of an order gets 1.
      If lineArr.Count = 0 Then
        Return 1
      End If

      ' Sorting puts the highest existing number last.
      lineArr.Sort()
      maxLine = CType(lineArr(lineArr.Count - 1), Integer)
      newLine = maxLine + 1

      ' Deleted rows keep their old numbers in the Original row version. GetChanges returns
      ' Nothing when no rows were deleted, which skips the check.
      deletedChanges = detailColl.Dataset.Tables("ORDER_DETAIL").GetChanges(DataRowState.Deleted)
      If Not IsNothing(deletedChanges) Then
        For i = 0 To CShort(deletedChanges.Rows.Count - 1)
          drTemp = deletedChanges.Rows(i)
          If drTemp("order_line_no", DataRowVersion.Original) = newLine Then
            isDeleteFound = True
            Exit For
          End If
        Next
      End If

      If isDeleteFound Then
        Return newLine + deletedChanges.Rows.Count
      Else
        Return newLine
      End If

    End Function

    ''' <summary>
    ''' set order detail values from Order Master
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetValuesFromOrderMaster() As Boolean

      ' Organization, order number, exchange rate and currency always come from the header. The
      ' order date comes from GetOrderDate instead.
      Me.OrganizationId = Me.OrderMaster.OrganizationId
      Me.OrganizationUnitId = Me.OrderMaster.OrganizationUnitId
      Me.OrderNumber = Me.OrderMaster.OrderNumber
      Me.OrderDate = Me.GetOrderDate()
      Me.Xrate = Me.OrderMaster.Xrate
      Me.XrateDate = Me.OrderMaster.XrateDate
      Me.CurrencyCode = Me.OrderMaster.CurrencyCodeString
      ' A line without a ship-to customer of its own ships to the order's.
      If Me.ShipMasterCustomerId.Length = 0 Then
        Me.ShipMasterCustomerId = Me.OrderMaster.ShipMasterCustomerId
        Me.ShipSubCustomerId = Me.OrderMaster.ShipSubCustomerId
      End If
      ' A zero quantity defaults to 1, which later becomes RequestedQuantity.
      If Me.OrderQuantity = 0 Then
        Me.OrderQuantity = 1
      End If
      ' Filling an empty header rate structure from the cached organization-unit default ensures
      ' the copy below has a value to take.
      If Me.OrderMaster.RateStructureString.Length = 0 Then
        Me.OrderMaster.RateStructure.Code = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(Me.OrganizationId, Me.OrganizationUnitId).RateStructure
      End If
      'Ipcopier, the ship master is selected first and then product is selected. As result, the customers qualified rate strucure is assigned to OrderDetail object, 
      'Hence, when the product has no uniq rate structure, the value should not be overridden with Order Master Rate structure.
      If Me.RateStructureString.Length = 0 OrElse (StringsEqual(Me.Subsystem, "ADV") AndAlso Me.OrderMaster.AdvertisingContractId > 0) Then
        ' PC lines never take the header's rate structure here.
        If (Not StringsEqual(Me.LineTypeCodeString, "PC")) Then
          Me.RateStructure.Code = Me.OrderMaster.RateStructureString
          ' When the header's code is empty, the header's qualified structures are tried in order,
          ' and the first one that resolves to a non-empty code through the rate structure list is
          ' kept.
          If (String.IsNullOrEmpty(Me.RateStructureString) AndAlso Me.OrderMaster.QualifiedRateStructures IsNot Nothing) Then
            Dim rateStruct As String
            For Each rateStruct In Me.OrderMaster.QualifiedRateStructures
              Me.RateStructure = Me.OrderMaster.RateStructure.List(rateStruct).ToCodeObject
              If (Not String.IsNullOrEmpty(Me.RateStructureString)) Then
                Exit For
              End If
            Next
          End If
        End If

        ' The flag is raised only when a structure was actually found and the order has no
        ' line-level ship-to customer.
        If Me.RateStructureString.Length > 0 AndAlso String.IsNullOrEmpty(Me.OrderMaster.LineLevelShipMasterCustomerId) Then
          'This flag is used only for INFO-COPIER(IP)
          _RateStructureDefaultedFromMaster = True
        End If

      End If

      ' A PC component that has a rate structure, sits below level 1 and belongs to a parent
      ' package whose selection type is not SELECT is marked as manually changed.
      If StringsEqual(Me.LineTypeCodeString, "PC") Then
        If Me.RateStructureString.Length > 0 Then
          If (Me.LineLevel > 1 AndAlso Me.ParentDetail IsNot Nothing AndAlso Me.ParentDetail.Product IsNot Nothing) Then
            If (Not StringsEqual(Me.ParentDetail.Product.PackageSelectionTypeCodeString, "SELECT", True)) Then
              _IsValueManuallyChanged = True
            End If
          End If


        End If

      End If

      ' An inactive customer ends defaulting here. The header values copied above stay on the
      ' line, but the address and code defaults below are skipped, and SetDefaultValues returns
      ' False.
      If Not Me.IsCustomerActive Then
        Return False
      End If

      ' The address is defaulted only for a line with no ship address yet. The header's address
      ' type and id are copied unless the order uses line-level ship-to customers or the line is
      ' ADV, but SetAddressInfo(False) runs in every case.
      If Me.OrderMaster.ShipToCustomer IsNot Nothing AndAlso Me.ShipAddressId = 0 Then
        If (String.IsNullOrEmpty(Me.OrderMaster.LineLevelShipMasterCustomerId)) AndAlso Not StringsEqual(Me.Subsystem, "ADV") Then
          Me.ShipAddressTypeCode.Code = Me.OrderMaster.ShipAddressTypeCodeString
          Me.ShipAddressId = Me.OrderMaster.ShipAddressId
        End If
        Me.SetAddressInfo(False)
      End If

      ' Key, list, market and coupon codes inherit from the header only when blank, so codes
      ' already on the line are kept.
      If Me.KeyCode.Length = 0 Then
        Me.KeyCode = Me.OrderMaster.KeyCode
      End If

      If Me.ListCode.Length = 0 Then
        Me.ListCode = Me.OrderMaster.ListCode
      End If

      If Me.MarketCode.Length = 0 Then
        Me.MarketCode = Me.OrderMaster.MarketCode
      End If

      If Me.CouponCode.Length = 0 Then
        Me.CouponCode = Me.OrderMaster.CouponCode
      End If

      Return True
    End Function

    ''' <summary>
    ''' sets default values for Status
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDefaultLineStatus()
      ' app status
      If Me.LineStatusCodeString.Length = 0 Then
        ' A blank line status starts as the order's status and may be overridden below.
        Me.LineStatusCode.Code = Me.OrderMaster.OrderStatusCodeString
      End If
      ' When the order status is not P, the line status follows its parent. A P parent or a BOOTH
      ' product forces P. A parent with blank status or product type P, or a parent that is a
      ' top-level line sharing this line's number, takes the subsystem default. Any other parent
      ' status is copied when it exists in the code list, else P.
      If Not StringsEqual(Me.OrderMaster.OrderStatusCodeString, "P") Then
        ' check for parent
        If StringsEqual(Me.ParentDetail.LineStatusCodeString, "P") OrElse StringsEqual(Me.ProductTypeCodeString, "BOOTH") Then
          Me.LineStatusCode.Code = "P"
        ElseIf (Me.ParentDetail.LineStatusCodeString.Length = 0 OrElse StringsEqual(Me.ParentDetail.ProductTypeCodeString, "P")) OrElse
               (Me.ParentDetail.OrderLineNumber = Me.ParentDetail.RelatedLineNumber AndAlso Me.ParentDetail.OrderLineNumber = Me.OrderLineNumber) Then
          Me.LineStatusCode.Code = GetDefaultLineStatus(Me.Subsystem)
        Else
          If Me.LineStatusCode.List.Contains(Me.ParentDetail.LineStatusCodeString) Then
            Me.LineStatusCode.Code = Me.ParentDetail.LineStatusCodeString
          Else
            Me.LineStatusCode.Code = "P"
          End If
        End If
      End If
      ' if line status was defined for this line in and update
      If Me.LineStatusCodeString.Length > 0 AndAlso Me.SourceRow("LINE_STATUS_CODE") Is DBNull.Value Then
        ' Re-sets the current code through the Code setter when the source row column is still
        ' DBNull; the value itself does not change.
        Me.LineStatusCode.Code = Me.LineStatusCodeString
      End If
    End Sub

    ''' <summary>
    ''' Decided in this order: POS rule, types that are never taxed, the product account for the
    ''' order date, then the organization unit's tax level (BILL or other) with its customer
    ''' exemption check.
    ''' </summary>
    Overrides ReadOnly Property IsLineTaxable() As Boolean
      Get
        Dim IsTaxableInclude As Boolean = False
        Dim oProductAccount As IProductAccount

        ' The organization unit's TaxLevelCode selects whether exemption is judged on the bill-to
        ' address or on this line's ship address.
        Dim ShipTo As IApplicationOrganizationUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId)

        ' An INV product of type I, when the current financial batch has a POS warehouse, is
        ' taxable unless the bill-to customer is exempt at the batch's POS country and state.
        If Me.Product IsNot Nothing AndAlso Me.Product.IsINVProduct AndAlso StringsEqual(Me.ProductTypeCodeString, "I") AndAlso
          [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso
          Not String.IsNullOrEmpty([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosWarehouseID) Then
          Return Not IsTaxExempted(Me.OrderMaster.BillToCustomer, "POS")
        Else
          ' Complimentary (COMP) lines, package lines and zero-price products are never taxed.
          If StringsEqual(Me.ProductTypeCodeString, "COMP") OrElse (Me.PackageFlag = True) OrElse (Me.Product.ZeroPriceFlag = True) Then Return IsTaxableInclude

          ' FND products are taxed only when they require account setup.
          If Me.Product.IsFNDProduct Then
            If (Not Me.Product.IsAccountSetupRequiredForFNDProduct) Then Return IsTaxableInclude
          End If

          ' INV products of type S priced by the COMP method are not taxed.
          If Me.Product.IsINVProduct AndAlso (StringsEqual(Me.ProductTypeCodeString, "S") AndAlso StringsEqual(Me.Product.PricingMethodCodeString, "COMP")) Then Return IsTaxableInclude
          oProductAccount = Me.Product.Accounts.GetProductAccountForDate(Me.OrderDate)
          ' Without an account for the order date, there is no taxable flag and the line is not taxed.
          If oProductAccount Is Nothing Then Return IsTaxableInclude

          ' At BILL level with no bill-to customer, a taxable product is taxed only on
          ' shopping-cart orders. Otherwise it is taxed unless the bill-to is exempt for the
          ' header's bill address.
          If StringsEqual(ShipTo.TaxLevelCodeString, "BILL") Then
            If (oProductAccount.TaxableFlag) Then
              If (Me.OrderMaster.BillToCustomer Is Nothing) Then
                If Me.OrderMaster.IsShoppingCartOrder Then
                  IsTaxableInclude = True
                  Return IsTaxableInclude
                Else
                  Return IsTaxableInclude
                End If
              End If

              If ((Not Me.OrderMaster.BillToCustomer Is Nothing) AndAlso (Not IsTaxExempted(Me.OrderMaster.BillToCustomer, "Bill"))) Then
                IsTaxableInclude = True
              End If
            End If
          Else
            ' At any other level, shopping-cart orders take the product's taxable flag as is.
            ' Other orders are taxed only when a bill-to exists and is not exempt for this line's
            ' ship address, so a missing bill-to means untaxed.
            If (oProductAccount.TaxableFlag) Then
              If (Me.OrderMaster.IsShoppingCartOrder) Then
                'Imports the taxable flag as is if the order is shopping cart order.
                IsTaxableInclude = True
              ElseIf ((Me.OrderMaster.BillToCustomer IsNot Nothing) AndAlso (Not IsTaxExempted(Me.OrderMaster.BillToCustomer, "Ship"))) Then
                IsTaxableInclude = True
              End If
            End If
          End If
        End If
        Return IsTaxableInclude
      End Get
    End Property

    ''' <summary>
    ''' as requirement: 
    ''' BILL: bill to cust tax exempt & bill to addr dates come from bill to order header information:
    ''' * tax exempt for bill to 'country' and 'state' with dates in affect
    ''' SHIP: bill to cust tax exempt & ship to addr dates come from bill to order header information:
    ''' * tax exempt for ship to 'country' and 'state' with dates in affect
    ''' </summary>
    ''' <param name="oCustomer"></param>
    ''' <param name="TaxExemptOption"></param>
    ''' <returns>Bool on whether Tax exempt</returns>
    ''' <remarks></remarks>
    Private Function IsTaxExempted(ByVal oCustomer As API.CustomerInfo.ICustomer, ByVal TaxExemptOption As String) As Boolean
      Dim CountryCode As String = String.Empty
      Dim State As String = String.Empty
      Dim IsTaxExemptedFlag As Boolean = False
      Dim oTaxExempts() As Core.IBusinessObject
      Dim fltList As New ListDictionary

      ' A customer flagged non-taxable is exempt outright, without any address lookup.
      If Not oCustomer.TaxableFlag Then
        Return True
      End If

      ' The option is matched case-sensitively. Any value other than Bill, Ship or POS leaves the
      ' country empty, so the result is not exempt.
      Select Case TaxExemptOption
        Case "Bill"
          If Me.OrderMaster.BillAddressDetailInfo IsNot Nothing AndAlso Me.OrderMaster.BillAddressDetailInfo.Address IsNot Nothing Then
            CountryCode = Me.OrderMaster.BillAddressDetailInfo.Address.CountryCodeString
            State = Me.OrderMaster.BillAddressDetailInfo.Address.State
          End If
        Case "Ship"
          If Me.ShipAddressDetailInfo IsNot Nothing AndAlso Me.ShipAddressDetailInfo.Address IsNot Nothing Then
            CountryCode = Me.ShipAddressDetailInfo.Address.CountryCodeString
            State = Me.ShipAddressDetailInfo.Address.State
          End If
        Case "POS"
          CountryCode = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosCountryCode
          State = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosState
      End Select
      ' Without a country no lookup is done, and the customer counts as not exempt.
      If Not String.IsNullOrEmpty(CountryCode) Then
        fltList.Add("CountryCodeString", CountryCode)
        ' For USA the state filter is added as read, even when empty. For other countries a
        ' missing state is filtered as an empty string.
        If CountryCode = "USA" Then
          fltList.Add("State", State)
        Else
          If Not String.IsNullOrEmpty(State) Then
            fltList.Add("State", State)
          Else
            fltList.Add("State", String.Empty)
          End If
        End If
        oTaxExempts = oCustomer.TaxExemptInfoList.FindAll(fltList)

        Dim oTaxExmpt As API.CustomerInfo.ICustomerTaxExemptInfo
        Dim oTaxExmptIfnoColl() As Core.IBusinessObject

        oTaxExmptIfnoColl = oTaxExempts

        ' The first exemption in effect on the order date wins. It must begin on or before that
        ' date and end on or after it, or have DateTime.MinValue as an open end. For example,
        ' begin 1 Jan with no end exempts an order dated 10 Jun.
        For Each oTaxExmpt In oTaxExmptIfnoColl
          If oTaxExmpt.BeginDate <= Me.OrderDate.Date Then
            If OrderDate.Date <= oTaxExmpt.EndDate OrElse oTaxExmpt.EndDate = DateTime.MinValue Then
              IsTaxExemptedFlag = True
              Exit For
            End If
          End If
        Next
      End If
      Return IsTaxExemptedFlag
    End Function

    ''' <summary>
    ''' Only non-inventoried products qualify, and only when a financial batch exists. A line with a
    ''' warehouse must match the batch's POS warehouse. A line without one needs a detail for the
    ''' POS warehouse and a POS order, and on success takes that warehouse and bin location.
    ''' </summary>
    Private Function IsQualifiedToPreship() As Boolean
      Dim isQualified As Boolean = False
      If Me.Product IsNot Nothing AndAlso Me.Product.InventoryProduct IsNot Nothing AndAlso
         Me.Product.InventoryProduct.InventoriedFlag = False AndAlso
         [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then

        If Not String.IsNullOrEmpty(Me.WarehouseIdString) Then
          isQualified = StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosWarehouseID, Me.WarehouseIdString)
        Else
          Dim warehouseDetail As InventoryProductDetail = DirectCast(Me.Product.InventoryProduct.Details.FindObject("WarehouseId", [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).PosWarehouseID), InventoryProductDetail)
          isQualified = warehouseDetail IsNot Nothing AndAlso Me.OrderMaster.PosFlag
          If isQualified Then
            Me.WarehouseId = Me.WarehouseId.List(warehouseDetail.WarehouseId).ToCodeObject
            Me.BinLocation = warehouseDetail.BinLocation
          End If
        End If
      End If
      Return isQualified
    End Function

    ''' <summary>
    ''' gets default value for Fulfill Status Field
    ''' FROM API.PKG_ORDER, the following rules apply:
    ''' ADV - ADVERTISING:
    ''' call function pkg_advertising.udf_GetADVFulfillStatus with the following parameters:
    ''' o_rec_order_detail.adv_invc_mtd_code
    ''' o_rec_order_detail.adv_avlb_invc_date
    ''' l_date_trans, l_product_master_id and sysdate.
    ''' Returns: 'N', 'A' or 'Y'.
    ''' ECD - DIGITAL
    '''   Check if we have a record in the DCD_SETUP Table for the Digital Product and
    '''   the valid from date is less or equal than today for Pre-order Products then returns “A”
    '''   otherwise “N', This item will never be fulfilled.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetFufillStatusCode() As String
      ' Also sets InvoicePostedFlag as a side effect, except for S-type INV products. Returns an
      ' empty string when there is no product.
      Dim fulfillCode As String = ""
      If Me.Product IsNot Nothing Then
        If StringsEqual(Me.Product.ProductTypeCodeString, "S") AndAlso Me.Product.SubsystemString = "INV" Then
          fulfillCode = "N"

        ElseIf StringsEqual(Me.Subsystem, "INV") Then
          Me.InvoicePostedFlag = False
          fulfillCode = "N"

        ElseIf StringsEqual(Me.Subsystem, "ADV") Then
          ' Only active (A) ADV lines query the database. The invoice-posted flag follows whether
          ' the result is A.
          If StringsEqual(Me.LineStatusCodeString, "A") Then
            fulfillCode = GetADVFulfillStatus()
            Me.InvoicePostedFlag = StringsEqual(fulfillCode, "A")
          Else
            Me.InvoicePostedFlag = False
            fulfillCode = "N"
          End If

        ElseIf StringsEqual(Me.Subsystem, "ECD") Then
          ' Active ECD lines return A when a digital setup is already valid; the invoice-posted
          ' flag follows that result.
          If StringsEqual(Me.LineStatusCodeString, "A") Then
            fulfillCode = ProductIsDigitalPreOrder()
            Me.InvoicePostedFlag = StringsEqual(fulfillCode, "A")
          Else
            fulfillCode = "N"
            Me.InvoicePostedFlag = False
          End If

        Else
          ' Every other subsystem is fulfilled (A) and marked invoice-posted unless the product is
          ' zero-priced.
          Me.InvoicePostedFlag = Not Me.Product.ZeroPriceFlag
          fulfillCode = "A"
        End If
      End If
      Return fulfillCode
    End Function

    Private Function GetADVFulfillStatus() As String
      Dim advFulfillDataSet As DataSet
      Dim simpleRequestFulfill As SimpleRequest

      Dim advFulfillStatus As String = "N"
      Dim req As New RequestSet
      Dim sbAdvFulfilStatus As New StringBuilder
      Dim objectName As String

      ' Builds a scalar UDF call. The invoice rule, the available-to-invoice date and the order
      ' date are passed as literals, the linked product id as a number, and the last two arguments
      ' as NULL.
      With sbAdvFulfilStatus
        .Append("SELECT dbo.udf_GetADVFulfillStatus('")
        ' Single quotes are doubled so the code stays inside its SQL string literal.
        .Append(Me.Product.AdvertisingProduct.InvoiceRuleCodeString.Replace("'", "''"))
        .Append("', ")
        ' An unset available-to-invoice date is passed as SQL NULL, not as a date literal.
        If Me.AdvertisingMedia.AvailableToInvoiceDate = Nothing Then
          .Append("NULL, ")
        Else
          .Append("'")
          .Append(CALNENIX.Common.Functions.InvariantDateFormat(Me.AdvertisingMedia.AvailableToInvoiceDate.Date))
          .Append("', ")
        End If
        .Append("'")
        ' Dates use the invariant format so the server parses them the same regardless of culture.
        .Append(CALNENIX.Common.Functions.InvariantDateFormat(Me.OrderDate.Date))
        .Append("', ")
        .Append(Me.AdvertisingMedia.LinkedProductId.ToString)
        .Append(",NULL,NULL) As [Fulfill Status]")
      End With

      objectName = "ADVFulfillStatus"
      simpleRequestFulfill = New SimpleRequest(objectName, sbAdvFulfilStatus.ToString, Nothing)
      simpleRequestFulfill.IsUdfRequest = True
      req.Add(simpleRequestFulfill)
      ' "N" stays the result when no dataset or row comes back.
      advFulfillDataSet = [Global].GetDataSet(req)
      If advFulfillDataSet IsNot Nothing AndAlso advFulfillDataSet.Tables.Count > 0 AndAlso advFulfillDataSet.Tables(0).Rows.Count > 0 Then
        advFulfillStatus = CStr(advFulfillDataSet.Tables(0).Rows(0).Item("Fulfill Status"))
      End If

      Return advFulfillStatus

    End Function
    Function ProductIsDigitalPreOrder() As String
      ' Looks for a DCD_SETUP row for this product whose VALID_FROM is on or before the server's
      ' current date.
      Dim selReq As ISelectRequest = New SelectRequest("ECD")

      Dim productId As Long
      Dim oresult As IQueryResult = Nothing
      productId = Me.Product.ProductId

      With selReq
        'add the tables 
        .Tables.Add("DCD_SETUP")

        .Tables("DCD_SETUP").ResultColumns.Add("VALID_FROM")
        'add the search conditions
        selReq.Parameters.Add(New ParameterItem("DCD_SETUP", "PRODUCT_ID", "dsPRODUCT_ID", productId, ParameterDirection.Input, QueryOperatorType.Equal))
        selReq.Parameters.Add(New ParameterItem("DCD_SETUP", "VALID_FROM", "dsVALID_FROM", [Global].App.ServerDateTime.Date, ParameterDirection.Input, QueryOperatorType.LessThanOrEqual))
      End With
      oresult = [Global].App.Execute(selReq)

      ' A failed query, a result with other than exactly one table, or no matching rows all give
      ' "N".
      If oresult.Success Then
        If oresult.DataSet IsNot Nothing AndAlso oresult.DataSet.Tables.Count = 1 Then
          If oresult.DataSet.Tables(0).Rows.Count > 0 Then
            Return "A"
          End If
        End If
      End If
      Return "N"
    End Function

    ''' <summary>
    ''' generate exam Id for exam products
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GenerateExamId()
      ' Only CRT lines with an education record are affected. The exam id comes from the
      ' ORDER_DETAIL/EXAM_ID number sequence, and the password is the order number.
      If Me.Subsystem = "CRT" AndAlso Me.IsEducationRecordExists() Then
        If Me.Product.Education.GenerateExamIdFlag Then
          Me.ExamId = [Global].App.NextNumber("ORDER_DETAIL", "EXAM_ID")
        End If
        If Me.Product.Education.GeneratePasswordFlag Then
          Me.Password = Me.OrderNumber
        End If
      End If
    End Sub

    ''' <summary>
    ''' sets default values
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function SetDefaultValues() As Boolean

      ' bach number on the detail:
      ' batch number from batch in context for the current user if SFTWR_CNFG.SystemOption:CreditOrderCreateBatchType
      ' and CreditOrderMaintainBatchType have the same value
      ' otherwise, the batch from OrderMaster.BatchNumber
      If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso
        (Not StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode, "ECOMMERCE") OrElse
          [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate.Date = [Global].App.ServerDateTime.Date) Then
        ' An ECOMMERCE batch is used only when dated today, so an ECOMMERCE batch dated yesterday
        ' leaves Batch as it was. Any other batch type is always used.
        Me.Batch = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId
      End If

      ' Header values must be copied first: the status, tax and fulfill steps below read
      ' OrderDate, LineTypeCode and the ship address set there.
      If (Not Me.SetValuesFromOrderMaster) Then
        Return False
      End If

      If (Not Me.SetProductRelatedValues) Then
        Return False
      End If

      ' Status comes before the fulfill code, since GetFufillStatusCode branches on
      ' LineStatusCodeString.
      Me.SetDefaultLineStatus()
      Me.LineStatusDate = [Global].App.ServerDateTime.Date
      Me.TaxableFlag = IsLineTaxable
      Me.FulfillStatusCode.Code = GetFufillStatusCode()

      Me.RenewalCreatedFlag = False
      Me.BackIssuesFlag = False
      Me.AttendanceFlag = False
      ' Requested quantity mirrors the order quantity, which is at least 1 after
      ' SetValuesFromOrderMaster.
      Me.RequestedQuantity = Me.OrderQuantity
      Me.ManualShipFlag = False

      Me.ManualDiscountFlag = False
      Me.ManualDiscountOverrideFlag = False
      'Default the renew to cc flag only if the renew to cc caption exists in the screen or while all calls through webservice.
      If Me.OrderMaster IsNot Nothing AndAlso StringsEqual(Me.OrderMaster.OrderMethodCodeString, "WEB") Then
        ' On WEB orders, MBR and SUB child lines copy the parent's renew-to-credit-card flag, and
        ' top-level MBR/SUB lines keep their own. Every other line gets False.
        If StringInArr(Me.Subsystem, "MBR", "SUB") Then
          If Not (Me.OrderLineNumber = Me.RelatedLineNumber) AndAlso Me.ParentDetail IsNot Nothing Then
            Me.RenewToCCFlag = Me.ParentDetail.RenewToCCFlag
          End If
        Else
          Me.RenewToCCFlag = False
        End If
      Else
        Me.RenewToCCFlag = False
      End If


      If Me.AutoPayMethodCodeString.Length = 0 Then
        Me.AutoPayMethodCode.Code = "NONE"
      End If

      ' A child line inherits its parent's meeting room schedule when the parent has one.
      If (Not Me.RelatedLineNumber = Me.OrderLineNumber) AndAlso (Me.ParentDetail IsNot Nothing AndAlso Me.ParentDetail.MeetingRoomScheduleMasterId > 0) Then
        Me.MeetingRoomScheduleMasterId = Me.ParentDetail.MeetingRoomScheduleMasterId
      End If

      Return True
    End Function

    ''' <summary>
    ''' sets line valid flag - indicates that line was saved to database
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overrides ReadOnly Property IsLineValid() As Boolean
      Get
        Dim isValid As Boolean
        isValid = True
        ' A line counts as valid only when it is not dirty and has both a product code and a
        ' non-zero product id.
        If Me.IsLineDirty OrElse Me.ProductCode.Length = 0 OrElse Me.ProductId = 0 Then
          isValid = False
        End If
        Return isValid
      End Get
    End Property
    Public Overrides Property SolicitorMasterCustomer() As String
      Get
        Return MyBase.SolicitorMasterCustomer
      End Get
      Set(ByVal value As String)
        MyBase.SolicitorMasterCustomer = value
        ' Clearing the solicitor on an existing object sets the flag, so SetFundSolicitor will not
        ' assign one again.
        If (Me.SolicitorMasterCustomer.Length = 0 AndAlso Not Me.IsNewObjectFlag) Then
          Me._boolMultipleSolicitorResponceRecieved = True
        End If
      End Set
    End Property
    Public Overrides Property SolicitorSubCustomer() As Integer
      Get
        Return MyBase.SolicitorSubCustomer
      End Get
      Set(ByVal value As Integer)
        MyBase.SolicitorSubCustomer = value
        ' The test reads the master customer id, not the sub id just set, so clearing the master
        ' id has the same effect here.
        If (Me.SolicitorMasterCustomer.Length = 0 AndAlso Not Me.IsNewObjectFlag) Then
          Me._boolMultipleSolicitorResponceRecieved = True
        End If
      End Set
    End Property

    Private Sub SetFundSolicitor()
      Dim solicitorListString As String = String.Empty
      Dim SolicitorList As IFundRaisingCustomerSolicitorTeams
      Dim Solicitor As IFundRaisingCustomerSolicitorTeam

      ' Runs only until a solicitor has been resolved or cleared.
      If (Not Me._boolMultipleSolicitorResponceRecieved) Then

        ' Selects active teams for the bill-to customer that began on or before the order date and
        ' have no end date or end on or after it.
        SolicitorList = CType(Me.GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingCustomerSolicitorTeams"), IFundRaisingCustomerSolicitorTeams)
        SolicitorList.Filter.Add("OrganizationId", Me.OrganizationId)
        SolicitorList.Filter.Add("OrganizationUnitId", Me.OrganizationUnitId)
        SolicitorList.Filter.Add("MasterCustomerId", Me.OrderMaster.BillMasterCustomerId)
        SolicitorList.Filter.Add("SubCustomerId", CStr(Me.OrderMaster.BillSubCustomerId))
        SolicitorList.Filter.Add("BeginDate", QueryOperatorEnum.LessThanOrEqual, CALNENIX.Common.Functions.InvariantDateFormat(Me.OrderMaster.OrderDate))
        SolicitorList.Filter.Add("ActiveFlag", "Y")
        SolicitorList.Filter.Add(New FilterItem(" END_DATE IS NULL Or END_DATE >= " & CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(Me.OrderMaster.OrderDate))))
        SolicitorList.Fill()

        ' Exactly one match, or several on a WEB order, assigns the first team's solicitor and
        ' marks resolution done.
        If SolicitorList.Count = 1 OrElse (SolicitorList.Count > 1 AndAlso Me.OrderMaster.OrderMethodCodeString = "WEB") Then
          Me.SolicitorMasterCustomer = SolicitorList.Item(0).SolicitorMasterCustomer
          Me.SolicitorSubCustomer = SolicitorList.Item(0).SolicitorSubCustomer
          Me._boolMultipleSolicitorResponceRecieved = True
        ElseIf SolicitorList.Count > 1 Then
          For Each Solicitor In SolicitorList
            If solicitorListString.Length > 0 Then
              solicitorListString += "," & Solicitor.FundRaisingCustomerSolicitorTeamId
            Else
              solicitorListString &= Solicitor.FundRaisingCustomerSolicitorTeamId
            End If
          Next
          Me.RaiseMultipleSolicitorValidationIssue(solicitorListString)
        End If
      End If
    End Sub

    Private Sub RaiseMultipleSolicitorValidationIssue(ByVal strTeamId As String)
      Dim strKey As String = String.Empty
      Dim oValidationIssue As MultipleSolicitorFoundIssue = Nothing
      ' Any earlier issue under the same key is removed so the fresh issue replaces it.
      strKey = MultipleSolicitorFoundIssue.GetKey(Me)
      oValidationIssue = CType(Me.ValidationIssues.Item(strKey), MultipleSolicitorFoundIssue)
      If oValidationIssue IsNot Nothing Then
        Me.ValidationIssues.Remove(oValidationIssue)
      End If
      MultipleSolicitorFoundIssue.Add(Me, strTeamId, "Duplicate Solicitors Found.")
      strKey = MultipleSolicitorFoundIssue.GetKey(Me)
      oValidationIssue = CType(Me.ValidationIssues.Item(strKey), MultipleSolicitorFoundIssue)
      ' When the newly added issue already holds a chosen solicitor, the "master-sub" pair is
      ' split on the hyphen; for example "000123-0" gives master "000123" and sub 0. Either way
      ' resolution is marked done and the issue is removed.
      If oValidationIssue IsNot Nothing Then
        If oValidationIssue.SolicitorIdToBeUsed.Length > 0 Then
          Dim strSolicitorValuePair As String = (CType(Me.ValidationIssues.Item(strKey), MultipleSolicitorFoundIssue)).SolicitorIdToBeUsed
          Dim fields() As String = strSolicitorValuePair.Split("-"c)
          Me.SolicitorMasterCustomer = fields(0)
          Me.SolicitorSubCustomer = CInt(fields(1))
        End If
        Me._boolMultipleSolicitorResponceRecieved = True
        Me.ValidationIssues.Remove(strKey)
      End If
    End Sub


  End Class

End Namespace
