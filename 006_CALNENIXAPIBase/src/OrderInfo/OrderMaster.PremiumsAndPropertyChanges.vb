Imports System.Collections.Specialized
Imports CALNENIX.CommunicationLayer.BusinessLayer
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations
Imports Milerel.ApplicationServices.FinancialServices
Imports Milerel.DataServices.Common.BusinessObjects
Imports Milerel.DataServices.Common
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations.FundRaisingInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.CommunicationLayer.Enumerations.OrderInfo
Imports CALNENIX.Enumerations.SplitReplaceInfo
Imports CALNENIX.CommunicationLayer.Enumerations.CommonInfo
Imports CALNENIX.Shared

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Properties "

#End Region

        ''' <summary>
        ''' Returns the line numbers of premium lines added under a fundraising CASH or PLEDGE line.
        ''' The list is empty for any other line, a line with no appeal, or an appeal with no
        ''' premiums. Callers must check IsDetailErrorExists, because a failure returns only the
        ''' lines finished before it.
        ''' </summary>
        Private Function GetFundPremiumOrderDetails(ByVal oParentOrderDetail As IOrderDetail, ByVal CurrentLineNo As Integer) As ArrayList
            Dim oPackageOrderDetail As OrderDetail = Nothing
            Dim LastLineNo As Integer = CurrentLineNo
            Dim oPremiumOrderDetail As IOrderDetail = Nothing
            Dim oFundPremium As IFundRaisingAppealPremium = Nothing
            Dim oFundPremiums As IFundRaisingAppealPremiums = Nothing
            Dim oFundPremiumLines As New ArrayList


            If Not (oParentOrderDetail.Subsystem = "FND" AndAlso Utilities.StringInArr(oParentOrderDetail.ProductTypeCodeString, "CASH", "PLEDGE")) Then
                Return oFundPremiumLines
            End If

            'If Appeal is not defined, return from the function
            If oParentOrderDetail.Appeal.Length = 0 Then
                Return oFundPremiumLines
            End If

            'If there is no fundraising appeal reference, return.
            If oParentOrderDetail.FundRaisingAppeal Is Nothing Then
                Return oFundPremiumLines
            End If

            'If there are no premiums in the appeal, return
            If oParentOrderDetail.FundRaisingAppeal.Premiums.Count = 0 Then
                Return oFundPremiumLines
            End If

            oFundPremiums = oParentOrderDetail.FundRaisingAppeal.Premiums
            ' Premiums are visited from the highest QualifyingAmount down, and every premium at or
            ' below BaseUnitPrice qualifies, not only the top one. With premiums of 100, 50 and 25
            ' and a base price of 60, the 50 and 25 premiums are added in that order and get
            ' consecutive line numbers after CurrentLineNo.
            oFundPremiums.Sort("QualifyingAmount", ComponentModel.ListSortDirection.Descending)

            'Add all qualified premiums to order.
            For Each oFundPremium In oFundPremiums
                'First, see if the same premium has been already added to the order at  this level
                oPremiumOrderDetail = GetExistingPremium(oFundPremium.ProductId, oParentOrderDetail.RelatedLineNumber, oFundPremium.Quantity)
                'If the Offer Qualifies for the premium then    
                If oFundPremium.QualifyingAmount <= oParentOrderDetail.BaseUnitPrice AndAlso oFundPremium.ProductInfo.ValidFlag AndAlso oParentOrderDetail.FundRaisingAppeal.ActiveFlag Then
                    ' An appeal EndDate of DateTime.MinValue means the appeal has no end date. The
                    ' order date must also be on or after both the product's available date and
                    ' the appeal's begin date.
                    If oParentOrderDetail.OrderDate >= oParentOrderDetail.Product.AvailableDate AndAlso oParentOrderDetail.OrderDate >= oParentOrderDetail.FundRaisingAppeal.BeginDate AndAlso (oParentOrderDetail.OrderDate <= oParentOrderDetail.FundRaisingAppeal.EndDate OrElse oParentOrderDetail.FundRaisingAppeal.EndDate = DateTime.MinValue) Then
                        'Add the Order detail to the Order only when the Account validation in Order Detail HAS BEEN SUCCESSFUL. So, the logic to add the
                        'order detail to the order is moved after ComputePricing.. Hence the variable is introduced.
                        If oFundPremium.AddToOrderFlag AndAlso oPremiumOrderDetail Is Nothing Then
                            oPackageOrderDetail = DirectCast(Details.AddNew, OrderDetail) 'Adding order detail object
                            With oPackageOrderDetail
                                .PreventRecursion = True
                                .ProductId = oFundPremium.ProductId
                                .LineTypeCode.Code = "IC" 'To prevent order date components being added to event descrNew when Product is set.

                                .OrderDate = oParentOrderDetail.OrderDate

                                .OrderMaster = oParentOrderDetail.OrderMaster
                                If .IsProductValid Then
                                    .SetPropertyAccess(False)
                                    ' The line number is used up only when the product is valid,
                                    ' so rejected premiums leave no gap in numbering.
                                    LastLineNo += 1 'Increment the line no

                                    .OrderNumber = oParentOrderDetail.OrderNumber
                                    .OrderLineNumber = LastLineNo

                                    .RelatedLineNumber = oParentOrderDetail.OrderLineNumber
                                    .LineLevel = oParentOrderDetail.LineLevel + 1

                                    .LineTypeCode.Code = "IC"

                                    'Set Rate related properites
                                    If Not String.IsNullOrEmpty(oFundPremium.RateStructureString) Then
                                        ' The premium's own rate structure takes precedence, and
                                        ' its rate code is copied only when one is set. Without a
                                        ' premium rate structure, the parent line's rate structure
                                        ' is used and the rate code is left to defaults.
                                        oPackageOrderDetail.RateStructure.Code = oFundPremium.RateStructure.Code
                                        If Not String.IsNullOrEmpty(oFundPremium.RateCodeString) Then
                                            oPackageOrderDetail.RateCode.Code = oFundPremium.RateCode.Code
                                        End If
                                    Else
                                        .RateStructure.Code = oParentOrderDetail.RateStructure.Code
                                    End If
                                    .OrderQuantity = oFundPremium.Quantity
                                    .ShipMasterCustomerId = oParentOrderDetail.ShipMasterCustomerId
                                    .ShipSubCustomerId = oParentOrderDetail.ShipSubCustomerId
                                    .ShipAddressId = oParentOrderDetail.ShipAddressId
                                    .ShipAddressTypeCode.Code = oParentOrderDetail.ShipAddressTypeCode.Code
                                    'Overwrite the ID of the parent package.
                                    .PackageProductId = oParentOrderDetail.ProductId

                                    If .SetDefaultValues() = False Then
                                        IsDetailErrorExists = True
                                        Return oFundPremiumLines
                                    End If

                                    'To prevent pricing issues in Web set Taxable amount to zero J-27938
                                    .BaseUnitPriceTaxable = 0D

                                    .ComputePricing()
                                    .Xrate = oParentOrderDetail.Xrate
                                    .XrateDate = oParentOrderDetail.XrateDate
                                    .AllowPaymentFlag = False
                                    .LineStatusCode = oParentOrderDetail.LineStatusCode


                                    If SetSubSystemValues(oPackageOrderDetail) = False Then
                                        IsDetailErrorExists = True
                                        Return oFundPremiumLines
                                    End If

                                    oFundPremiumLines.Add(.OrderLineNumber)

                                End If
                            End With
                        End If

                        ' Skipping to the next premium here means a qualifying premium that is
                        ' already on the order is kept as it is. Only a premium that fails the
                        ' checks above, and is already on the order, reaches the Delete below.
                        Continue For
                    End If

                End If


                'When an premium is likely to be added to the order, but does not qualify for whatever reason
                'Then Remove it from the order, if it exists
                If oFundPremium.AddToOrderFlag AndAlso oPremiumOrderDetail IsNot Nothing Then Delete(oPremiumOrderDetail.OrderLineNumber)


            Next
            Return oFundPremiumLines
        End Function

        ''' <summary>
        ''' A premium line matches only on line type IC, product, related line and quantity. The
        ''' same premium with a different quantity is not found, and Nothing is returned when
        ''' nothing matches.
        ''' </summary>
        Private Function GetExistingPremium(ByVal ProductId As Long, ByVal RelatedLineNo As Integer, ByVal Quantity As Long) As IOrderDetail
            Dim oParamList As New ListDictionary
            Dim oPremiumOrderDetail As IOrderDetail = Nothing
            Dim oBusinessObject As IBusinessObject = Nothing

            oParamList.Add(ColumnConstants.LineTypeCode, "IC")
            oParamList.Add(ColumnConstants.ProductId, ProductId)
            oParamList.Add(ColumnConstants.RelatedLineNumber, RelatedLineNo)
            oParamList.Add(ColumnConstants.OrderQuantity, Quantity)

            oBusinessObject = Details.FindObject(oParamList)

            If oBusinessObject IsNot Nothing Then oPremiumOrderDetail = DirectCast(oBusinessObject, IOrderDetail)

            Return oPremiumOrderDetail
        End Function


        ''' <summary>
        ''' Returns the line numbers of chapter lines, their components and their CAC products. The
        ''' list is empty when the membership group is missing, zip links are disabled or there are
        ''' none.
        ''' </summary>
        Private Function GetZipLinkedOrderDetails(ByVal ParentDetail As IOrderDetail, ByVal LastLineNo As Integer) As ArrayList
            Dim oZipLinkedProduct As IOrderDetail
            Dim SubOrderDetails As New ArrayList
            Dim oComponentDetails As New ArrayList
            Dim ComponentLines As New ArrayList
            ' Line numbers are held as Int16 here, so LastLineNo and every line added after it
            ' must stay within 32767.
            Dim iDetailLineNo As Int16 = LastLineNo
            Dim ComponentDetailLineNo As Int16
            Dim oMemberGroupDtl As IMembershipGroupDetail
            Dim oZipLinks() As String
            Dim sZipLinks As String
            Dim arrExcludedProducts() As String
            Dim arrExcludeDelimited() As String


            oMemberGroupDtl = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(OrganizationId, OrganizationUnitId, ParentDetail.Product.MembershipProduct.MemberGroupString, ParentDetail.Product.MembershipProduct.Level1)

            'If Membership group detail is null, then return from here do not move forward as no need to check zip details.
            If oMemberGroupDtl Is Nothing Then
                Return SubOrderDetails
            End If

            ' 24284: Check if zip links should be included. If disabled, ignore zip link creation
            If Not oMemberGroupDtl.IncludeZipLinksFlag Then
                Return SubOrderDetails
            End If

            sZipLinks = ParentDetail.GetZipLinkedProducts

            If sZipLinks Is Nothing OrElse sZipLinks.Length = 0 Then Return SubOrderDetails

            oZipLinks = Split(sZipLinks, ",")

            'TI-21341 - The Excluded Chapters will not be pre-populated against valid chapter items in Online for membership upgrades. System will skip this chapter.

            'If ExcludedChaptersFromWebJoin flag has a value, check if Exclusion has been set up for membership package. 
            'If yes = Continue to loop thru Zip link addresses
            'If no = Exit code
            If Not String.IsNullOrEmpty(ExcludedChaptersFromWebJoin) Then
                ' The expected format is "productId|chapter,chapter". Exclusions apply only when
                ' the first part equals the parent ProductId and the second part is not empty. For
                ' example, "1234|55,66" on parent 1234 skips chapters 55 and 66; any other shape
                ' excludes nothing.
                arrExcludedProducts = ExcludedChaptersFromWebJoin.Split("|")
                If arrExcludedProducts.Length = 2 AndAlso String.Equals(ParentDetail.ProductId.ToString(), arrExcludedProducts(0)) AndAlso Not String.IsNullOrEmpty(arrExcludedProducts(1)) Then
                    arrExcludeDelimited = arrExcludedProducts(1).Split(",")
                End If
            End If

            For index As Int16 = 0 To oZipLinks.Length - 1

                'Skip the chapter if it has been specified as Excluded Chapter
                If arrExcludeDelimited IsNot Nothing AndAlso arrExcludeDelimited.Length > 0 AndAlso arrExcludeDelimited.Contains(oZipLinks(index)) Then
                    Continue For
                End If

                oZipLinkedProduct = Details.AddNew
                With oZipLinkedProduct
                    .OrderMaster = Me
                    .PreventRecursion = True
                    .SetPropertyAccess(False)

                    .ProductId = oZipLinks(index)
                    .OrderDate = ParentDetail.OrderDate

                    ' A single invalid chapter product stops the whole loop. The chapters after it
                    ' are not processed, and the lines already created are returned with
                    ' IsDetailErrorExists set.
                    If Not .IsProductValid Then
                        IsDetailErrorExists = True
                        Return SubOrderDetails
                    End If

                    iDetailLineNo += 1
                    .OrderNumber = ParentDetail.OrderNumber
                    .OrderLineNumber = iDetailLineNo
                    .RelatedLineNumber = ParentDetail.OrderLineNumber
                    .LineLevel = ParentDetail.LineLevel + 1

                    'TI-22745
                    'Always assign the Header Rate Structure to the Detail line, 
                    'then check if the RateStructure is valid for Zip Link Product
                    If .RateStructure.List.Contains(RateStructureString) = True Then
                        .RateStructure = RateStructure
                    Else
                        .RateStructure = ParentDetail.RateStructure ' If the RateStructure is not valid for Chapters then we will use Detail RS and pass it to CheckAccount 
                    End If

                    .RateCode = ParentDetail.RateCode
                    .OrderQuantity = 1

                    .ShipAddressId = ParentDetail.ShipAddressId
                    .ShipMasterCustomerId = ParentDetail.ShipMasterCustomerId
                    .ShipSubCustomerId = ParentDetail.ShipSubCustomerId


                    'TI-22745
                    'Include LineStatus in SetDefaultValue methods to validate for GroupHeirarchy
                    If .SetDefaultValues = False Then
                        IsDetailErrorExists = True
                        Return SubOrderDetails
                    End If

                    ' Chapters under a non-IC parent are priced and take the parent's exchange
                    ' rate. Under an IC parent they are not priced; they only inherit the parent's
                    ' dates, and only when they have no initial begin date of their own.
                    If Utilities.StringsEqual(ParentDetail.LineTypeCodeString, "IC") = False Then
                        If .ComputePricing = False Then
                            IsDetailErrorExists = True
                            Return SubOrderDetails
                        End If

                        .Xrate = ParentDetail.Xrate ' set xrate from zip header to zip detail
                        .XrateDate = ParentDetail.XrateDate

                    ElseIf .InitialBeginDate = Nothing Then

                        'Set Begin and EndDates on order line
                        .InitialBeginDate = ParentDetail.InitialBeginDate
                        .CycleBeginDate = ParentDetail.CycleBeginDate
                        .CycleEndDate = ParentDetail.CycleEndDate
                    End If

                    'Fix for TI-21057
                    If Utilities.StringsEqual(.LineStatusCodeString, "A") AndAlso Utilities.StringsEqual(ParentDetail.LineStatusCodeString, "P") Then
                        .LineStatusCode.Code = "P"
                    End If
                    ' Product type P makes the chapter a package line (PK); any other type makes
                    ' it IP.
                    .LineTypeCode.Code = CType(IIf(Utilities.StringsEqual(.ProductTypeCode.Code, "P"), "PK", "IP"), String)

                    If SetSubSystemValues(oZipLinkedProduct) = False Then
                        IsDetailErrorExists = True
                        Return SubOrderDetails
                    End If
                    ' Invariant culture keeps the month abbreviation in English whatever the UI
                    ' culture is.
                    .Description = .ParentProduct & " - " & .Product.ShortName & " " + .CycleBeginDate.ToString("dd-MMM-yyyy", Globalization.DateTimeFormatInfo.InvariantInfo) & " to " & .CycleEndDate.ToString("dd-MMM-yyyy", Globalization.DateTimeFormatInfo.InvariantInfo)
                    SubOrderDetails.Add(.OrderLineNumber)

                    'Get Components of this SubPackage
                    oComponentDetails = GetComponentOrderDetails(oZipLinkedProduct, oZipLinkedProduct.ProductId, iDetailLineNo)

                    For ComponentDetailLineNo = 0 To oComponentDetails.Count - 1
                        SubOrderDetails.Add(oComponentDetails(ComponentDetailLineNo))
                        iDetailLineNo += 1
                    Next

                    'The Incentive Products are added in GetAndCreateCACProducts, with Incentive Related Line Number.
                    ComponentLines = GetAndCreateCACProducts(oZipLinkedProduct, iDetailLineNo)
                    ' This returns Nothing rather than the list, so the line numbers gathered so
                    ' far are lost. Callers must handle Nothing as well as an empty list.
                    If IsDetailErrorExists Then Return Nothing

                    For ComponentDetailLineNo = 0 To ComponentLines.Count - 1
                        SubOrderDetails.Add(ComponentLines(ComponentDetailLineNo))
                        iDetailLineNo += 1
                    Next

                End With

            Next index

            Return SubOrderDetails
        End Function

        ''' <summary>
        ''' Market and list codes are always locked and unlocked together.
        ''' </summary>
        Private Sub SetMKTFieldsReadonly(ByVal boolReadonly As Boolean)
            MyBase.ReadOnly(ColumnConstants.MarketCode) = boolReadonly
            MyBase.ReadOnly(ColumnConstants.ListCode) = boolReadonly
        End Sub

        ''' <summary>
        ''' Returns False only for a non-empty key code without KeyCodeInfo. A valid key code copies
        ''' its market and list codes and locks them. An empty or invalid code clears them and
        ''' leaves them editable.
        ''' </summary>
        Public Overrides Function OnKeyCodeChange() As Boolean

            Dim bKeyCodeInvalid As Boolean

            bKeyCodeInvalid = MyBase.KeyCode.Length > 0 AndAlso Me.KeyCodeInfo Is Nothing
            InvalidKeyCodeIssue.Assert(bKeyCodeInvalid, Me)

            If MyBase.KeyCode.Length > 0 AndAlso Not Me.KeyCodeInfo Is Nothing Then
                ' The fields are unlocked before writing because a previous key code may have left
                ' them read-only.
                SetMKTFieldsReadonly(False)
                MarketCode = KeyCodeInfo.MarketCode
                ListCode = KeyCodeInfo.ListCode
                SetMKTFieldsReadonly(True)
            Else
                SetMKTFieldsReadonly(False)
                MarketCode = ""
                ListCode = ""
            End If

            Return Not bKeyCodeInvalid
        End Function


        ''' <summary>
        ''' Preserve and propogate vaue changes for specific columns for WEB updates
        ''' </summary>
        ''' <param name="ColName"></param>
        ''' <param name="OldValue"></param>
        ''' <remarks>If the order is a Web Order, get the original value from the database in case
        ''' propogation fails so that it may be restored.  Then, call the regular validate method.</remarks>
        Private Overloads Sub ValidatePropertyChange(ByVal ColName As String, ByVal OldValue As String)
            ' This runs only for WEB orders that have no snapshot yet. Once a snapshot exists,
            ' OldValue is ignored.
            If OrderMethodCode.Code = "WEB" AndAlso _PreservedOrderMaster Is Nothing Then
                IsDataPreserved = False  ' setting IsDataPreserved to false - to do a refreshcache and preserve the data to instantiate _PreservedOrderMaster
                PreserveData()

                Dim sColName As String = CStr(Schema.GetPropertyToColumnMap.Item(ColName))
                _PreservedOrderMaster.SetValue(ColName, 0, OldValue)
            End If
            ValidatePropertyChange(ColName)
        End Sub
        ''' <summary>
        ''' Validate user changes (based upon change to non-derived field)
        ''' </summary>
        ''' <param name="ColName"></param>
        ''' <remarks></remarks>
        Private Overloads Sub ValidatePropertyChange(ByVal ColName As String)

            Dim oOrderDetail As IOrderDetail
            Dim bListCodeInvalid As Boolean, LongOriginalValue As Long
            Try
                'Disable notifications
                Container.DisableNotifyPropertyChange(True)

                'If the underlying row has been reset to discard changes, then return
                If SourceRow.RowState = System.Data.DataRowState.Detached OrElse SourceRow.RowState = System.Data.DataRowState.Unchanged Then
                    Return
                End If

                IsDetailErrorExists = False 'By default there is no issue in the Order detail , set it to False.

                ' Every Return below that follows this line has to set _PreventRecursion back to
                ' False itself, because the Finally block only restores notifications. The Return
                ' above comes before the flag is set, so it needs no reset.
                _PreventRecursion = True 'Prevent the Recursive call.

                'If web, capture previous value
                'if active cart and propogating changes in web, then preserve ordermaster to reset if propogation fails 
                If ObjectState = OrderObjectState.ActiveCart OrElse ObjectState = OrderObjectState.Preserved _
                OrElse (ObjectState = OrderObjectState.Original AndAlso Utilities.StringsEqual(OrderMethodCodeString, "WEB")) Then

                    ' Only the first change captures a snapshot, and it takes the row's original
                    ' column value rather than the new one. Reverts below therefore go back to the
                    ' value held before editing started, not to the last valid entry.
                    If _PreservedOrderMaster Is Nothing Then
                        IsDataPreserved = False  ' setting IsDataPreserved to false - to do a refreshcache and preserve the data to instantiate _PreservedOrderMaster
                        PreserveData()

                        Dim sColName As String = CStr(Schema.GetPropertyToColumnMap.Item(ColName))
                        ' SetValue is keyed by property name, while the original value is read
                        ' through the schema's column name for that property.
                        _PreservedOrderMaster.SetValue(ColName, 0, Schema.ValueProperties.Column(sColName).GetOriginalColumnValue(SourceRow))
                    End If

                End If

                Select Case ColName
                    Case ColumnConstants.OrderMethodCode
                        If Details.Count > 0 Then
                            RecomputeOrderLines("OrderMethodCode", OrderMethodCode, 0)     ' recalculate Web/Non-Web prices

                        End If

                    Case ColumnConstants.MarketCode

                        'Validate the Market Code select by the user and revert the field value in the field if the entry is invalid
                        If IsMarketCodeValid() = False Then
                            _PreventRecursion = True

                            MarketCode = _PreservedOrderMaster.GetValue(ColumnConstants.MarketCode, 0)

                            NotifyPropertyChanged("MarketCode") 'Notify the UI

                            _PreventRecursion = False
                            Return
                        End If

                        ' Web orders are not repriced on a market code change.
                        If Details.Count > 0 AndAlso OrderMethodCode.Code <> "WEB" Then
                            RecomputeOrderLines("MarketCode", MarketCode, 0)   ' recalculate MarketingCode discounts
                        End If

                    Case ColumnConstants.CouponCode

                        ' Coupon changes are handled only for non-web orders that have lines. A
                        ' new coupon is pushed to every line. A cleared coupon undoes coupon-based
                        ' free shipping, using the previous coupon from the snapshot.
                        If OrderMethodCode.Code <> "WEB" AndAlso Details.Count > 0 Then
                            If Not String.IsNullOrEmpty(CouponCode) Then
                                For Each oOrderDetail In Details
                                    oOrderDetail.CouponCode = Me.CouponCode
                                Next
                            ElseIf (FreeShippingID.Length > 0 AndAlso FreeShippingQualificationTypeString = "COUPON") Then
                                'If the Coupon Code is removed in Order Header, then the FreeShippingID is set then we need to unset the same
                                UndoFreeShippingCouponForDetails(_PreservedOrderMaster.GetValue(ColumnConstants.CouponCode, 0))
                            End If

                        End If
                    Case ColumnConstants.ListCode

                        ' An empty list code is valid; only a non-empty code without ListCodeInfo
                        ' is rejected.
                        bListCodeInvalid = MyBase.ListCode.Length > 0 AndAlso ListCodeInfo Is Nothing

                        'Assert the Validation results for List Code
                        InvalidListCodeIssue.Assert(bListCodeInvalid, Me)

                        If bListCodeInvalid Then

                            _PreventRecursion = True ' if actvieissue is raised change the listcode to previously valid value
                            ListCode = _PreservedOrderMaster.GetValue(ColumnConstants.ListCode, 0)

                            NotifyPropertyChanged("ListCode") 'Notify the UI

                            _PreventRecursion = False

                            Return
                        Else
                            If Details.Count > 0 Then
                                RecomputeOrderLines("ListCode", ListCode, 0)          ' recalculate MarketingCode discounts
                            End If
                        End If

                    Case ColumnConstants.ShipAddressId

                        'Calls the Shipping address ID change.
                        'Gets the Master Customer Id and Subcustomer combination details.
                        If OnShipAddressChange() = False Then
                            _PreventRecursion = False
                            Return
                        End If

                    Case ColumnConstants.BillAddressId
                        If OnBillAddressChange() = False Then
                            _PreventRecursion = False
                            Return
                        End If

                    Case ColumnConstants.RateStructure
                        If OnRateStructureChange() = False Then
                            _PreventRecursion = False
                            Return
                        End If

                    Case ColumnConstants.KeyCode
                        If OnKeyCodeChange() = False Then
                            _PreventRecursion = True
                            ' OnKeyCodeChange has already cleared MarketCode and ListCode for an
                            ' invalid key, so all three values are restored from the snapshot. The
                            ' read-only state then follows the restored key code.
                            KeyCode = _PreservedOrderMaster.GetValue("KeyCode", 0)
                            MarketCode = _PreservedOrderMaster.GetValue("MarketCode", 0)
                            ListCode = _PreservedOrderMaster.GetValue("ListCode", 0)
                            NotifyPropertyChanged("KeyCode")
                            SetMKTFieldsReadonly(Not String.IsNullOrEmpty(KeyCode))
                            _PreventRecursion = False
                            Return
                        Else
                            If Details.Count > 0 Then
                                RecomputeOrderLines(ColName, Me.KeyCode, 0)          ' recalculate MarketingCode discounts
                            End If
                        End If


                    ' Master customer ids are not validated on their own. The matching sub
                    ' customer id change performs the check.
                    Case ColumnConstants.ShipMasterCustomerId, ColumnConstants.BillMasterCustomerId, ColumnConstants.AdvertisingAgencyMasterCustomerId

                    Case ColumnConstants.ShipSubCustomerId
                        ' The ship customer is validated only once a master id is present.
                        If ShipMasterCustomerId.Length > 0 AndAlso OnShipCustomerChange() = False Then
                            _PreventRecursion = False
                            Return
                        End If

                    Case ColumnConstants.AdvertisingAgencySubCustomerId
                        If AdvertisingAgencyMasterCustomerId.Length > 0 AndAlso OnAdvertisingAgencyCustomerChange() = False Then
                            _PreventRecursion = False
                            Return
                        End If

                    Case ColumnConstants.AdvertisingContractId

                        ' A contract id of 0 skips validation and goes straight to repricing. An
                        ' invalid non-zero id is reverted: to null when there is no snapshot or
                        ' the preserved id is 0, otherwise to the preserved id.
                        If AdvertisingContractId > 0 AndAlso OnAdvertisingContractIdChange() = False Then
                            'TI-18444  
                            LongOriginalValue = 0

                            If _PreservedOrderMaster IsNot Nothing Then
                                LongOriginalValue = _PreservedOrderMaster.GetValue("AdvertisingContractId", 0)
                            End If

                            If LongOriginalValue = 0 Then
                                MyBase.SetNull("AdvertisingContractId")
                            Else
                                AdvertisingContractId = LongOriginalValue
                            End If

                            _PreventRecursion = False
                            Return
                        Else
                            If Details.Count > 0 Then
                                RecomputeOrderLines(ColName, Me.AdvertisingContractId, 0)           ' recalculate MarketingCode discounts
                            End If
                        End If

                        'AdvertisingRateCardYearCode is a derived field from Advertising Contract. If the AdvertisingRateCardYearCode is overlapping the
                        'AdvertisingContractId, don't do anything on the AdvertisingRateCardYearCode change.
                    Case ColumnConstants.AdvertisingRateCardYearCode
                        'Do nothing


                    Case ColumnConstants.CurrencyCode
                        If OnCurrencyChange() = False Then
                            'Restore the currency code
                            CurrencyCode.Code = _PreservedOrderMaster.GetValue(ColumnConstants.CurrencyCode, 0)
                            _PreventRecursion = False
                            Return
                        End If
                    Case "OrderStatusCode"
                        If OnOrderStatusChange() = False Then
                            'change order status code bind value
                            NotifyPropertyChanged("OrderStatusCode")
                            _PreventRecursion = False 'so it is possible to change to another valid status after invalid change
                            Return
                        End If
                    Case ColumnConstants.BillSubCustomerId
                        ' A missing bill master id records an issue but does not stop processing,
                        ' so the snapshot step below still runs.
                        If BillMasterCustomerId.Length > 0 Then
                            If OnBillCustomerChange() = False Then
                                _PreventRecursion = False
                                Return
                            End If
                        Else
                            ValidationIssues.Add(New InvalidCustomerIssue(Me, OrderCustomer.BillCustomer))
                        End If
                End Select
                'If order header has no bil customer and ship customer then preserve header
                If _PreservedOrderMaster Is Nothing AndAlso BillMasterCustomerId.Length > 0 _
                AndAlso ShipMasterCustomerId.Length > 0 Then
                    IsDataPreserved = False
                    PreserveData()
                End If
                _PreventRecursion = False

            Finally
                ' This runs on every exit, including the early Returns. CurrencyCode and
                ' OrderStatusCode are re-raised after any header change so their bound fields pick
                ' up restored or read-only values.
                Container.DisableNotifyPropertyChange(False)
                'TI-17395 resetting the read-only fields
                NotifyPropertyChanged("CurrencyCode")
                NotifyPropertyChanged("OrderStatusCode")
            End Try
        End Sub

        ''' <summary>
        ''' Validate whether the user select a valid well formed Market Code for the Order
        ''' </summary>
        ''' <returns>Boolean</returns>
        ''' <remarks>added for issue no: TI-23721</remarks>
        Private Function IsMarketCodeValid() As Boolean
            ' An empty market code is valid. A non-empty code must be loaded, active and in effect
            ' on OrderDate, where an unset ValidTo means no end. MarketCodeFreeShippingId is
            ' cleared first, so an invalid code leaves no free shipping id behind.
            Dim bIsValid As Boolean = False

            MarketCodeFreeShippingId = String.Empty

            'If changed marketing code is an empty value or not setting the key code
            'Then setting the basefreeshipping id with empty string
            'Else empty values of Market Code is a valid case
            If MarketCode.Length = 0 Then
                bIsValid = True
                MarketCodeFreeShippingId = String.Empty
            Else
                'First check if the Market Code loaded successfully and if the marketing code has begin date less than order date.
                'If Order date is not empty or Min date then check if the MarketCode has EndDate
                'If there is EndDate then the MarketCode is valid only if EndDate is greater than or equal to Order Date
                If MarketCodeInfo IsNot Nothing AndAlso MarketCodeInfo.ActiveFlag _
                    AndAlso MarketCodeInfo.ValidFrom <= OrderDate AndAlso (MarketCodeInfo.ValidTo = Nothing OrElse MarketCodeInfo.ValidTo >= OrderDate) Then

                    'Validation success so set the FreeShippingId and mark the Market Code as valid
                    ValidateAndSetFreeShippingQualificationsForMarketCode()
                    bIsValid = True

                End If
            End If

            ' The issue is asserted with the inverse result, so a valid code clears any earlier
            ' market code issue.
            InvalidMarketCodeIssue.Assert(Not bIsValid, Me)

            Return bIsValid
        End Function

        ''' <summary>
        ''' The caller's _PreventRecursion value is saved and restored, so a caller already inside
        ''' validation keeps its flag. Address ids are reset to 0 and the codes to empty, for the
        ''' given side only.
        ''' </summary>
        Private Sub ResetCustomerInfo(ByVal CustomerType As OrderCustomer)
            Dim preventset As Boolean

            preventset = _PreventRecursion
            'Prevent recursion
            'If the calling method is not the SetNull, this flag ensures that
            'odVdm.NotifyPropertyChanged/odDataBinding.NotifyPropertyChanged
            'method is not caused unintentionally by SetNull method
            _PreventRecursion = True
            Select Case CustomerType
                Case OrderCustomer.ShipCustomer
                    ShipAddressTypeCode.Code = String.Empty
                    ShipAddressId = 0
                    ShipCustomerClassCode.Code = String.Empty
                    ShipCustomerStatusCode.Code = String.Empty
                Case OrderCustomer.BillCustomer
                    BillAddressTypeCode.Code = String.Empty
                    BillAddressId = 0
                    BillCustomerClassCode.Code = String.Empty
                    BillCustomerStatusCode.Code = String.Empty
            End Select
            'Reset  to the previous value that was set.
            _PreventRecursion = preventset
        End Sub

        ' Added for issue 65000 - Update Ship to customer info in Detail lines when the ship to customer is changed.
        Private Sub PropogateShipCustomerToDetail()

            Dim iRowIndex As Integer
            Dim oOrderDetail As IOrderDetail

            If Details.Count > 0 Then
                With Details
                    For iRowIndex = .Count - 1 To 0 Step -1
                        oOrderDetail = Details.Item(iRowIndex)
                        ' Lines that are null, or that already carry both the header's master and
                        ' sub ship ids, are left untouched.
                        If oOrderDetail Is Nothing OrElse Utilities.StringsEqual(oOrderDetail.ShipMasterCustomerId, ShipMasterCustomerId) AndAlso oOrderDetail.ShipSubCustomerId = ShipSubCustomerId Then
                            Continue For
                        End If
                        ' Only lines without a product take the new ship customer; lines with a
                        ' product keep their own.
                        If oOrderDetail.ProductId = Nothing Then
                            oOrderDetail.ShipMasterCustomerId = ShipMasterCustomerId
                            oOrderDetail.ShipSubCustomerId = ShipSubCustomerId
                        End If
                    Next
                End With
            End If

        End Sub

    End Class
End Namespace
