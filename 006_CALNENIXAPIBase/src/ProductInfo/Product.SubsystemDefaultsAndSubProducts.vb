' Product-level defaulting and parent-to-sub-product propagation for the partial Product class.
' SetDefaultsBySubSystem branches on a subsystem code: it sets a product type, flags and dates,
' and creates the matching subsystem child record when none exists. CopyInformationOnSubProduct
' and ReplicateToSubProduct push parent values down to sub-products: the first copies exhibition
' dates, badge rules, pricing, class code and space-reduction fees, and the second copies one
' named property to each loaded sub-product. CloneScheduleInfo and RemoveAllObjects support that
' copying. GetTextList and ReturnCusSegmentMembers build filtered collections of product texts and
' customer segment members.
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations

Namespace ProductInfo

    Partial Public Class Product
        Inherits CALNENIX.API.Generated.ProductInfo.Product
#Region "   Support collections   "
#End Region

#Region "  Default values by subsystem  "

#End Region
        ''' <summary>
        ''' Set Default values based on subsystem
        ''' </summary>
        Protected Overridable Sub SetDefaultsBySubSystem(ByVal SubsystemCode As String)
            ' Common product defaults are applied first, so each subsystem branch below only
            ' overrides or adds to them. SubsystemCode must not be Nothing, because ToUpper is
            ' called on it.
            SetProductDefaults()
            'Product.ProductTypeCode should always be validated
            Me.ProductTypeCode.ValidateCode = True
            Dim EM As CALNENIX.API.InventoriedProductInfo.IInventoryProduct
            Dim [SUB] As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
            Dim MBR As CALNENIX.API.MembershipInfo.IMembershipProduct
            Dim MTG As CALNENIX.API.MeetingInfo.IMeetingProduct
            Dim TRN As CALNENIX.API.TranscriptInfo.ITranscriptProduct
            Dim ADV As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct
            Dim ECD As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct
            Dim Audience As CALNENIX.API.ApplicationInfo.IApplicationType
            Dim FND As CALNENIX.API.FundRaisingInfo.IFundRaisingProduct
            ' The match ignores case because the code is upper-cased. "MISC" and any unmatched
            ' code keep only the common defaults. Most branches follow one pattern: read the
            ' subsystem child record and, when it is Nothing, add a new one through the named
            ' Children collection.
            Select Case SubsystemCode.ToUpper
                Case "INV"
                    Me.QuantityPerUnit = 1
                    Me.UnitOfMeasureCode.Code = C_DEFAULT_UNITOFMEASURECODE
                    EM = Me.InventoryProduct
                    If EM Is Nothing Then
                        Me.Children("InventoryProduct").AddNew()
                    End If
                Case "MISC"
                Case "SUB"
                    Me.RenewableFlag = True
                    [SUB] = Me.SubscriptionProduct
                    If [SUB] Is Nothing Then
                        Me.Children("SubscriptionProduct").AddNew()
                    End If
                Case "MBR"
                    Me.RenewableFlag = True
                    MBR = Me.MembershipProduct
                    If MBR Is Nothing Then
                        Me.Children("MembershipProduct").AddNew()
                    End If
                ' A meeting product becomes a master-block product when its type is M, COURSE or
                ' EXAMPROCT; any other type is treated as a session or sub-product that inherits
                ' from its parent meeting.
                Case "MTG"
                    ' The type is defaulted, when none is set, before the checks below read ProductTypeCodeString.
                    If String.IsNullOrEmpty(Me.ProductTypeCodeString) Then
                        ProductTypeCode = Me.ProductTypeCode.List("M").ToCodeObject
                    End If
                    MTG = Me.MeetingProduct
                    If MTG Is Nothing Then
                        MTG = Me.Children("MeetingProduct").AddNew()
                    End If

                    ' When no meeting child could be read or created, every parent-driven setting
                    ' below is skipped. The badge defaulting after this block still runs.
                    If MTG IsNot Nothing Then

                        Dim IsMasterBlockProduct As Boolean = False

                        If StringsEqual(Me.ProductTypeCodeString, "M") _
                            OrElse StringsEqual(Me.ProductTypeCodeString, "COURSE") _
                            OrElse StringsEqual(Me.ProductTypeCodeString, "EXAMPROCT") Then

                            IsMasterBlockProduct = True
                        End If

                        If IsMasterBlockProduct Then
                            ' MasterBlock Product can enforce the inventory, sessions cannot!
                        Else
                            ' A non-master meeting takes both enforcement flags from the parent
                            ' meeting. EnforceMasterBlockFlag is unlocked, assigned and then
                            ' locked again with its earlier read-only state, so the lock is
                            ' restored exactly as it was.
                            If ParentProductInfo IsNot Nothing AndAlso ParentProductInfo.MeetingProduct IsNot Nothing Then
                                ' In real-time *the parent product* can always *enforce* the inventory, regardless of its value
                                Dim isReadOnly As Boolean = MTG.ReadOnly("EnforceMasterBlockFlag") ' MasterBlock must be false to be changed!
                                MTG.ReadOnly("EnforceMasterBlockFlag") = False
                                MTG.EnforceMasterBlockFlag = ParentProductInfo.MeetingProduct.EnforceMasterBlockFlag
                                MTG.ReadOnly("EnforceMasterBlockFlag") = isReadOnly
                                MTG.EnforceInventoryFlag = ParentProductInfo.MeetingProduct.EnforceInventoryFlag
                            End If
                        End If

                        If Not IsParentProduct Then
                            'All *subproducts* have to obey the following rule:
                            '------------------------------------
                            'Subproduct has the same StartTime as the parent.
                            '------------------------------------
                            If ParentProductInfo IsNot Nothing AndAlso ParentProductInfo.MeetingProduct IsNot Nothing Then
                                ' Type "S" sessions keep the parent's full start date and time and
                                ' last one hour, e.g. a parent start of 09:30 gives 09:30 to
                                ' 10:30.
                                If StringsEqual(ProductTypeCodeString, "S") Then
                                    MTG.StartDate = ParentProductInfo.MeetingProduct.StartDate
                                    MTG.EndDate = MTG.StartDate.AddHours(1)
                                Else
                                    ' Other sub-products start at midnight of the parent's start
                                    ' day and end at the same moment. Only the date part is kept
                                    ' when it is turned to a string and parsed back.
                                    MTG.StartDate = Date.Parse(CStr(ParentProductInfo.MeetingProduct.StartDate.Date))
                                    MTG.EndDate = MTG.StartDate
                                End If

                                MTG.AttendanceDefaultFlag = ParentProductInfo.MeetingProduct.AttendanceDefaultFlag
                            End If

                        End If

                    End If
                    ' The badge configuration default comes from the cached organization unit of
                    ' the current business context, and only for the four listed types.
                    If StringsEqual(Me.ProductTypeCodeString, "BADGE") _
                            OrElse StringsEqual(Me.ProductTypeCodeString, "COURSE") _
                            OrElse StringsEqual(Me.ProductTypeCodeString, "EXAMPROCT") _
                            OrElse StringsEqual(Me.ProductTypeCodeString, "M") Then
                        Me.MeetingBadgeConfigMasterId = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).DefaultBadgeId

                    End If
                ' Exhibitions are always master products and never renewable, whatever the earlier
                ' defaults set.
                Case "XBT"
                    ProductTypeCode = Me.ProductTypeCode.List("EXHIBITION").ToCodeObject
                    Me.MasterProductFlag = True
                    Me.RenewableFlag = False
                    If Me.ExhibitionProduct Is Nothing Then
                        Me.Children("ExhibitionProduct").AddNew()
                    End If
                ' The transcript type is always forced here, even when the product already has
                ' another type.
                Case "TRN"
                    ProductTypeCode = Me.ProductTypeCode.List("PRINTED TRANSCRIPT").ToCodeObject
                    TRN = Me.Transcript
                    If TRN Is Nothing Then
                        TRN = Me.Children("Transcript").AddNew()
                    End If
                Case "ADV"
                    ADV = Me.AdvertisingProduct
                    If ADV Is Nothing Then
                        ADV = Me.Children("AdvertisingProduct").AddNew()
                    End If
                    Me.MasterProductFlag = True
                    Me.RenewableFlag = False
                    Me.EligibleForCommissionFlag = False
                ' Certification and facility products only get a fixed product type and no child
                ' record.
                Case "CRT"
                    ProductTypeCode = Me.ProductTypeCode.List("CERTIFICATION").ToCodeObject
                Case "FAC"
                    ProductTypeCode = Me.ProductTypeCode.List("ROOMRESERVATION").ToCodeObject
                ' Digital content delivery uses type "I". Like exhibitions and advertising, it is
                ' a non-renewable master product.
                Case "ECD"
                    ProductTypeCode = Me.ProductTypeCode.List("I").ToCodeObject
                    Me.MasterProductFlag = True
                    Me.RenewableFlag = False
                    ECD = Me.DCDProduct
                    If ECD Is Nothing Then
                        Me.Children("DCDProduct").AddNew()
                    End If
                Case "FND"
                    FND = Me.FundRaisingProduct
                    If FND Is Nothing Then
                        FND = Me.Children("FundRaisingProduct").AddNew()
                    End If
                    ' The cached application type for this subsystem can supply a primary product
                    ' type. It replaces the current type only when it is non-empty and different.
                    Audience = CachedApplicationData.ApplicationDataCache.ApplicationType(SubsystemCode, "PRODUCT_TYPE")
                    If Audience IsNot Nothing AndAlso Not String.IsNullOrEmpty(Audience.PrimaryCode) Then
                        If Not StringsEqual(ProductTypeCodeString, Audience.PrimaryCode) Then
                            ProductTypeCode = ProductTypeCode.List(Audience.PrimaryCode).ToCodeObject
                        End If
                    End If
                    ' This runs after the possible type change, so the flag reflects the final
                    ' type. It is True only for ASSET, CASH, PLEDGE and MATCHING_GIFT, and False
                    ' for every other type.
                    CreateTransactionFlag = StringInArr(Me.ProductTypeCodeString, "ASSET", "CASH", "PLEDGE", "MATCHING_GIFT")
                    DirectPriceUpdateFlag = True
            End Select

        End Sub

        ''' <summary>
        ''' Returns a new customer segment member collection, filled with the rows that match one
        ''' segment rule and both qualifiers. Each call builds and fills a separate collection.
        ''' </summary>
        Private Function ReturnCusSegmentMembers(ByVal pSegmentRuleCode As String, ByVal pSegmentQualifier1 As String, ByVal pSegmentQualifier2 As String) As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers
            Dim sql As New System.Text.StringBuilder()
            Dim _CustomerSegmentMembersOnProduct As CALNENIX.API.CustomerInfo.ICustomerSegmentMembers
            _CustomerSegmentMembersOnProduct = DirectCast(GetCollection(NamespaceEnum.CustomerInfo, "CustomerSegmentMembers"), CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)

            With sql
                ' The three values are quoted by QuoteString and joined with "and" into one filter
                ' expression.
                .Append(" segment_rule_code=" + Common.Functions.QuoteString(pSegmentRuleCode))
                .Append(" and segment_qualifier1=" + Common.Functions.QuoteString(pSegmentQualifier1))
                .Append(" and segment_qualifier2=" + Common.Functions.QuoteString(pSegmentQualifier2))
                ' The org and org unit tests also accept rows stored under '[ALL]', so shared
                ' segment rows appear next to the current context's own rows.
                .Append(" and org_id in ( ")
                .Append(Common.Functions.QuoteString(BusinessContext.OrgId) + ",'[ALL]'")
                .Append(" ) ")
                .Append(" and org_unit_id in ( ")
                .Append(Common.Functions.QuoteString(BusinessContext.OrgUnitId) + ",'[ALL]'")
                .Append(" ) ")
            End With

            ' The filter must be added before Fill, because Fill loads only the rows that match
            ' it.
            With _CustomerSegmentMembersOnProduct
                .Filter.Add(New CALNENIX.API.Core.FilterItem(sql.ToString()))
                .Fill()
            End With
            Return _CustomerSegmentMembersOnProduct
        End Function

        ''' <summary>
        ''' Aligns an exhibition sub-product with its parent exhibition. ParentProductInfo and both
        ''' ExhibitionProduct records must exist, because they are read without any null check.
        ''' </summary>
        Private Sub CopyInformationOnSubProduct()
            ' The copy-accounts issue is raised only once, since an existing key is left alone. It
            ' is also not raised while the product is being copied.
            If Not ValidationIssues.Contains(CopyAccountsIssue.GetKey(Me)) Then
                If Not Me.IsProductBeingCopied() Then
                    CopyAccountsIssue.Assert(True, Me)
                End If
            End If

            Dim oExhibitionSpaceReductionFee As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFee

            Dim oParentExhibitionProduct As CALNENIX.API.ExhibitionInfo.IExhibitionProduct = Me.ParentProductInfo.ExhibitionProduct

            Dim bParentEnforceInventory As Boolean
            ' bParentEnforceInventory stays False for every type except BOOTH, which takes the
            ' parent exhibition's flag.
            If StringsEqual(ProductTypeCodeString, "BOOTH") Then
                ' first setting for specific scenario - BOOTHs
                ' if true, the BOOTHs need to have the same EnforceInventoryFlag as the EXHIBITION parent
                bParentEnforceInventory = ParentProductInfo.ExhibitionProduct.EnforceInventoryFlag
            End If
            SetPropertyReadOnly(ExhibitionProduct, "EnforceInventoryFlag", bParentEnforceInventory, True)

            ' Each date is assigned only when it differs from the parent's, so matching values are
            ' not set again.
            If ExhibitionProduct.StartDate <> oParentExhibitionProduct.StartDate Then
                ExhibitionProduct.StartDate = oParentExhibitionProduct.StartDate
            End If

            If ExhibitionProduct.EndDate <> oParentExhibitionProduct.EndDate Then
                ExhibitionProduct.EndDate = oParentExhibitionProduct.EndDate
            End If

            If ExhibitionProduct.LastRefundDate <> oParentExhibitionProduct.LastRefundDate Then
                ExhibitionProduct.LastRefundDate = oParentExhibitionProduct.LastRefundDate
            End If

            If ExhibitionProduct.LastRegistrationDate <> oParentExhibitionProduct.LastRegistrationDate Then
                ExhibitionProduct.LastRegistrationDate = oParentExhibitionProduct.LastRegistrationDate
            End If

            ' BOOTH and SHARE sub-products inherit the parent's free-badge rules. SHARE also
            ' inherits the share minimum.
            If CALNENIX.Common.Utilities.StringInArr(ProductTypeCodeString, "BOOTH", "SHARE") Then
                ExhibitionProduct.FreeBadgePerSquareUnit = oParentExhibitionProduct.FreeBadgePerSquareUnit
                ExhibitionProduct.FreeBadgeRuleCode = oParentExhibitionProduct.FreeBadgeRuleCode
                ExhibitionProduct.FreeBadgesPer = oParentExhibitionProduct.FreeBadgesPer
                ExhibitionProduct.MinFreeBadgesPrimary = oParentExhibitionProduct.MinFreeBadgesPrimary
            End If
            If StringsEqual(ProductTypeCodeString, "SHARE") Then
                ExhibitionProduct.MinFreeBadgesShare = oParentExhibitionProduct.MinFreeBadgesShare
            End If

            ' defaulting available date on the BOOTH to the EXHIBITION date
            If AvailableDate <> ParentProductInfo.AvailableDate Then
                ' AvailableDate is unlocked only when it must change, but it is locked in every
                ' case afterwards. ExpirationDate below follows the same pattern.
                MyBase.ReadOnly("AvailableDate") = False
                AvailableDate = ParentProductInfo.AvailableDate
            End If
            MyBase.ReadOnly("AvailableDate") = True

            If ExpirationDate <> ParentProductInfo.ExpirationDate Then
                MyBase.ReadOnly("ExpirationDate") = False
                ExpirationDate = ParentProductInfo.ExpirationDate
            End If
            MyBase.ReadOnly("ExpirationDate") = True

            ' This assignment applies to every type. It overrides any different value from the
            ' BOOTH-specific step above, so all sub-products end up with the parent's
            ' EnforceInventoryFlag.
            ExhibitionProduct.EnforceInventoryFlag = oParentExhibitionProduct.EnforceInventoryFlag
            ExhibitionProduct.ReadOnly("BoothPricingCode") = False
            ' BOOTH takes the parent's pricing code as it is. Every other type takes the "PRODUCT"
            ' entry from the parent code's list.
            If StringsEqual(ProductTypeCodeString, "BOOTH") Then
                ExhibitionProduct.BoothPricingCode = oParentExhibitionProduct.BoothPricingCode
            Else
                ExhibitionProduct.BoothPricingCode = oParentExhibitionProduct.BoothPricingCode.List("PRODUCT").ToCodeObject
            End If

            ' The pricing code stays editable only for EXHIBITION and BOOTH types, and is locked
            ' for all others.
            ExhibitionProduct.ReadOnly("BoothPricingCode") = Not StringInArr(ProductTypeCodeString, "EXHIBITION", "BOOTH")

            ' always the same product class id on the parent and children
            If Not Utilities.StringsEqual(Me.ProductClassCodeString, Me.ParentProductInfo.ProductClassCodeString) Then
                ' this is system managed so it should be flagged as read only by default
                MyBase.ReadOnly("ProductClassCode") = False
                ' The class code is unlocked for this assignment and locked again after it.
                Me.ProductClassCode = ParentProductInfo.ProductClassCode
                ' The class code always matches the parent's and stays locked after alignment.
                MyBase.ReadOnly("ProductClassCode") = True
            End If

            ' copy SpaceReductionFees
            If Me.ExhibitionProduct.SpaceReductionFees.Count > 0 Then
                ' Existing fees are removed before cloning, so repeated calls copy the parent's
                ' fees instead of piling up duplicates.
                RemoveAllObjects(Me.ExhibitionProduct.SpaceReductionFees)
            End If
            For Each oExhibitionSpaceReductionFee In oParentExhibitionProduct.SpaceReductionFees
                Me.CloneScheduleInfo(oExhibitionSpaceReductionFee, Me.ExhibitionProduct.SpaceReductionFees)
            Next
        End Sub


        ''' <summary>
        ''' Adds a new item to the target collection and copies every column of the source item's
        ''' row into it. It returns the new item.
        ''' </summary>
        Private Function CloneScheduleInfo(ByVal SourceProductObject As CALNENIX.API.Core.IBusinessObject, ByVal CopiedProductObject As CALNENIX.API.Core.IBusinessObjectCollection) As CALNENIX.API.Core.IBusinessObject

            Dim NewExhibitionSpaceReductionFee As CALNENIX.API.Core.IBusinessObject = CopiedProductObject.AddNew
            Dim cName As String
            ' The loop goes over the source table's columns, so the new row must have columns with
            ' the same names.
            For Each c As DataColumn In SourceProductObject.SourceRow.Table.Columns
                cName = c.ColumnName.ToLower
                Select Case cName
                    ' product_id is skipped, so the new row keeps the value it got from AddNew
                    ' instead of the source product's id.
                    Case "product_id"
                    Case "concurrency_id"
                        ' concurrency_id is reset to 0 for the new row rather than copied from the
                        ' source.
                        NewExhibitionSpaceReductionFee.SourceRow.Item(cName) = 0
                    Case Else
                        ' default the properties not assigned anything in the overrides
                        NewExhibitionSpaceReductionFee.SourceRow.Item(cName) = SourceProductObject.SourceRow.Item(cName)
                End Select
            Next

            Return NewExhibitionSpaceReductionFee
        End Function

        ''' <summary>
        ''' Pushes the current value of one property, named by PropertyName, from each sub-product's
        ''' parent onto that sub-product. This happens only when this product has been modified.
        ''' </summary>
        Private Sub ReplicateToSubProduct(ByVal PropertyName As String)

            ' A count of one or less is taken to mean the list is not loaded yet, and it is
            ' filled. A list already holding more than one entry is left as it is.
            If Me.SubProductsWithParent.Count <= 1 Then
                ' if filled by overrides, don't re-fill this property
                Me.SubProductsWithParent.Fill(True, True, False)
            End If
            Dim oSelectedProductInfo As CALNENIX.API.ProductInfo.IProduct
            ' Nothing is replicated for an unmodified product or when only one entry exists.
            If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Modified AndAlso Me.SubProductsWithParent.Count > 1 Then
                For Each oSelectedProductInfo In Me.SubProductsWithParent
                    ' The entry whose ParentProduct equals its own ProductCode is skipped. That
                    ' leaves only real sub-products to update.
                    If Not StringsEqual(oSelectedProductInfo.ParentProduct, oSelectedProductInfo.ProductCode) Then
                        With oSelectedProductInfo
                            'Forcibly update subproduct regardless of backdoor or not.
                            .SetPropertyValue(.Schema.Item(PropertyName), .ParentProductInfo.GetPropertyValue(PropertyName), CALNENIX.Enumerations.ValuePropogationFlags.ForceChange)
                        End With

                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds one of five cached text lists from TextList, keeping only the entries whose
        ''' text type matches. Each call replaces the earlier list for that type, and an unknown
        ''' type changes nothing.
        ''' </summary>
        Private Sub GetTextList(ByVal TextType As String)
            Dim CurrentProductText As CALNENIX.API.ProductInfo.IProductText
            Dim copyID As Long

            If StringsEqual(TextType, "WEB_SHORT") Then
                _LocalTextListShort = GetCollection(NamespaceEnum.ProductInfo, "ProductTextList")
                For Each CurrentProductText In TextList
                    If StringsEqual(CurrentProductText.TextTypeCodeString, TextType) Then
                        _LocalTextListShort.Add(CurrentProductText)
                    End If
                Next
            ElseIf StringsEqual(TextType, "WEB_LONG") Then
                _LocalTextListLong = GetCollection(NamespaceEnum.ProductInfo, "ProductTextList")
                For Each CurrentProductText In TextList
                    If StringsEqual(CurrentProductText.TextTypeCodeString, TextType) Then
                        _LocalTextListLong.Add(CurrentProductText)
                    End If
                Next
            ElseIf StringsEqual(TextType, "PRODUCT_DESCR") Then
                _LocalTextListProductDescription = GetCollection(NamespaceEnum.ProductInfo, "ProductTextList")
                For Each CurrentProductText In TextList
                    If StringsEqual(CurrentProductText.TextTypeCodeString, TextType) Then
                        _LocalTextListProductDescription.Add(CurrentProductText)
                    End If
                Next
            ElseIf StringsEqual(TextType, "RELATED_PROD") Then
                _LocalTextListRelated = GetCollection(NamespaceEnum.ProductInfo, "ProductTextList")
                For Each CurrentProductText In TextList
                    If StringsEqual(CurrentProductText.TextTypeCodeString, TextType) Then
                        ' The ProductTextId is read before Add and written back after it, so a
                        ' related-product text keeps its original id once it is added.
                        copyID = CurrentProductText.ProductTextId
                        _LocalTextListRelated.Add(CurrentProductText)
                        CurrentProductText.ProductTextId = copyID
                    End If
                Next
            ElseIf StringsEqual(TextType, "FND_THANK_YOU") Then
                _LocalThankYouTextList = GetCollection(NamespaceEnum.ProductInfo, "ProductTextList")
                For Each CurrentProductText In TextList
                    If StringsEqual(CurrentProductText.TextTypeCodeString, TextType) Then
                        _LocalThankYouTextList.Add(CurrentProductText)
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Removes every item from the collection, working from the last index down so the
        ''' remaining indexes stay valid. For example, three items are removed at 2, then 1, then 0.
        ''' </summary>
        Public Sub RemoveAllObjects(ByVal oCollection As CALNENIX.API.Core.IBusinessObjectCollection)
            If oCollection.Count > 0 Then
                For intIndex As Integer = oCollection.Count - 1 To 0 Step -1
                    oCollection.RemoveAt(intIndex)
                Next
            End If
        End Sub

    End Class
End Namespace
