' Keeps an order line's sub-records consistent with its product and its parent order:
' questionnaire answers, fundraising credits, tribute details, membership associates, hotel
' reservations, premiums, badges, booth shares and downloadable files. Sub-product and premium
' work is handed to the owning OrderMaster with this line passed in, so the new lines point back
' here through RelatedLineNumber. Validation problems are raised and cleared through the line's
' issue objects (Assert True or False), and callers read them from ValidationIssues. Download
' entries live in DCDInfoList and are checked against the product's DCDFiles before they are added
' or reset.
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities

Namespace OrderInfo

Partial Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

    ''' <summary>
    ''' Synchronize the order questions to the latest product parameters
    ''' </summary>
    Public Overrides Function SyncQuestionnaire() As Boolean
        ' Nothing is synced when there is no product, its questionnaire is inactive, or the order
        ' holds no answers yet, so an order with zero answers never gains any here; the result is
        ' True on every path.
        If Not (Product Is Nothing) Then
            If Product.QuestionnaireActiveFlag AndAlso OrderQuestions.Count > 0 Then
                'We Fill the Product Questionnaire without Answers as we will NOT synchronize the Questions back
                Product.ProductQuestions.Fill(False, True, False)
                ' Only active product questions count, so an order answer whose question was
                ' deactivated is removed below. The text-then-id ordering fixes the order in which
                ' missing answers are appended.
                Dim ProductQuestions As List(Of CALNENIX.API.ApplicationInfo.IApplicationProductQuestion) =
                        (From ProductQuestion As API.ApplicationInfo.IApplicationProductQuestion In CType(Product.ProductQuestions, IEnumerable)
                         Where ProductQuestion.ActiveFlag
                        Order By ProductQuestion.QuestionText, ProductQuestion.ApplicationQuestionId Select ProductQuestion).ToList

                ' Walks backwards so that RemoveAt(i) only shifts entries that have already been
                ' visited.
                Dim i As Integer = OrderQuestions.Count - 1
                While i >= 0
                    Dim AnswersCount As Integer = (From ProductQuestion As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion In ProductQuestions
                                 Where ProductQuestion.ApplicationQuestionId = CType(OrderQuestions(i), API.ApplicationInfo.IApplicationQuestionAnswer).ApplicationQuestionId
                                 Select ProductQuestion).Count

                    If AnswersCount = 0 Then
                        'the Order Question was Removed from the product Questionnaire, so we must remove it from the order as well.
                        OrderQuestions.RemoveAt(i)
                    End If
                    i -= 1
                End While

                ' Example: order answers for Q1 and Q2 against active product questions Q2 and Q3
                ' end as Q2 and Q3. Q1 was dropped by the loop above, and Q3 is appended here with
                ' the product question's SortOrder as its QuestionResponseSeq.
                For i = 0 To ProductQuestions.Count - 1
                    Dim NewQuestionsCount As Integer = (From Q As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer In CType(OrderQuestions, IEnumerable)
                                 Where Q.ApplicationQuestionId = ProductQuestions.Item(i).ApplicationQuestionId
                                 Select Q).Count
                    If NewQuestionsCount = 0 Then
                        Dim objNewQuestion As API.ApplicationInfo.IApplicationQuestionAnswer
                        ' The new answer is created inside OrderQuestions by AddNew and is tied to
                        ' the ship-to customer, not the bill-to customer.
                        objNewQuestion = CType(OrderQuestions.AddNew, API.ApplicationInfo.IApplicationQuestionAnswer)
                        objNewQuestion.ApplicationQuestionId = ProductQuestions.Item(i).ApplicationQuestionId
                        objNewQuestion.ProductId = ProductQuestions.Item(i).ProductId
                        objNewQuestion.QuestionResponseSeq = ProductQuestions.Item(i).SortOrder
                        objNewQuestion.MasterCustomerId = Me.ShipMasterCustomerId
                        objNewQuestion.SubCustomerId = Me.ShipSubCustomerId
                        objNewQuestion.RateStructure = ProductQuestions.Item(i).RateStructure
                        objNewQuestion.QuestionText = ProductQuestions.Item(i).QuestionText
                    End If
                Next

            End If
        End If
        Return True
    End Function

    'Returns True if OrderDate is between StartDate and EndDate
    Private Function CheckOrderDateIsInValidRange(ByVal pdtStartDate As Date, ByVal pdtEndDate As Date, ByVal pdtDateToCheck As Date) As Boolean
        ' An end date equal to Nothing (the Date default) means no upper bound. With a start date
        ' after the date being checked, the result is False whatever the end date is. Both bounds
        ' are inclusive.
        If pdtStartDate > pdtDateToCheck OrElse (pdtEndDate <> Nothing AndAlso pdtEndDate < pdtDateToCheck) Then
            Return False
        Else
            Return True
        End If
    End Function

    'Build an collection of Fundraising or Soft credits
    Private Function GetFundraisingCredits(ByVal SoftCreditFlag As Boolean) As API.FundRaisingInfo.IFundRaisingCredits
        Dim objReturn As API.FundRaisingInfo.IFundRaisingCredits = Nothing
        ' The result collection comes from GetCollection and is filled only with credits whose
        ' SoftCreditFlag equals the argument, so passing True gives the soft credits and False the
        ' regular ones.
        objReturn = CType(GetCollection(Enumerations.NamespaceEnum.FundRaisingInfo, "FundraisingCredits"), API.FundRaisingInfo.IFundRaisingCredits)

        Dim objCredit As API.FundRaisingInfo.IFundRaisingCredit
        For Each objCredit In CType(FundraisingCredits, IEnumerable)
            If objCredit.SoftCreditFlag = SoftCreditFlag Then
                objReturn.Add(objCredit)
            End If
        Next
        Return objReturn
    End Function

    'Update properties of Fundraising Credits
    Private Sub UpdateFundRaisingCredits(ByVal PropertyName As String)
        ' Holds each credit's original read-only state for PropertyName so it can be restored
        ' after the forced write.
        Dim ReadOnlyFlag As Boolean = False
        Dim objCredit As API.FundRaisingInfo.IFundRaisingCredit
        If FundraisingCredits.Count > 0 Then 'as soon as a record is created, line 1 credit will automatically be created
            'Update for all credit records if any
            For Each objCredit In CType(FundraisingCredits, IEnumerable)
                ReadOnlyFlag = objCredit.ReadOnly(PropertyName)
                ' The lock is lifted for this property only, so the line's Fund, Campaign or
                ' Appeal can be pushed down even onto locked credits. A name outside those three
                ' just toggles and restores the flag.
                objCredit.ReadOnly(PropertyName) = False
                Select Case PropertyName
                    Case "Fund"
                        objCredit.Fund = Fund
                    Case "Campaign"
                        objCredit.Campaign = Campaign
                    Case "Appeal"
                        objCredit.Appeal = Appeal
                End Select
                objCredit.ReadOnly(PropertyName) = ReadOnlyFlag
            Next
        End If
        ' Household soft credits follow the same rule, but only when householding is enabled and
        ' the line's organization unit sends soft credits to households.
        If [Global].App.ApplicationRuntimeParameters.UseHouseholding AndAlso CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).SoftCreditToHouseholdFlag Then
            If FundraisingHouseholdSoftCredits.Count > 0 Then 'as soon as a record is created, line 1 credit will automatically be created
                'Update for all credit records if any
                Dim objCredit1 As API.FundRaisingInfo.IFundRaisingHouseholdCredit
                For Each objCredit1 In CType(FundraisingHouseholdSoftCredits, IEnumerable)
                    ReadOnlyFlag = objCredit1.ReadOnly(PropertyName)
                    objCredit1.ReadOnly(PropertyName) = False
                    Select Case PropertyName
                        Case "Fund"
                            objCredit1.Fund = Fund
                        Case "Campaign"
                            objCredit1.Campaign = Campaign
                        Case "Appeal"
                            objCredit1.Appeal = Appeal
                    End Select
                    objCredit1.ReadOnly(PropertyName) = ReadOnlyFlag
                Next
            End If
        End If

    End Sub

    'Copy Tribute Information from OrderFund to the FundraisingDetail 
    Private Sub CopyTributeInfo(ByVal FundBO As Core.BusinessObject)
        ' Copies only when the fundraising detail has no tribute type yet and the fund object has
        ' one, so a tribute already on the detail is never overwritten.
        If Not Me.OrderFundRaisingDetail Is Nothing AndAlso
            String.IsNullOrEmpty(Me.OrderFundRaisingDetail.TributeTypeCodeString) AndAlso
            Not FundBO Is Nothing AndAlso
            FundBO.GetPropertyValue("TributeTypeCodeString").ToString.Length > 0 Then
            With Me.OrderFundRaisingDetail
                ' The type string from the fund object is resolved through the code list of the
                ' detail's own TributeTypeCode rather than assigned as raw text.
                .TributeTypeCode = .TributeTypeCode.List(FundBO.GetPropertyValue("TributeTypeCodeString").ToString).ToCodeObject
                .InTributeToDescription = CType(FundBO.GetPropertyValue("InTributeToDescription"), String)
                .InTributeToMasterCustomer = CType(FundBO.GetPropertyValue("InTributeToMasterCustomer"), String)
                .InTributeToSubCustomer = CType(FundBO.GetPropertyValue("InTributeToSubCustomer"), Integer)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Sets the MarketCode and ListCode fields read-only.
    ''' </summary>
    Public Overrides Sub SetMKTFieldsReadonly(ByVal boolReadonly As Boolean)
        ' Both marketing fields always share the same read-only state.
        MyBase.ReadOnly("MarketCode") = boolReadonly
        MyBase.ReadOnly("ListCode") = boolReadonly
    End Sub
    ''' <summary>
    '''  Check the Order Detail Hotel collection to determine if New hotel reservation can be added in Reservation screen.
    ''' </summary>
    ''' <returns>
    '''   True if New hotel can be added.
    ''' </returns>
    Private Function CanCreateNewHotelReservation() As Boolean
        Dim objHotelNewReservation As API.OrderInfo.IOrderDetailHotel = Nothing
        Dim objHotelModifiedReservation As API.OrderInfo.IOrderDetailHotel = Nothing

        ' At most one unsubmitted reservation is allowed: any hotel entry still marked New or
        ' Modified blocks a new one.
        objHotelNewReservation = CType(OrderDetailHotels.FindObject("HotelReservationStatus", "New"), API.OrderInfo.IOrderDetailHotel)
        objHotelModifiedReservation = CType(OrderDetailHotels.FindObject("HotelReservationStatus", "Modified"), API.OrderInfo.IOrderDetailHotel)
        If objHotelNewReservation IsNot Nothing OrElse objHotelModifiedReservation IsNot Nothing Then
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    '''  Check the Order Detail Hotel collection to determine if New Bridge Id can be added in Reservation screen.
    ''' </summary>
    ''' <returns>
    '''   True if New Bridge Id can be added.
    ''' </returns>
    Private Function CanCreateNewBridgeId() As Boolean
        ' With no hotel entries this is the first reservation, so a new bridge id is always
        ' allowed.
        If OrderDetailHotels.Count = 0 Then 'First Reservation
            Return True
        End If

        For Each objOrderDetailHotel As API.OrderInfo.IOrderDetailHotel In CType(OrderDetailHotels, IEnumerable)
            ' Upper-casing the status lets "New" or "new" match "NEW". An empty status is treated
            ' like a pending entry.
            If String.IsNullOrEmpty(objOrderDetailHotel.HotelReservationStatus) OrElse
                StringsEqual(objOrderDetailHotel.HotelReservationStatus.ToUpper, "NEW") OrElse
                StringsEqual(objOrderDetailHotel.HotelReservationStatus.ToUpper, "MODIFIED") Then
                If String.IsNullOrEmpty(objOrderDetailHotel.HotelReservationId) OrElse objOrderDetailHotel.HotelReservationId.Length > 0 Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    Public Overrides Function AddSubProduct(Optional SetRelatedLineNumber As Boolean = False) As Boolean
        ' The order master creates the sub-product line. This line is passed as its parent, and
        ' SetRelatedLineNumber is forwarded unchanged.
        Return OrderMaster.AddSubProduct(Me, SetRelatedLineNumber)
    End Function
    Public Overrides Sub AddRemovePremiums(ProductTuples() As Tuple(Of Long, Boolean, Long))
        ' Each tuple is forwarded as-is to the order master, which adds or removes premium lines
        ' for this detail.
        OrderMaster.AddRemovePremiums(Me, ProductTuples)
    End Sub

    Public Overrides Function IsExistingPremium(ProductId As Long, Quantity As Long) As Boolean
        ' A premium counts as existing only if all four criteria match: line type "IC", the
        ' product, this line as its parent, and the exact quantity. The same product at a
        ' different quantity is not found.
        Dim objCriteria As New Specialized.ListDictionary
        Dim objPremium As API.OrderInfo.IOrderDetail = Nothing
        objCriteria.Add("LineTypeCode", "IC")
        objCriteria.Add("ProductId", ProductId)
        objCriteria.Add("RelatedLineNumber", Me.OrderLineNumber)
        objCriteria.Add("OrderQuantity", Quantity) 'Used when deleting the existing member

        Dim boFound As Core.IBusinessObject = Me.OrderMaster.Details.FindObject(objCriteria)

        If boFound IsNot Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Set the Line Status Code and to display Agency Discount when changing Unit Price
    ''' </summary>
    Public Overrides Function OnBaseUnitPriceChange() As Boolean
        'If 0 then Active
        If Me.BaseUnitPrice = 0 Then
            ' A zero price also zeroes the taxable base. The line becomes active at once unless it
            ' is in the "FND" subsystem or is a CASH product.
            Me.BaseUnitPriceTaxable = 0D
            If Subsystem <> "FND" AndAlso ProductTypeCodeString <> "CASH" Then
                Me.LineStatusCode.Code = "A"
            End If
        Else
            'If new unit price is greater than 0 and Active then set to Pending.
            If LineStatusCodeString = "A" AndAlso IsShortPayReject Then
                ' The only exception is a newly added row that was transferred from another order,
                ' which keeps its active status.
                If SourceRow.RowState <> DataRowState.Added OrElse TransferFromOrder.Length = 0 Then
                    Me.LineStatusCode.Code = "P"
                End If
            End If

            'if the ProductHistory.DirectPriceUpdateFlag is True and when Line Status is 'P' and when price is greater than supervisor limit
            If Not Me.Product Is Nothing AndAlso Me.Product.DirectPriceUpdateFlag AndAlso StringsEqual(LineStatusCodeString, "P") AndAlso
                   StringsEqual(GetDefaultLineStatus(Subsystem), "A") AndAlso Not PriceItem Is Nothing AndAlso
                   Me.PaidAmount >= PriceItem.MinPrice AndAlso Not RateCodeItem Is Nothing AndAlso Not StringsEqual(RateCodeItem.ShortPayProcCodeString, "REJECT") Then
                Me.LineStatusCode = LineStatusCode.List("A").ToCodeObject
            End If
        End If

        ' The agency discount is recalculated only when a percent is set and it was not entered by
        ' hand. Example: price 100, discount 10, adjustment 20, trade-for-service 0, quantity 2
        ' and 15% give (100 - 10 + 20 / 2) * 15 / 100 = 15.00 per unit, then rounded to the order
        ' currency.
        If Me.AgencyDiscountPercent > 0 AndAlso Not ManualAgencyDiscountFlag Then
            AgencyUnitDiscount = ((BaseUnitPrice - BaseUnitDiscount + CDec((BaseAdjustment - BaseTradeForServiceAmount) / OrderQuantity)) * AgencyDiscountPercent) / 100
            AgencyUnitDiscount = Currency.Round(AgencyUnitDiscount, OrderMaster.CurrencyCodeString)
            ' The same formula is applied to the actual-currency amounts so both sets stay in
            ' step.
            ActualAgencyUnitDiscount = ((ActualUnitPrice - ActualUnitDiscount + CDec((ActualAdjustment - ActualTradeForServiceAmount) / OrderQuantity)) * AgencyDiscountPercent) / 100
            ActualAgencyUnitDiscount = Currency.Round(ActualAgencyUnitDiscount, OrderMaster.CurrencyCodeString)
        End If

        ' Always returns True. The status and discount changes are side effects on this line.
        Return True
    End Function

    ''' <summary>
    ''' Create an instance of the IOrderMembershipAssociate BusinessObject if it does not Exist in the Membership Associates collection
    ''' </summary>
    Public Overrides Function CreateMembershipAssociate(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As API.OrderInfo.IOrderMembershipAssociate
        Dim dcCriteria As New Specialized.ListDictionary
        Dim objAssociate As API.OrderInfo.IOrderMembershipAssociate = Nothing
        Dim NewAssociate As API.OrderInfo.IOrderMembershipAssociate = Nothing
        Dim objCustomerBasis As API.CustomerInfo.ICustomerBasisHistory = Nothing
        Dim DuesSchedule As API.MembershipInfo.IMembershipDuesSchedule
        Dim ScheduleDetail As API.MembershipInfo.IMembershipDuesScheduleDetail
        Dim decBasisValue As Decimal
        Dim intAssocCount As Integer
        Dim strMessage As String = String.Empty

        'Start checking limit associates
        MaximumPermissibleAssociatesReached.Assert(False, Me)
        ' The associate cap applies only when the price uses a dues schedule. Without one, any
        ' number of associates can be added.
        If (Me.PriceItem.UseScheduleFlag AndAlso Me.PriceItem.ScheduleId.Length > 0) Then
            If Not IsSchedulesDefined() Then
                Return Nothing
            End If
            ' Only the first schedule on the price item is consulted.
            DuesSchedule = Me.PriceItem.Schedules(0)
            If DuesSchedule.LimitAssociatesFlag Then
                ' A "SCHEDULE" approach reads the allowed count from the schedule detail that
                ' matches the customer's basis. Any other approach uses the schedule's single
                ' default count.
                If StringsEqual(DuesSchedule.ScheduleApproachCodeString, "SCHEDULE") Then
                    objCustomerBasis = GetCustomerBasisHistory()

                    If objCustomerBasis Is Nothing Then
                        Return Nothing
                    End If
                    ' A VALUE basis uses the stored value directly. Otherwise the basis is the
                    ' number of month boundaries between the basis date and the cycle begin date,
                    ' for example 30 for a basis date two and a half years earlier.
                    decBasisValue = CDec(IIf(objCustomerBasis.BasisTypeCodeString = "VALUE", objCustomerBasis.BasisValue, DateDiff(DateInterval.Month, objCustomerBasis.BasisDate, Me.CycleBeginDate)))
                    ScheduleDetail = Me.GetScheduleDetailForBasisValue(decBasisValue)
                    If ScheduleDetail Is Nothing Then
                        Return Nothing
                    Else
                        intAssocCount = ScheduleDetail.AssociatesAllowed
                    End If
                Else
                    intAssocCount = DuesSchedule.DefaultAssociatesAllowed
                End If
                'Check if No of Active associates exceed No of associates allowed in schedule
                If Me.MembershipAssociates.FindAll("AssociateStatusCodeString", "ACTIVE").Length >= intAssocCount Then
                    MaximumPermissibleAssociatesReached.Assert(True, Me)
                    Return Nothing
                End If
            End If
        End If

        'Check if associate is already added to the Associate Collection
        dcCriteria.Add("OrderNumber", Me.OrderNumber)
        dcCriteria.Add("OrderLineNumber", Me.OrderLineNumber)
        dcCriteria.Add("MasterCustomerId", MasterCustomerId)
        ' The criteria identify the associate by this order and line plus the customer id pair, so
        ' the same customer on another line is a different associate.
        dcCriteria.Add("SubCustomerId", Integer.Parse(CType(SubCustomerId, String)))
        objAssociate = CType(Me.MembershipAssociates.FindObject(dcCriteria), API.OrderInfo.IOrderMembershipAssociate)
        ' The issue is raised when the associate already exists and cleared otherwise. In the
        ' existing case the method returns Nothing instead of the found record.
        ExistingAssociateMemberIssue.Assert(Not objAssociate Is Nothing, Me, ShipCustomer.LabelName)
        If objAssociate Is Nothing Then
            NewAssociate = Me.MembershipAssociates.AddNew
            With NewAssociate
                .OrderNumber = Me.OrderNumber
                .OrderLineNumber = Me.OrderLineNumber
                .MasterCustomerId = MasterCustomerId
                .SubCustomerId = Integer.Parse(CType(SubCustomerId, String))
            End With
        End If

        Return NewAssociate
    End Function
    ''' <summary>
    ''' A False result means the badge product was not found, the sub-line was not created, the
    ''' quantity change left validation issues, or the save failed.
    ''' </summary>
    Public Overrides Function AddPaidBadge(ByVal BadgeProductCode As String, Optional ByVal NoOfBadges As Integer = 1) As Boolean
        Dim objProduct As API.ProductInfo.IProduct = GetBadgeProduct(BadgeProductCode)
        If objProduct Is Nothing Then
            Return False
        End If

        ' The badge is added as a sub-product whose related line is this line.
        If OrderMaster.AddSubProduct(objProduct.ProductId, Me.OrderLineNumber) Then
            If NoOfBadges > 1 Then
                ' The first detail with the badge product code that points back to this line
                ' receives the requested quantity. With a single badge the quantity set by
                ' AddSubProduct is kept.
                For Each objOrderDetail As API.OrderInfo.IOrderDetail In OrderMaster.Details
                    If StringsEqual(objOrderDetail.ProductCode, BadgeProductCode) Then
                        If objOrderDetail.RelatedLineNumber = Me.OrderLineNumber Then
                            'Copy parent product quantity to the sub product
                            objOrderDetail.OrderQuantity = NoOfBadges
                            ' Stops before saving so a badge line with validation issues is never
                            ' saved.
                            If CType(objOrderDetail, Core.IBusinessObject).ValidationIssues.Count > 0 Then
                                Return False
                            End If
                            Exit For
                        End If
                    End If
                Next
            End If

            ' Unlike AddBoothShare, this saves the whole order container, and only a successful
            ' save returns True.
            If CType(OrderMaster, Core.IBusinessObject).Container.Save = True Then
                Return True
            End If
        End If
        Return False
    End Function
    Public Overrides Function AddBoothShare(ByVal boothShareProductId As Long, ByVal shareShipMasterCustomerId As String, ByVal shareShipSubCustomerId As Integer) As Boolean
        If OrderMaster.AddSubProduct(boothShareProductId, Me.OrderLineNumber) Then
            ' Change the Share SubProdcut Ship Customer Info
            For Each objOrderDetail As API.OrderInfo.IOrderDetail In OrderMaster.Details
                ' Only lines still in the new state are examined, so a share added earlier for the
                ' same product and parent is left untouched.
                If CType(objOrderDetail, Core.IBusinessObject).ObjectState = Enumerations.BusinessObjectState.NewFlag Then ' Only do for newly added objects
                    If objOrderDetail.ProductId = boothShareProductId AndAlso objOrderDetail.RelatedLineNumber = Me.OrderLineNumber Then
                        ' The ship customer is written only when it differs, which avoids raising
                        ' property changes for equal values.
                        If Not StringsEqual(objOrderDetail.ShipMasterCustomerId, shareShipMasterCustomerId) Then
                            objOrderDetail.ShipMasterCustomerId = shareShipMasterCustomerId
                        End If
                        If Not objOrderDetail.ShipSubCustomerId = shareShipSubCustomerId Then
                            objOrderDetail.ShipSubCustomerId = shareShipSubCustomerId
                        End If
                        ' A pending share under an active parent is made active too.
                        ' PreventRecursion is set around the status write and then put back to its
                        ' earlier value.
                        If objOrderDetail.LineStatusCodeString = "P" AndAlso objOrderDetail.ParentDetail.LineStatusCodeString = "A" Then
                            Dim preventrecursion As Boolean = objOrderDetail.PreventRecursion
                            objOrderDetail.PreventRecursion = True
                            objOrderDetail.LineStatusCode.Code = "A"
                            objOrderDetail.PreventRecursion = preventrecursion
                        End If

                        If CType(objOrderDetail, Core.IBusinessObject).ValidationIssues.Count > 0 Then
                            Return False
                        End If
                        ' Only the first matching new share line is adjusted. If none matches, the
                        ' method still returns True.
                        Exit For
                    End If
                End If
            Next
        Else
            Return False
        End If
        Return True
    End Function

    Public Overrides Function ResetDownloadPermission(FileId As Long) As Boolean
        Dim objOrderDetailECDInfo As CALNENIX.API.OrderInfo.IOrderDetailECDInfo = Nothing
        Dim objDCDFile As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup = Nothing
        objOrderDetailECDInfo = CType(DCDInfoList.FindObject("FileId", FileId), CALNENIX.API.OrderInfo.IOrderDetailECDInfo)
        objDCDFile = CType(Product.DCDFiles.FindObject("FileId", FileId), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)

        ' Only files with limited downloads can be reset. A missing download entry or product file
        ' gives False and changes nothing.
        If Not objOrderDetailECDInfo Is Nothing AndAlso Not objDCDFile Is Nothing AndAlso objDCDFile.LimitedDownloadsFlag Then
            objOrderDetailECDInfo.DownloadCount = 0
            objOrderDetailECDInfo.Status = objOrderDetailECDInfo.Status.List("AVAILABLE").ToCodeObject
            ' The new window starts from the current server time, not the order date as in
            ' AddDCDFiles. For an unknown unit or a zero allowed time, the existing
            ' DownloadUntilDate is kept.
            If StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "DAY") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                objOrderDetailECDInfo.DownloadUntilDate = [Global].ServerDateTime.AddDays(objDCDFile.AllowedTimeToDownload)
            ElseIf StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "MONTH") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                objOrderDetailECDInfo.DownloadUntilDate = [Global].ServerDateTime.AddMonths(objDCDFile.AllowedTimeToDownload)
            ElseIf StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "YEAR") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                objOrderDetailECDInfo.DownloadUntilDate = [Global].ServerDateTime.AddYears(objDCDFile.AllowedTimeToDownload)
            End If
            Return True
        End If
        Return False
    End Function
    Public Overrides Function AddDCDFiles(ByVal FileIDs() As Long) As Boolean
        Dim FileAdded As Boolean = True
        Dim Iterator As Integer
        Dim objOrderDetailECDInfo As API.OrderInfo.IOrderDetailECDInfo

        ' Download files can only be attached to lines in the "ECD" subsystem.
        If Not StringsEqual(Subsystem, "ECD") Then
            Return False
        End If
        ' The count is taken from the array bound, so an array of 3 ids gives 3.
        Dim TotalAddedFiles As Integer = FileIDs.GetUpperBound(0) + 1
        Dim TotalPreviouslyAddedFiles As Integer = DCDInfoList.Count
        Dim objDCDFile As API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup = Nothing

        ' The checks form one ElseIf chain, so only the first matching branch runs. A first
        ' attachment on a single-quantity line is checked only against the product's file count.
        If TotalPreviouslyAddedFiles = 0 AndAlso Me.OrderQuantity = 1 Then
            If TotalAddedFiles > Product.DCDFiles.Count Then
                FilesDoesNotMatchOrderQuantityIssue.Assert(True, Me)
                FileAdded = False
            End If
        ElseIf TotalPreviouslyAddedFiles > 0 AndAlso TotalAddedFiles + TotalPreviouslyAddedFiles > Me.OrderQuantity Then
            FilesDoesNotMatchOrderQuantityIssue.Assert(True, Me)
            FileAdded = False
        ElseIf Me.IsDDCFileAlreadyAdded(FileIDs) Then
            FileAdded = False
            InvalidDCDFileIdIssue.Assert(True, Me)
        Else
            ' Every requested id must exist among the product's files. The first unknown id
            ' refuses the whole request.
            For Iterator = FileIDs.GetLowerBound(0) To FileIDs.GetUpperBound(0)
                If Product.DCDFiles.FindObject("FileId", FileIDs(Iterator)) Is Nothing Then
                    FileAdded = False
                    InvalidDCDFileIdIssue.Assert(True, Me)
                    Exit For
                End If
            Next
        End If

        ' Both issues are cleared before adding, so a successful call removes problems reported by
        ' an earlier failed one.
        If FileAdded Then
            FilesDoesNotMatchOrderQuantityIssue.Assert(False, Me)
            InvalidDCDFileIdIssue.Assert(False, Me)
            For Iterator = FileIDs.GetLowerBound(0) To FileIDs.GetUpperBound(0)
                objDCDFile = CType(Product.DCDFiles.FindObject("FileId", FileIDs(Iterator)), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
                If Not objDCDFile Is Nothing Then
                    ' A file is attached only if it is valid today. A ValidTo equal to Nothing
                    ' means open-ended.
                    If objDCDFile.ValidFrom <= [Global].ServerDateTime.Date AndAlso (objDCDFile.ValidTo = Nothing OrElse objDCDFile.ValidTo >= [Global].ServerDateTime.Date) Then
                        objOrderDetailECDInfo = CType(DCDInfoList.AddNew(), API.OrderInfo.IOrderDetailECDInfo)
                        With objOrderDetailECDInfo
                            .FileId = FileIDs(Iterator)
                            ' The download window is counted from the order date. Example: an
                            ' order placed 10 days ago with a 7 DAY allowance gets an end date 3
                            ' days ago and is marked NOT_AVAILABLE below.
                            If StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "DAY") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                                .DownloadUntilDate = Me.OrderDate.AddDays(objDCDFile.AllowedTimeToDownload)
                            ElseIf StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "MONTH") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                                .DownloadUntilDate = Me.OrderDate.AddMonths(objDCDFile.AllowedTimeToDownload)
                            ElseIf StringsEqual(objDCDFile.TimeToDownloadUnitCodeString, "YEAR") AndAlso objDCDFile.AllowedTimeToDownload > 0 Then
                                .DownloadUntilDate = Me.OrderDate.AddYears(objDCDFile.AllowedTimeToDownload)
                            Else
                                ' An unknown unit or a zero allowance leaves no end date, which
                                ' the status check treats as unlimited.
                                .DownloadUntilDate = Nothing
                            End If
                            If objOrderDetailECDInfo.DownloadUntilDate <> Nothing AndAlso [Global].ServerDateTime.Date >= objOrderDetailECDInfo.DownloadUntilDate Then
                                .StatusString = "NOT_AVAILABLE"
                            Else
                                .StatusString = "AVAILABLE"
                            End If
                            .StatusDate = Nothing
                        End With
                    Else
                        ' A file outside its validity is skipped silently on a new line, and on an
                        ' existing line it raises an issue. Either way FileAdded stays True.
                        If Not Me.IsNewObjectFlag Then
                            FileNotAvailableAsOfOrderDateIssue.Assert(True, Me)
                        End If
                    End If
                End If
            Next
        End If
        Return FileAdded

    End Function
    Private Function IsDDCFileAlreadyAdded(ByVal FileIDs() As Long) As Boolean
        ' Each requested id is compared with every attached entry, and the first match reports a
        ' duplicate.
        For i As Long = FileIDs.GetLowerBound(0) To FileIDs.GetUpperBound(0)
            For Each objOrderDetailECDInfo As CALNENIX.API.OrderInfo.IOrderDetailECDInfo In DCDInfoList
                If objOrderDetailECDInfo.FileId = FileIDs(CInt(i)) Then
                    'Dupliate Present
                    Return True
                End If
            Next
        Next
        Return False
    End Function

End Class

End Namespace
