' Overrides the generated order-line properties so that each assignment is first stored through
' the base class and then, unless PreventRecursion is on, handed to ValidatePropertyChange by name
' and value for the wider order logic. The shipping setters record the ship address's country code
' before the address or ship customer changes, force the line onto the order-level ship customer
' when one is set, and mark the cached ShipCustomer child unfilled. Read-only properties compute
' flags and totals from the line, its product, its order master and the cached application data.
' Some getters fill caches lazily, and the methods at the end lock columns, drop stored payment
' details and seed questionnaire answers.
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.BusinessGroupInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MailingListsInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.PaymentProcessingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.SIS
Imports CALNENIX.API.CorrespondenceInfo
Imports CALNENIX.API.AdMgrInfo
Imports CALNENIX.Common
Imports CALNENIX.Constants
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations

Namespace OrderInfo

    Partial Public Class OrderDetail
        Inherits Generated.OrderInfo.OrderDetail


#Region "Properties"

        Public Overrides Property ProductDiscountId As String
            Get
                Return MyBase.ProductDiscountId
            End Get
            Set(value As String)
                ' The base value is written before validation, so ValidatePropertyChange reads the
                ' new value from the line itself rather than only from its argument.
                MyBase.ProductDiscountId = value
                ' While PreventRecursion is set, the value is only stored. Assignments made during
                ' that time therefore do not start another round of validation. Most setters below
                ' follow this same pattern.
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ProductDiscountId", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same store-then-validate pattern as ProductDiscountId, keyed as "RateCode".
        ''' </summary>
        Public Overrides Property RateCode As ICode
            Get
                Return MyBase.RateCode
            End Get
            Set(value As ICode)
                MyBase.RateCode = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("RateCode", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same store-then-validate pattern, keyed as "RateStructure".
        ''' </summary>
        Public Overrides Property RateStructure As ICode
            Get
                Return MyBase.RateStructure
            End Get
            Set(value As ICode)
                MyBase.RateStructure = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("RateStructure", value)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Brackets the change with _AddressChangeInProgress, so other code can tell that the ship
        ''' address is being replaced while the base setter and validation run.
        ''' </summary>
        Public Overrides Property ShipAddressId As Long
            Get
                Return MyBase.ShipAddressId
            End Get
            Set(value As Long)
                ' The old country is captured only for a real change. Assigning the current id
                ' again leaves _strOriginalCountryCode untouched.
                If value <> ShipAddressId Then
                    _AddressChangeInProgress = True

                    'set the original country code.  This is used for shiping charge recalculation
                    If Not ShipAddress Is Nothing Then
                        ' On a normal change the country is read from ShipAddress before the base
                        ' setter replaces the id, so it still reflects the old address.
                        If Not Me.PreventRecursion Then
                            _strOriginalCountryCode = Me.ShipAddress.CountryCodeString
                        Else
                            'when ship master customer of the line is changed, ship address is reset with default. OrdmasterChange was not set 
                            'due to autorecalculate start
                            'if this value is reset by property path, line itself only do validate. Then lineLevel Ordmaster change is not raise, 
                            'proet path on ordmaster.ship address is not triggered 
                            'so if preventrecursion is set, and ship master cust is changed to the line... reset originalCountry code 
                            If (Me.OrderMaster.IsOrderMasterChange AndAlso Me.PreventRecursion) AndAlso value <> 0 Then
                                ' Under PreventRecursion the country is captured only when the
                                ' order master is in an order-master change and the new id is
                                ' non-zero. A reset to 0 keeps the previously captured country.
                                _strOriginalCountryCode = Me.ShipAddress.CountryCodeString
                            End If

                        End If

                    End If
                End If

                ' The base value is set even when it equals the current id, and validation below
                ' still runs in that case.
                MyBase.ShipAddressId = value

                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ShipAddressId", value)
                End If

                ' The flag is cleared only after validation has finished, so handlers called from
                ' ValidatePropertyChange still see the change as in progress.
                _AddressChangeInProgress = False
            End Set
        End Property
        Public Overrides Property ShipAddressTypeCode As ICode
            Get
                Return MyBase.ShipAddressTypeCode
            End Get
            Set(value As ICode)
                ' The type code change is also flagged as an address change while the base setter
                ' runs. No validation is raised for this property.
                _AddressChangeInProgress = True
                MyBase.ShipAddressTypeCode = value
                _AddressChangeInProgress = False
            End Set
        End Property

        Public Overrides Property ShipMasterCustomerId As String
            Get
                Return MyBase.ShipMasterCustomerId
            End Get
            Set(value As String)
                ' The original-country capture compares the caller's value. This runs before any
                ' line-level override below replaces it, so a caller value that differs triggers
                ' the capture even if the override later restores the current id.
                If value <> ShipMasterCustomerId Then
                    If Not ShipAddress Is Nothing Then
                        If Not Me.PreventRecursion Then
                            _strOriginalCountryCode = Me.ShipAddress.CountryCodeString
                        Else
                            If (Me.OrderMaster.IsOrderMasterChange AndAlso Me.PreventRecursion) Then
                                _strOriginalCountryCode = Me.ShipAddress.CountryCodeString
                            End If
                        End If
                    End If
                End If

                ' A non-empty LineLevelShipMasterCustomerId on the order master wins over whatever
                ' the caller passed, so every line follows the order-level ship customer.
                If Not String.IsNullOrEmpty(Me.OrderMaster.LineLevelShipMasterCustomerId) Then
                    value = Me.OrderMaster.LineLevelShipMasterCustomerId
                End If

                ' When the id actually changes, the loaded ShipCustomer child is marked unfilled,
                ' so it is no longer treated as loaded for the old customer.
                If value <> ShipMasterCustomerId AndAlso Not Me.Children("ShipCustomer") Is Nothing Then
                    Me.Children("ShipCustomer").IsFilled = False
                End If


                ' The stored value is the one after the override. For example, if the caller
                ' passes "A" and the order master holds "B", the line stores "B" and validates
                ' with "B".
                MyBase.ShipMasterCustomerId = value

                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ShipMasterCustomerId", value)
                End If

            End Set
        End Property

        Public Overrides Property ShipSubCustomerId As Integer
            Set(value As Integer)

                ' The sub-customer override applies only when a line-level master customer id is
                ' present. That keeps the master and sub ids from the order master paired
                ' together.
                If Not String.IsNullOrEmpty(Me.OrderMaster.LineLevelShipMasterCustomerId) Then
                    If value <> Me.OrderMaster.LineLevelShipSubCustomerId Then
                        value = Me.OrderMaster.LineLevelShipSubCustomerId
                    End If
                End If
                ' The comparison goes through StringsEqual, so the integers are compared in their
                ' string form. Only a difference invalidates the cached ShipCustomer.
                If Not Utilities.StringsEqual(ShipSubCustomerId, value) AndAlso Not Me.Children("ShipCustomer") Is Nothing Then
                    Me.Children("ShipCustomer").IsFilled = False
                End If

                MyBase.ShipSubCustomerId = value

                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ShipSubCustomerId", value)
                End If
            End Set
            Get
                Return MyBase.ShipSubCustomerId
            End Get
        End Property
        Public Overrides Property ShipViaCode As ICode
            Get
                Return MyBase.ShipViaCode
            End Get
            Set(value As ICode)
                ' value.Code is read before the base setter, so this setter requires a non-Nothing
                ' code.
                If ShipViaCodeString <> value.Code Then

                    ' For INV lines whose fulfill status is "P" or "S", a ship-via change is not
                    ' treated as manual. The empty branch is deliberate.
                    If Utilities.StringsEqual(Subsystem, "INV") AndAlso Utilities.StringInArr(FulfillStatusCodeString, "P", "S") Then
                        ' issue 336 as cancel lines can only come from final down selection
                    ElseIf Not Utilities.StringsEqual(LineStatusCodeString, "C") AndAlso Not Utilities.StringsEqual(LineStatusCodeString, "R") Then
                        ' Lines with status "C" or "R" are excluded as well. For other lines the
                        ' change counts as manual, and the recalculation issue is asserted as
                        ' False for this line.
                        IsShipViaChangedManually = True
                        AllowShippingRecalulationIssue.Assert(False, Me)
                    End If
                End If

                MyBase.ShipViaCode = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ShipViaCode", value)
                End If

                ' IsShipViaChangedManually is true only while the base setter and validation run.
                ' It is reset here whether or not it was raised.
                IsShipViaChangedManually = False
            End Set
        End Property

        ''' <summary>
        ''' Returns the backing field directly, without consulting the base class.
        ''' </summary>
        Public Overrides ReadOnly Property IsAmbiguousProduct As Boolean
            Get

                Return _IsAmbiguousProduct
            End Get
        End Property

        Public Overrides Property BlockSalesTaxFlag As Boolean
            Get
                Return MyBase.BlockSalesTaxFlag
            End Get
            Set(value As Boolean)
                MyBase.BlockSalesTaxFlag = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("BlockSalesTaxFlag", value)
                End If
            End Set
        End Property

        Public Overrides Property StartIssue As Long
            Get
                Return MyBase.StartIssue
            End Get
            Set(value As Long)
                MyBase.StartIssue = value
                If Not Me.PreventRecursion Then
                    ' Start issue and supplement together determine the start date. Each setter
                    ' passes its own new value plus the other half's current value.
                    SetSubscriptionCycleDates(value, StartSupplement, "StartDate")
                End If

                ' These checks run even under PreventRecursion, and only when the product has a
                ' subscription product with an issue list.
                If Not Product.SubscriptionProduct Is Nothing AndAlso Not Product.SubscriptionProduct.Issues Is Nothing Then
                    Dim issue As ISubscriptionIssue = CType(Product.SubscriptionProduct.Issues.FindObject("IssueSeq", value), ISubscriptionIssue)
                    ' The back-issue issue is raised only when all of these hold: the fulfillment
                    ' type is "ISSUE", a rate code item exists without BackIssuesFlag, and the
                    ' issue found by IssueSeq is already fulfilled.
                    BackIssueNotAvailableForProductIssue.Assert(Utilities.StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "ISSUE") AndAlso Not RateCodeItem Is Nothing AndAlso Not RateCodeItem.BackIssuesFlag AndAlso Not issue Is Nothing AndAlso issue.IsFulfilled, Me, ProductCode)
                    ' Single Copy sale Quantity should be equal to AvailableQuantity(As of today, AvailableQuantity - QtySold = 1)
                    InvalidOrderQuantityIssue.Assert(IsSingleCopySaleIssue AndAlso Not issue Is Nothing AndAlso issue.AvailableQuantity < OrderQuantity, Me)

                End If

            End Set
        End Property
        ''' <summary>
        ''' Mirrors StartIssue for the supplement half of the start date. The issue-availability
        ''' assertions are not repeated here.
        ''' </summary>
        Public Overrides Property StartSupplement As Long
            Get
                Return MyBase.StartSupplement
            End Get
            Set(value As Long)
                MyBase.StartSupplement = value
                If Not Me.PreventRecursion Then
                    SetSubscriptionCycleDates(StartIssue, value, "StartDate")
                End If
            End Set
        End Property
        ''' <summary>
        ''' End issue and supplement drive "EndDate" in the same way the start pair drives
        ''' "StartDate".
        ''' </summary>
        Public Overrides Property EndIssue As Long
            Get
                Return MyBase.EndIssue
            End Get
            Set(value As Long)
                MyBase.EndIssue = value
                If Not Me.PreventRecursion Then
                    SetSubscriptionCycleDates(value, EndSupplement, "EndDate")
                End If


            End Set
        End Property
        ''' <summary>
        ''' Supplement half of the end date, paired with the current EndIssue.
        ''' </summary>
        Public Overrides Property EndSupplement As Long
            Get
                Return MyBase.EndSupplement
            End Get
            Set(value As Long)
                MyBase.EndSupplement = value
                If Not Me.PreventRecursion Then
                    SetSubscriptionCycleDates(EndIssue, value, "EndDate")
                End If

            End Set
        End Property

        Public Overrides Property StartIssueInfo As ISubscriptionIssue
            Set(value As ISubscriptionIssue)
            End Set
            Get
                ' The cached issue is reused only while its IssueSeq and SupplementSeq still match
                ' StartIssue and StartSupplement. Any mismatch, or an empty cache, reloads it. For
                ' example, after StartIssue changes from 5 to 6, the next read fetches issue 6.
                If MyBase.StartIssueInfo Is Nothing OrElse MyBase.StartIssueInfo.IssueSeq <> StartIssue OrElse MyBase.StartIssueInfo.SupplementSeq <> StartSupplement Then

                    MyBase.StartIssueInfo = GetASingleSubscriptionIssue(StartIssue, StartSupplement)
                End If
                Return MyBase.StartIssueInfo
            End Get
        End Property


        Public Overrides Property EndIssueInfo As ISubscriptionIssue
            Set(value As ISubscriptionIssue)
            End Set

            Get
                ' Same cache check as StartIssueInfo, keyed on EndIssue and EndSupplement.
                If MyBase.EndIssueInfo Is Nothing OrElse MyBase.EndIssueInfo.IssueSeq <> EndIssue OrElse MyBase.EndIssueInfo.SupplementSeq <> EndSupplement Then

                    MyBase.EndIssueInfo = GetASingleSubscriptionIssue(EndIssue, EndSupplement)
                End If
                Return MyBase.EndIssueInfo
            End Get

        End Property
        ''' <summary>
        ''' One collection instance is created on first read and then reused. Every read empties and
        ''' refills it, so callers holding an earlier reference see the refreshed contents.
        ''' </summary>
        Public Overrides ReadOnly Property BoothRequestsByShow As IExhibitionBoothRequests
            Get

                If _BoothRequestsByShow Is Nothing Then
                    _BoothRequestsByShow = DirectCast(Me.GetCollection(NamespaceEnum.ExhibitionInfo, "ExhibitionBoothRequests"), IExhibitionBoothRequests)

                End If

                _BoothRequestsByShow.ClearAll()
                ' AcceptChanges on the underlying dataset commits its pending row changes after
                ' the clear, so the rebuilt list starts from an unchanged state.
                _BoothRequestsByShow.Dataset.AcceptChanges()

                'check existing/new exhibition details
                For Each br As IExhibitionBoothRequest In BoothRequests
                    ' Only requests in the Unchanged, Changed or Modified states are included.
                    ' Requests in any other state are left out.
                    If br.ObjectState = BusinessObjectState.Unchanged OrElse br.ObjectState = BusinessObjectState.Changed OrElse br.ObjectState = BusinessObjectState.Modified Then
                        ' Requests are matched against the parent line's product. On a main line,
                        ' ParentDetail is whatever the base class resolves for that line.
                        If ParentDetail.ProductId = br.ProductId Then
                            _BoothRequestsByShow.Add(br)
                        End If
                    End If
                Next


                Return _BoothRequestsByShow
            End Get
        End Property

        ''' <summary>
        ''' Order matters: the message and the enabled state are refreshed for the new fee before
        ''' the fee is assessed, using the current AssessSpaceReductionFee flag.
        ''' </summary>
        Public Overrides Property SpaceReductionFee As Decimal
            Get

                Return MyBase.SpaceReductionFee
            End Get
            Set(value As Decimal)
                MyBase.SpaceReductionFee = value
                SetSpaceReductionFeeMessage()
                SetSpaceReductionFeeEnableDisable(True)
                AssessSpaceReductionFeeForTheLine(AssessSpaceReductionFee)
            End Set
        End Property

        ''' <summary>
        ''' Toggling the flag re-runs the assessment with the new flag. The message and enabled
        ''' state are not refreshed here.
        ''' </summary>
        Public Overrides Property AssessSpaceReductionFee As Boolean
            Get
                Return MyBase.AssessSpaceReductionFee
            End Get
            Set(value As Boolean)
                MyBase.AssessSpaceReductionFee = value
                AssessSpaceReductionFeeForTheLine(value)
            End Set
        End Property

#Region "Exhibitors,Sponsors and Shows Tab"


        ''' <summary>
        ''' Sums CreditAmount over all space credits. When the collection is Nothing or empty, the
        ''' result is 0.
        ''' </summary>
        Public Overrides ReadOnly Property SpaceCreditBalance As Decimal
            Get
                Dim dSpaceCreditBalance As New Decimal
                If Not ExhibitionSpaceCredits Is Nothing Then
                    For i As Integer = 0 To ExhibitionSpaceCredits.Count - 1
                        dSpaceCreditBalance += ExhibitionSpaceCredits.Item(i).CreditAmount
                    Next
                End If

                Return dSpaceCreditBalance
            End Get

        End Property
#End Region

        ''' <summary>
        ''' Only the order master's transactions for this line number are considered. New type "6"
        ''' transactions count toward the invoiced total, and type "9" transactions with
        ''' ReceiptNumber 0 count toward the payment total.
        ''' </summary>
        Public Overrides ReadOnly Property DeferredAmount() As Decimal
            Get
                Dim r As IBusinessObject()
                Dim dDeferredPaymentAmount As Decimal = 0

                Dim dDeferredInvoicedAmount As Decimal = 0
                Dim dTotalDeferredAmount As Decimal = 0
                r = Me.OrderMaster.Transactions.FindAll("OrderLineNumber", OrderLineNumber)

                For Each tran As IARTransaction In r

                    'This is a deferred Invoiced Amount
                    If tran.IsNewObjectFlag AndAlso Utilities.StringsEqual(tran.TransactionTypeCodeString, "6") Then
                        dDeferredInvoicedAmount = dDeferredInvoicedAmount + tran.ActualAmount
                    End If

                    'This is the deferred payment Amount
                    'issue warning suppress statement fix by columns management
                    If (Utilities.StringsEqual(tran.TransactionTypeCodeString, "9") AndAlso tran.ReceiptNumber = 0) Then
                        dDeferredPaymentAmount = dDeferredPaymentAmount + tran.ActualAmount
                    End If

                Next

                ' The payment sum is negated and then added to the invoiced sum. For example,
                ' invoiced 100 and payment entries summing 30 give -30 + 100 = 70.
                dDeferredPaymentAmount = dDeferredPaymentAmount * -1
                dDeferredPaymentAmount += dDeferredInvoicedAmount
                dTotalDeferredAmount = dDeferredPaymentAmount

                Return dTotalDeferredAmount
            End Get


        End Property

#Region "Line Details Tab"

        ''' <summary>
        ''' Returns an empty string when Subsystem is empty. Otherwise the display name comes from
        ''' the cached subsystem table for that code.
        ''' </summary>
        Public Overrides ReadOnly Property SubsystemString() As String
            Get
                Dim sSubsystem As String = String.Empty
                If Not String.IsNullOrEmpty(Subsystem) Then

                    sSubsystem = CachedApplicationData.ApplicationDataCache.SubSystem(Subsystem).SubsystemName
                End If
                Return sSubsystem
            End Get

        End Property

        Public Overrides ReadOnly Property IsMainLine() As Boolean
            Get

                ' A line is its own related line exactly when it is a main line. Lines attached to
                ' another line carry that line's number instead.
                Return OrderLineNumber = RelatedLineNumber
            End Get

        End Property

        Public Overrides Property Fund() As String
            Get
                Return MyBase.Fund
            End Get
            Set(ByVal value As String)
                MyBase.Fund = value
                ' OnFundChange runs on every assignment, including one with the same value, and no
                ' ValidatePropertyChange call is made for Fund.
                OnFundChange()
            End Set
        End Property

        Public Overrides Property Appeal() As String
            Get
                Return MyBase.Appeal
            End Get
            Set(ByVal value As String)

                ' The old code is kept so the premium defaults below are refreshed only when the
                ' appeal actually differs. OnAppealChange, by contrast, runs every time.
                Dim sOldAppealCode As String = MyBase.Appeal
                MyBase.Appeal = value
                OnAppealChange()

                'BR26383 - Only set premium defaults when the Appeal Code changes
                If Not Utilities.StringsEqual(sOldAppealCode, MyBase.Appeal) Then
                    ValidateFndDefaultPremiums("Appeal")
                End If

                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("Appeal", value)
                End If
            End Set
        End Property

        Public Overrides Property Campaign() As String
            Get
                Return MyBase.Campaign
            End Get
            Set(ByVal value As String)
                MyBase.Campaign = value
                ' Like Fund, Campaign runs its change handler unconditionally and raises no
                ' property validation.
                OnCampaignChange()
            End Set
        End Property

        Public Overrides Property KeyCode() As String
            Get
                Return MyBase.KeyCode
            End Get
            Set(ByVal value As String)
                ' Store-then-validate pattern keyed as "KeyCode".
                MyBase.KeyCode = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("KeyCode", value)
                End If
            End Set
        End Property

        Public Overrides Property ListCode() As String
            Get
                Return MyBase.ListCode
            End Get
            Set(ByVal value As String)
                ' Store-then-validate pattern keyed as "ListCode".
                MyBase.ListCode = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("ListCode", value)
                End If
            End Set
        End Property

        Public Overrides Property MarketCode() As String
            Get
                Return MyBase.MarketCode
            End Get
            Set(ByVal value As String)
                ' Store-then-validate pattern keyed as "MarketCode".
                MyBase.MarketCode = value
                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("MarketCode", value)
                End If
            End Set
        End Property
#End Region

#Region "Payment Schedule Intention Tab"

        Public Overrides Property AutoPayMethodCode() As ICode
            Get
                Return MyBase.AutoPayMethodCode
            End Get
            Set(ByVal value As ICode)
                ' Validation is keyed as "AutoPayMethodCode". RemoveCCInfo and RemoveDDInfo below
                ' set this through AutoPayMethodCodeString instead.
                MyBase.AutoPayMethodCode = value

                If Not Me.PreventRecursion Then
                    ValidatePropertyChange("AutoPayMethodCode", value)
                End If
            End Set
        End Property

#End Region

#Region "Fundraising Tab"

        ''' <summary>
        ''' Both credit properties share GetFundraisingCredits. False selects the tax credits, and
        ''' True the soft credits.
        ''' </summary>
        Public Overrides ReadOnly Property FundraisingTaxCredits As IFundRaisingCredits
            Get
                ' CHANGE308 BEGIN : Fundraising Tax Credit
                Return GetFundraisingCredits(False)
                ' CHANGE308 END   : Fundraising Tax Credit
            End Get
        End Property

        Public Overrides ReadOnly Property FundraisingSoftCredits As IFundRaisingCredits
            Get
                ' CHANGE308 BEGIN : Fundraising Tax Credit
                Return GetFundraisingCredits(True)
                ' CHANGE308 END   : Fundraising Tax Credit
            End Get
        End Property

#End Region

        ' CALNENIX 158 - Create Hotel Reservation Bridge
        Public Overrides ReadOnly Property CanCreateHotelReservationBridge() As Boolean
            Get
                ' Any one of these conditions blocks the bridge: a cancelled line, no product, a
                ' product that is not a meeting product, a meeting that has ended by server time,
                ' hotel reservations disabled, or an empty event id.
                If (LineStatusCodeString = "C" OrElse _
                                                ProductId <= 0 OrElse _
                                                Product Is Nothing OrElse Not Product.IsMTGProduct OrElse _
                                                Product.MeetingProduct Is Nothing OrElse _
                                                Product.MeetingProduct.EndDate < App.ServerDateTime OrElse _
                                                Not Product.MeetingProduct.EnableHotelReservationFlag OrElse _
                                                Product.MeetingProduct.HotelReservationEventID.Length <= 0 OrElse _
                                                (OrderDetailHotels.Count() <> 0 AndAlso _
                                                 OrderDetailHotels.Item(0).HotelReservationId.Length <> 0 AndAlso _
                                                 (OrderDetailHotels.Count <= 0 OrElse _
                                                  Not CanCreateNewHotelReservation()))) Then

                    Return False
                End If

                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanManageHotelReservation() As Boolean
            Get
                ' Management needs a first hotel row carrying a reservation id, while
                ' CanCreateNewHotelReservation is false.
                If (OrderDetailHotels.Count <= 0 OrElse _
                OrderDetailHotels.Item(0).HotelReservationId.Length <= 0 OrElse _
                CanCreateNewHotelReservation()) Then

                    Return False
                End If

                Return True
            End Get
        End Property
        ''' <summary>
        ''' Editing is blocked for a zero actual total, a zero schedule amount, or a cancelled line
        ''' or order.
        ''' </summary>
        Public Overrides ReadOnly Property CanEditPaymentSchedule As Boolean
            Get
                'SA-3431 fix
                If ActualTotalAmount = 0 OrElse ScheduleAmount = 0 OrElse Utilities.StringsEqual(LineStatusCodeString, "C") _
                OrElse Utilities.StringsEqual(OrderMaster.OrderStatusCodeString, "C") Then
                    Return False
                End If
                Return True
            End Get

        End Property
        Public Overrides ReadOnly Property IsLineMBRZiplink As Boolean
            Get
                Dim blnIsLineMBRZiplink As Boolean = True
                Dim oShipAddress As ICustomerAddress = Nothing
                Dim oMemProdPostalLink As IMembershipProductPostalLink = Nothing
                Dim oCollection As IMembershipProductPostalLinks = Nothing

                ' The line starts as a candidate only when it has a product, is an "IP" line
                ' attached to a different parent line, and both it and its parent are in the MBR
                ' subsystem.
                If Not Me.Product Is Nothing _
                    AndAlso (Not Me.ParentDetail Is Nothing _
                                AndAlso Me.RelatedLineNumber <> Me.OrderLineNumber _
                                AndAlso Utilities.StringsEqual(Me.LineTypeCodeString, "IP") _
                                AndAlso (Utilities.StringsEqual(Me.Subsystem, "MBR") _
                                         AndAlso Utilities.StringsEqual(Me.ParentDetail.Subsystem, "MBR"))) Then
                    ' We only want to consider this if it is an MBR transaction
                Else
                    blnIsLineMBRZiplink = False
                End If

                ' When AlwaysRenewFlag is set, the group check is skipped and the candidate result
                ' from above stands.
                If Me.AlwaysRenewFlag() = False Then
                    If blnIsLineMBRZiplink = True Then
                        Dim oP1MembershipGroupDetail As IMembershipGroupDetail = Nothing
                        Dim oP2MembershipGroupDetail As IMembershipGroupDetail = Nothing

                        'check the parent products for Groups that have Zip Link settings
                        oP1MembershipGroupDetail = DirectCast(Me.Product.MemberGroup.Details.FindObject("Level1", Me.Product.MembershipProduct.Level1), IMembershipGroupDetail)
                        ' Group details are looked up by each product's Level1 in that product's
                        ' member group.
                        oP2MembershipGroupDetail = DirectCast(Me.ParentDetail.Product.MemberGroup.Details.FindObject("Level1", Me.ParentDetail.Product.MembershipProduct.Level1), IMembershipGroupDetail)

                        ' If either group detail is not found, the check is skipped and the line
                        ' stays a zip link. Otherwise the line needs ZipLinkedFlag on its own
                        ' group detail and IncludeZipLinksFlag on the parent's.
                        If Not oP1MembershipGroupDetail Is Nothing AndAlso Not oP2MembershipGroupDetail Is Nothing Then

                            ' Both parents need to be ziplinked
                            If Not oP1MembershipGroupDetail.ZipLinkedFlag OrElse Not oP2MembershipGroupDetail.IncludeZipLinksFlag Then
                                Return False
                            End If

                        End If
                    End If
                End If
                Return blnIsLineMBRZiplink
            End Get

        End Property

        Public Overrides Property CanRecalculatePrice As Boolean
            Get
                ' A stored True is returned without re-evaluation. A stored False is re-evaluated
                ' on every read.
                If Not _CanRecalculatePrice Then

                    'if the order was prorated and it's status is not cancelled
                    ' or not reversed
                    If Not Me.IsNewObjectFlag AndAlso Me.OrderMaster.IsRecomputeFromReturn _
                        AndAlso Not Utilities.StringInArr(LineStatusCodeString, "C", "R") Then

                        ' Existing lines on an order recomputed from a return may recalculate
                        ' unless they are cancelled or reversed. This result is returned without
                        ' being stored.
                        Return True

                    End If

                    ' Otherwise, new lines always qualify. Existing non-INV lines qualify when
                    ' uninvoiced or when the preserved ShipAddressId matches the current one.
                    ' Existing INV lines qualify when the preserved fulfill status is neither "S"
                    ' nor "P".
                    If (Not IsNewObjectFlag _
                        AndAlso ((Not Utilities.StringsEqual(Subsystem, "INV") _
                                  AndAlso (String.IsNullOrEmpty(InvoiceNumber) _
                                           OrElse (Not String.IsNullOrEmpty(InvoiceNumber) _
                                                   AndAlso Utilities.StringsEqual(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipAddressId", OrderLineNumber), ShipAddressId)) _
                                           OrElse (Not String.IsNullOrEmpty(InvoiceNumber) _
                                                   AndAlso Utilities.StringsEqual(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipAddressId", OrderLineNumber), ShipAddressId) _
                                                   AndAlso (Utilities.StringsEqual(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipMasterCustomerId", OrderLineNumber), ShipMasterCustomerId) _
                                                            OrElse Utilities.StringsEqual(Me.OrderMaster.PreservedOrderDetails.GetValue("ShipSubCustomerId", OrderLineNumber), ShipSubCustomerId))))) _
                                 OrElse (Utilities.StringsEqual(Subsystem, "INV") _
                                         AndAlso Not Utilities.StringInArr(Me.OrderMaster.PreservedOrderDetails.GetValue("FulfillStatusCode", OrderLineNumber), "S", "P")))) _
                            OrElse IsNewObjectFlag Then

                        _CanRecalculatePrice = True
                    Else
                        _CanRecalculatePrice = False
                    End If


                End If
                Return _CanRecalculatePrice
            End Get
            Set(ByVal value As Boolean)
                ' A caller can force the result. Setting True sticks until it is set again, while
                ' setting False is overridden by the next evaluation.
                _CanRecalculatePrice = value
            End Set
        End Property

        Public Overrides ReadOnly Property IsDistributedShipChargesNeedProcessing As Boolean
            Get
                Dim bInternationalShipChargesCalculatedByFrequency As Boolean
                Dim bEnableInternationalInvoice As Boolean
                Dim i As Integer
                Dim bFoundDefinedCountry As Boolean = False
                ' "N" marks the ship country as domestic. It changes to "Y" only when the country
                ' is neither in the domestic list nor the organization's default country.
                Dim sDomesticOrForeign As String = "N"
                ' CALNENIX 221 - Add LCL Fields to Order Detail (End)
                Dim sCountry As String = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString
                '880 Change (International Shipping Charges)
                'see if line is for Product shipped after product assembly
                ' line.orderDetailInvoices.count =0 when line is in the order but TPL is asssigned out of the system.
                'so if ordmaster.PostAssembly is true then it will be true for product assembly
                If Utilities.StringsEqual(Subsystem, "INV") AndAlso Not String.IsNullOrEmpty(ShipViaCodeString) AndAlso Not Utilities.StringsEqual(OrderMaster.OrderStatusCodeString, "C") Then
                    If Not ShipAddress Is Nothing Then
                        sCountry = ShipAddress.CountryCodeString
                    End If

                    ' The ship address country, or the organization default when there is no
                    ' address, is checked against the domestic ship countries for the organization
                    ' and unit. For example, a country missing from that list and different from
                    ' the default becomes "Y".
                    For Each country As IOrderDomesticShipCountry In CachedApplicationData.ApplicationDataCache.OrderDomesticShipCountries(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                        If country.CountryCode = sCountry Then
                            bFoundDefinedCountry = True
                            Exit For
                        End If
                    Next

                    If Not bFoundDefinedCountry Then
                        If (Not Utilities.StringsEqual(sCountry, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCountryCodeString)) Then ' UK Change: Enable/Disable International Invoicing on Org Unit 
                            sDomesticOrForeign = "Y"
                        End If
                    End If

                    'BR #87 for the same company, shipViaCode and domestic/foreign can correspond to multiple sets of ship charges by effective date range. Make sure to checkdate range to find appropate ship charges.
                    If Not Product Is Nothing AndAlso Not product.Shippings Is Nothing AndAlso product.Shippings.Count > 0 Then
                        For i = 0 To product.Shippings.Count - 1
                            ' A product shipping row is used only when its ship-via code, domestic
                            ' or foreign flag, and effective date range for OrderDate all match.
                            ' The first such row wins.
                            If product.Shippings(i).ShipViaCodeString = ShipViaCodeString AndAlso Utilities.StringsEqual(product.Shippings(i).DomesticOrForeignString, sDomesticOrForeign) _
                                AndAlso CheckOrderDateIsInValidRange(product.Shippings(i).EffectiveBeginDate, product.Shippings(i).EffectiveEndDate, OrderDate) Then
                                bEnableInternationalInvoice = True
                                Exit For
                            End If
                        Next

                    End If

                    If bEnableInternationalInvoice Then
                        ' Reading Shippings(i) after the loop relies on Exit For leaving i at the
                        ' matched row. Any change to the loop must keep that.
                        bInternationalShipChargesCalculatedByFrequency = Utilities.StringsEqual(Product.Shippings.Item(i).ShippingCalculationCodeString, "BY_SCHEDULE")
                    Else
                        ' CALNENIX 221 - Add LCL Fields to Order Detail (end)
                        bInternationalShipChargesCalculatedByFrequency = Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).ShippingCalculationCodeString, "BY_SCHEDULE") AndAlso _
                                                                            ((Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).InternalDomesticShipViaString, ShipViaCodeString)) OrElse Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).InternalForeignShipViaString, ShipViaCodeString))
                    End If

                End If

                Return bInternationalShipChargesCalculatedByFrequency
            End Get

        End Property

        Public Overrides Property WebShoppingCartItemId As Long
            Get
                ' The id is loaded only once, and only for new lines, from data deserialized for
                ' this order number and line. Empty or non-numeric data yields 0.
                If Not _webShoppingCartItemIdRetrieved AndAlso IsNewObjectFlag Then
                    Dim defaultItemId As Long
                    Dim serializationData = CType(OrderMaster.Container, OrderMasters).GetDeSerializedData(Me.OrderNumber, Me.OrderLineNumber, "THE_WEB_SHOPPING_CART_ITEM_ID")
                    If Not String.IsNullOrEmpty(serializationData) AndAlso Long.TryParse(serializationData, defaultItemId) Then
                        MyBase.WebShoppingCartItemId = defaultItemId
                    Else
                        MyBase.WebShoppingCartItemId = 0
                    End If
                    _webShoppingCartItemIdRetrieved = True
                End If
                Return MyBase.WebShoppingCartItemId
            End Get
            Set(value As Long)
                MyBase.WebShoppingCartItemId = value
                ' Only a positive id marks the value as retrieved. After assigning 0 to a new
                ' line, the next read can still replace it, for example with 123 from the
                ' deserialized data.
                If value > 0 Then _webShoppingCartItemIdRetrieved = True
            End Set
        End Property

#End Region

#Region "Methods"

        Protected Overrides Sub BuildRow()
            ' Runs after the base row is built, so the settings below apply on top of the
            ' generated defaults.
            MyBase.BuildRow()

            SetFundRelatedReadOnly()

            ' The confirmation date is reset to the default Date value and then locked against
            ' editing, as is ManualWarehouseFlag.
            ConfirmationDate = New Date
            Me.[ReadOnly]("ConfirmationDate") = True


            Me.[ReadOnly]("ManualWarehouseFlag") = True

        End Sub
        Public Overrides Sub RemoveCCInfo()

            ' Removes the first CCInfo entry, then turns off renewal to card and sets the auto-pay
            ' method to "NONE", so nothing still points at the removed card.
            Children("CCInfo").RemoveAt(0)
            RenewToCCFlag = False
            AutoPayMethodCodeString = "NONE"
        End Sub
        Public Overrides Sub RemoveDDInfo()
            ' Direct-debit counterpart of RemoveCCInfo, acting on the first EftInfo entry.
            Children("EftInfo").RemoveAt(0)
            RenewToCCFlag = False
            AutoPayMethodCodeString = "NONE"
        End Sub


        Public Overrides Sub AddDefaultQuestions()
            ' Questions are seeded only when the line has none yet, so repeated calls do not add
            ' duplicates.
            If Not Me.Product Is Nothing _
                AndAlso Me.Product.QuestionnaireActiveFlag _
                AndAlso Me.OrderQuestions.Count = 0 Then


                ' Only active product questions are added, ordered by SortOrder, and each answer's
                ' QuestionResponseSeq takes that SortOrder.
                For Each q As IApplicationProductQuestion In From r As IApplicationProductQuestion In Product.ProductQuestions _
                    Where r.ActiveFlag = True _
                    Order By r.SortOrder _
                    Select r

                    Dim nq As IApplicationQuestionAnswer = Me.OrderQuestions.AddNew()
                    nq.ApplicationQuestionId = q.ApplicationQuestionId
                    nq.ProductId = q.ProductId
                    nq.QuestionResponseSeq = q.SortOrder
                    ' Answers are recorded against the ship customer, so they belong to the
                    ' customer the line ships to at the time of seeding.
                    nq.MasterCustomerId = Me.ShipMasterCustomerId
                    nq.SubCustomerId = Me.ShipSubCustomerId
                    nq.RateStructure = q.RateStructure
                    nq.QuestionText = q.QuestionText

                Next
            End If
        End Sub

#End Region

    End Class
End Namespace
