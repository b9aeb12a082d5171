' Extends the generated order-header base class with overrides that intercept property sets for
' the bill and ship customers, addresses, rate structure, key, list, status, coupon, market,
' method and currency. Most of these setters write the value to the base property first and then
' call ValidatePropertyChange, unless _PreventRecursion is set. Read-only properties build cached
' lists from Details on first access: lines with questionnaires, and the renewable membership and
' subscription lines attached to the first receipt to create. Two private helpers handle currency:
' SetExchangeRate fills Xrate and XrateDate, and SetAlternateAmounts multiplies the balance and
' total by whatever Xrate currently holds, so alternate amounts reflect the rate only after
' SetExchangeRate has run. Many private fields hold calculation, preservation, renewal and
' discount state for the rest of the class.
Imports System.Linq
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FinancialInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.AddressInfo
Imports CALNENIX.API.CurrencyInfo
Imports CALNENIX.API.BasePrice
Imports CALNENIX.API.ComponentInfo
Imports CALNENIX.API.MemberInfo
Imports CALNENIX.API.RenewalInfo
Imports CALNENIX.API.ShoppingCartInfo
Imports CALNENIX.API.ProductAttributeInfo
Imports CALNENIX.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Events
Imports CALNENIX.API.GiftCardInfo
Imports CALNENIX.API.BatchInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.NLInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Questionnaire
Imports CALNENIX.API.AddressCleanse
Imports CALNENIX.API.Base.EmployeeInfo
Imports CALNENIX.API.WebIntegrationInfo
Imports Milerel.DataServices.Common

Namespace OrderInfo

    <Serializable()>
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Private Variables "

        ''' <summary>
        ''' Holds the list that QuestionnairesOrderDetails builds on its first read; once it is set,
        ''' the getter returns the same list without rescanning Details.
        ''' </summary>
        Private _QuestionnairesOrderDetails As IOrderDetails = Nothing
        ''' <summary>
        ''' Starts as True, and IsRateStructureChangedManually only stores and returns it; the
        ''' RateStructure setter does not change it.
        ''' </summary>
        Private _IsRateStructureChangedManually As Boolean = True
        ''' <summary>
        ''' Created on demand by the ReceiptsToCreate getter through GetCollection.
        ''' </summary>
        Private _ReceiptsToCreate As IARReceipts

        ''' <summary>
        ''' Filled on demand by the PreviousShipAmounts getter, so a read never returns Nothing.
        ''' </summary>
        Private _PreviousShipAmounts As Hashtable

#Region "Order Calculations"

        Private _OrderUnitPrice As Decimal

        Private _ParentLineNo As Int32
        Private _OrderTotal As Decimal
        Private _OrderTax As Decimal
        Private _OrderShipping As Decimal
        Private _OrderBalance As Decimal
        Private _OrderProductTotal As Decimal

        'begin component calculations
        Private _ComponentSummaryUnitPrice As Decimal
        Private _ComponentSummaryDiscount As Decimal
        Private _ComponentSummaryAgencyDiscount As Decimal
        Private _ComponentSummaryExtendedAmount As Decimal
        Private _ComponentSummaryLineAdjustment As Decimal
        Private _ComponentSummaryLineTax As Decimal
        Private _ComponentSummaryShipping As Decimal
        Private _ComponentSummaryCancellationFee As Decimal
        Private _ComponentSummaryLineTotal As Decimal
        Private _ComponentSummaryUnitAmount As Decimal
        'end component calculations

#End Region

        Private _IsComponentsAvailable As Boolean
        Private _AutoCancel As Boolean
        Private _AutoReturn As Boolean
        Private _IsReturnMode As Boolean
        Private _IsAutoRefund As Boolean
        Private _IsCreateStandingOrderComponents As Boolean

        Private _RateStructureList As CALNENIX.API.ProductInfo.IRateStructures
        ''' <summary>
        ''' When True, every overridden setter here that validates still assigns the base property
        ''' but skips ValidatePropertyChange, so nested assignments made during validation do not
        ''' validate again.
        ''' </summary>
        Private _PreventRecursion As Boolean
        ''' <summary>
        ''' An array of substructures returned from the RateStructure table based on the ordertype of the order, Customer key and the DtmOrder,
        ''' They are kept in the order based on the priority set forth in the substructure table.
        ''' </summary>
        ''' <remarks></remarks>
        Private _QualifiedRateStructures As Collections.ArrayList

        Private _ParentDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Private _TypeOfLineAdded As AddType
        Private _CustomerType As OrderCustomer

        Private _ProductRateCode As IProductRateCode
        Private _OrderDiscounts As IDiscounts
        Private _ProductDiscounts As IProductDiscounts

        Private _PurchasingGroups As CALNENIX.API.OrderInfo.IOrderPurchasingGroups

#Region "Preservation Varibles"
        Private _IsDataPreserved As Boolean
        Private _PreservedOrderMaster As OrderPreserve
        Private _PreservedOrderDetails As OrderPreserve
        Private _IsDetailErrorExists As Boolean
#End Region

        Private _ResetValue As Boolean
        Private _DeferOrderCalculations As Boolean

        Private _ErrorLinesOnAdd As ArrayList
        Private _OrderLineNoToRenew As Int32

        Private _RenewalStartDate As Date = Nothing
        Private _RenewalEndDate As Date

        Private _Cancellations As ICancellations = Nothing
        Private _Transfers As IOrderTransfers = Nothing
        Private _OrderAdvancedAdjustments As IOrderAdvancedAdjustmentInfoList = Nothing

        Private _CustomerUnappliedReceiptsAndCreditsList As ICustomerUnappliedReceiptsAndCreditsList = Nothing
        ''' <summary>
        ''' Exposed only through the read-only QualifiedStructure property, so it can be assigned
        ''' only from inside the class.
        ''' </summary>
        Private _QualifiedStructure As String

        Private _ReturnLineInfo As IReturns

#Region " Order Discount Properties "

        Private _TotalAgencyDiscountAmount As Decimal
        Private _TotalDiscountAmount As Decimal
        Private _TotalCouponAmount As Decimal

#End Region

        Private _SubProductDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Private _IsOrderMasterChange As Boolean
        Private _RateCodePackageLineToRemove As String
        Private _IsBillCreditStatusStop As Boolean

        Private _AdvMediaList As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList

        Private _CreateAdvertisingAgencyCustomer As Boolean = False

        Private _ComponentList As ArrayList

        Private _IsAppendToComponentList As Boolean
        Private _IsReturnToInventory As Boolean = False

        Private _IsOrderCurrencyLocked As Boolean
        Private _CurrencyChanged As Boolean

        Private _MeetingAlreadyRegistered As Hashtable

        Private _IsPreserveRequired As Boolean

        Private _TotalOrderPaid As Decimal

        Private _LockedCurrencyBeforeDelete As String

        ''' <summary>
        ''' Starts as an empty string, not Nothing, so string operations on it do not need a null
        ''' check.
        ''' </summary>
        Private _SessionID As String = String.Empty

        Private _TotalOrderPaidInclDeferred As Decimal

        Private _ProductComponentWaiveShipping As Hashtable
        Private _SplitLineExists As Boolean
        Private _TransferedToAlternateEditionExists As Boolean

        'for renewal dates
        Private _AddRenewalDateRequest As Boolean

        'for billing address not good
        Private _IsBillAddressBad As Boolean

        Private _IsProformaINVLineDeletedAndNeedsFarTxnUpdate As Boolean
        Private _TotalWriteoffAmount As Decimal

        Private _BillCustomerChagneResponse As Boolean = False

        Private _useOnlyNewLinesForWebBillMeNow As Boolean

        'CALNENIX2-1621
        Private _RenewExpiredCCInfo As String
        Private _RenewalTransferOrderNo As String = String.Empty
        Private _CanBillPrimaryEmployer As Boolean
        Private _billPrimaryEmployerRetrieved As Boolean

        ''' <summary>
        ''' Four-part string tuple that stays Nothing until something assigns it.
        ''' </summary>
        Private _shoppingCartShippingLocation As Tuple(Of String, String, String, String) = Nothing 'CALNENIX2-2209

        Private _CustomerOrderPurchasingGroupFetched As Hashtable
        ''' <summary>
        ''' Is True while a bill or ship address id or address type setter runs, including any
        ''' ValidatePropertyChange call it makes, so code reached from that validation sees the flag
        ''' set.
        ''' </summary>
        Private _AddressChangeInProgress As Boolean
        ''' <summary>
        ''' Starts as an empty string rather than Nothing.
        ''' </summary>
        Private _PreviousLineStatusCode As String = String.Empty

        Private oList As New Hashtable()

        Private _OrderFinancialAnalysis As IOrderFinancialAnalysis

        Private _CanEmployerMatchDonationFetched As Boolean
        Private _CanEmployerMatchDonation As Boolean

        'Ability to do free shipping
        Private _freeShippingQualifications As CALNENIX.API.OrderInfo.IOrderFreeShippings
        Private _isOrderEligibleForFreeShippingDetermined As Boolean
        Private _isOrderEligibleForFreeShipping As Boolean

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Serialization constructor; it only forwards the SerializationInfo and StreamingContext
        ''' to the base, and none of the private fields here are set by it.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' These constructors add nothing of their own and pass each argument set to the matching
        ''' generated base constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Singleton Collection Properties "

        ''' <summary>
        ''' Lines that carry a questionnaire through the product flag or recorded order questions.
        ''' </summary>
        Public Overrides ReadOnly Property QuestionnairesOrderDetails() As IOrderDetails

            Get
                ' Setup the initial list
                If _QuestionnairesOrderDetails Is Nothing Then

                    ' Gets a details collection from the shared factory to hold only the filtered
                    ' lines; Details itself is left unchanged.
                    _QuestionnairesOrderDetails = GetCollection(NamespaceEnum.OrderInfo, CollectionName.OrderDetails)

                    Dim oOrderDetail As IOrderDetail
                    ' When Details is Nothing or empty, the cached collection stays exactly as
                    ' GetCollection returned it.
                    If Details IsNot Nothing AndAlso Details.Count > 0 Then
                        For Each oOrderDetail In Details
                            'CALNENIX2-247 PAYMENT PROFILE: order throws error when approving records with Questionnaire, Payment and Standing Order against it
                            If (oOrderDetail.ObjectState = BusinessObjectState.Loaded OrElse oOrderDetail.ObjectState = BusinessObjectState.Added OrElse oOrderDetail.ObjectState = BusinessObjectState.Updated) Then
                                'CALNENIX2-145: Order approval display all the line items for questionnaire indicator when one product in the order has QuestionnaireActiveFlag on.
                                'CALNENIX2-2082:Button is disabled and No quest flag on product in PI
                                If oOrderDetail.Product IsNot Nothing AndAlso oOrderDetail.Product.QuestionnaireActiveFlag Then
                                ElseIf oOrderDetail.OrderQuestions Is Nothing OrElse oOrderDetail.OrderQuestions.Count <= 0 Then
                                    ' Skips the Add for a line with neither the product flag nor
                                    ' any recorded questions.
                                    Continue For
                                End If
                                _QuestionnairesOrderDetails.Add(oOrderDetail)
                            End If
                        Next
                    End If
                End If

                ' Later reads return this same cached collection.
                Return _QuestionnairesOrderDetails
            End Get
        End Property


#End Region

#Region "Shadow"

        Public Overrides ReadOnly Property QuestionnaireIndicator() As String
            Get
                ' Any stops at the first line whose QuestionnaireExist is True. ShipToCustomer is
                ' then read, so it has to be set whenever such a line exists. For example, id
                ' 000123 and label Smith give "000123 - Smith (Questionnaire Exists) " with a
                ' trailing space.
                If Details IsNot Nothing AndAlso Details.Count > 0 AndAlso Details.Cast(Of IOrderDetail)().Any(Function(m) m.QuestionnaireExist = True) Then
                    Return (ShipToCustomer.MasterCustomerId & " - " & ShipToCustomer.LabelName & " (Questionnaire Exists) ")
                Else
                    ' Returns an empty string rather than Nothing when Details is missing or
                    ' empty, or when no line has a questionnaire.
                    Return ""
                End If
            End Get
        End Property

        'CALNENIX2-2153
        Public Overrides ReadOnly Property QuestionnaireExist() As Boolean
            Get
                ' Uses the same test as QuestionnaireIndicator but returns only the Boolean.
                If Details IsNot Nothing AndAlso Details.Count > 0 AndAlso Details.Cast(Of IOrderDetail)().Any(Function(m) m.QuestionnaireExist = True) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

#Region "Bill to Customer Info"

        Public Overrides Property BillMasterCustomerId() As String
            Get
                Return MyBase.BillMasterCustomerId
            End Get
            Set(ByVal value As String)
                ' Validation runs before any state changes, using the new master id with the
                ' current sub id; if it throws, the old id and OldBillMasterCustomerId stay as
                ' they were.
                ValidateCustomerChange(value, BillSubCustomerId, OrderCustomer.Bill)

                ' Read from the base before the overwrite, so it holds the previous bill customer
                ' even when the new value is the same.
                OldBillMasterCustomerId = MyBase.BillMasterCustomerId

                MyBase.BillMasterCustomerId = value

                If Not _PreventRecursion Then
                    ValidatePropertyChange("BillMasterCustomerId")
                End If

            End Set
        End Property

#End Region

        Public Overrides ReadOnly Property OrderDiscounts() As CALNENIX.API.Core.IDiscounts
            Get
                Return _OrderDiscounts
            End Get
        End Property

        Public Overrides Property BillSubCustomerId() As Integer
            Get
                Return MyBase.BillSubCustomerId
            End Get
            Set(ByVal value As Integer)
                ' Pairs the current master id with the incoming sub id. Unlike ShipSubCustomerId,
                ' it validates even when the value does not change.
                ValidateCustomerChange(BillMasterCustomerId, value, OrderCustomer.Bill)
                ' Records the prior sub id before the base value is replaced.
                OldBillSubCustomerId = MyBase.BillSubCustomerId

                MyBase.BillSubCustomerId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("BillSubCustomerId")
                End If
            End Set
        End Property

        Public Overrides Property BillAddressId() As Long
            Get
                Return MyBase.BillAddressId
            End Get
            Set(ByVal value As Long)
                ' The flag stays True through both the base assignment and ValidatePropertyChange,
                ' then drops back to False.
                _AddressChangeInProgress = True
                MyBase.BillAddressId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("BillAddressId")
                End If
                _AddressChangeInProgress = False
            End Set
        End Property

        Public Overrides Property BillAddressTypeCode() As ICode
            Get
                Return MyBase.BillAddressTypeCode
            End Get
            Set(ByVal Value As ICode)
                ' Raises the address-change flag around the base assignment only; unlike
                ' ShipAddressTypeCode, no ValidatePropertyChange call follows.
                _AddressChangeInProgress = True
                MyBase.BillAddressTypeCode = Value
                _AddressChangeInProgress = False
            End Set
        End Property

        Public Overrides Property ShipMasterCustomerId() As String
            Get
                Return MyBase.ShipMasterCustomerId
            End Get
            Set(ByVal value As String)
                ' Validates the new master id with the current ship sub id. Unlike the bill
                ' setter, it records no previous value.
                ValidateCustomerChange(value, ShipSubCustomerId, OrderCustomer.Ship)
                MyBase.ShipMasterCustomerId = value

                If Not _PreventRecursion Then
                    ValidatePropertyChange("ShipMasterCustomerId")
                End If
            End Set
        End Property

#Region " Ship to Customer Info "

        Public Overrides Property ShipSubCustomerId() As Integer
            Get
                Return MyBase.ShipSubCustomerId
            End Get
            Set(ByVal value As Integer)
                ' Validates only when the sub id actually differs, but the base assignment and
                ' ValidatePropertyChange run even when the value is the same.
                If Not (ShipSubCustomerId = value) Then
                    ValidateCustomerChange(ShipMasterCustomerId, value, OrderCustomer.Ship)
                End If
                MyBase.ShipSubCustomerId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("ShipSubCustomerId")
                End If
            End Set
        End Property

#End Region

        Public Overrides Property ShipAddressId() As Long
            Get
                Return MyBase.ShipAddressId
            End Get
            Set(ByVal value As Long)
                ' Same flag bracketing as BillAddressId, so validation reached from here sees an
                ' address change in progress.
                _AddressChangeInProgress = True
                MyBase.ShipAddressId = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("ShipAddressId")
                End If
                _AddressChangeInProgress = False
            End Set
        End Property

        Public Overrides Property ShipAddressTypeCode() As ICode
            Get
                Return MyBase.ShipAddressTypeCode
            End Get
            Set(ByVal Value As ICode)
                'T-19505 code changes for disabling address change from verification screen
                _AddressChangeInProgress = True
                ' Unlike BillAddressTypeCode, this setter also runs ValidatePropertyChange while
                ' the flag is raised.
                MyBase.ShipAddressTypeCode = Value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("ShipAddressTypeCode")
                End If
                _AddressChangeInProgress = False
            End Set
        End Property

        Public Overrides Property IsRateStructureChangedManually As Boolean
            Get
                Return _IsRateStructureChangedManually
            End Get
            Set(value As Boolean)
                _IsRateStructureChangedManually = value
            End Set
        End Property

        Public Overrides Property RateStructure As ICode
            Get
                Return MyBase.RateStructure
            End Get
            Set(ByVal value As ICode)
                ' Assigns the code without touching _IsRateStructureChangedManually; that flag
                ' changes only through its own property.
                MyBase.RateStructure = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("RateStructure")
                End If
            End Set
        End Property

        Public Overrides Property KeyCode() As String
            Get
                Return MyBase.KeyCode
            End Get
            Set(ByVal value As String)
                MyBase.KeyCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("KeyCode")
                End If
            End Set
        End Property

        Public Overrides Property ListCode() As String
            Get
                Return MyBase.ListCode
            End Get
            Set(ByVal value As String)
                MyBase.ListCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("ListCode")
                End If
            End Set
        End Property

        Public Overrides Property OrderStatusCode() As ICode
            Get
                Return MyBase.OrderStatusCode
            End Get
            Set(ByVal value As ICode)
                MyBase.OrderStatusCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("OrderStatusCode")
                End If
            End Set
        End Property

        Public Overrides Property CouponCode() As String
            Get
                Return MyBase.CouponCode
            End Get
            Set(ByVal value As String)
                ' Keeps the previous coupon so ValidatePropertyChange receives both the old value,
                ' as its second argument, and the new one already stored in the base.
                Dim t As String = MyBase.CouponCode
                MyBase.CouponCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("CouponCode", t)
                End If
            End Set
        End Property

        Public Overrides Property MarketCode() As String
            Get
                Return MyBase.MarketCode
            End Get
            Set(ByVal value As String)
                ' As with CouponCode, the prior market code is passed to validation after the new
                ' one is stored.
                Dim t As String = MyBase.MarketCode
                MyBase.MarketCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("MarketCode", t)
                End If
            End Set
        End Property

        Public Overrides Property OrderMethodCode() As ICode
            Get
                Return MyBase.OrderMethodCode
            End Get
            Set(ByVal value As ICode)
                MyBase.OrderMethodCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("OrderMethodCode")
                End If
            End Set
        End Property

        Public Overrides Property CurrencyCode() As ICode
            Get
                Return MyBase.CurrencyCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CurrencyCode = value
                If Not _PreventRecursion Then
                    ValidatePropertyChange("CurrencyCode")
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property ReceiptsToCreate() As IARReceipts
            Get
                ' Created once. The auto-renew list below is rebuilt on each read until the first
                ' receipt's list has been set.
                If _ReceiptsToCreate Is Nothing Then
                    _ReceiptsToCreate = GetCollection(NamespaceEnum.AccountingInfo, CollectionName.ARReceipts)
                End If
                Dim listAll As List(Of Tuple(Of String, Integer)) = Nothing
                ' Runs only when there is a first receipt whose OrderNumberAndLinesForAutoRenew is
                ' still Nothing. Once it is set, even to an empty list, later reads leave it
                ' alone, and only receipt 0 receives it.
                If Me._ReceiptsToCreate IsNot Nothing AndAlso _ReceiptsToCreate.Count > 0 AndAlso _ReceiptsToCreate(0) IsNot Nothing AndAlso _ReceiptsToCreate(0).OrderNumberAndLinesForAutoRenew Is Nothing Then
                    listAll = New List(Of Tuple(Of String, Integer))

                    For Each itemDetail As IOrderDetail In Details
                        If itemDetail.Product.RenewableFlag AndAlso CALNENIX.Common.Utilities.StringInArr(itemDetail.Product.SubsystemString, {"MBR", "SUB"}) Then listAll.Add(New Tuple(Of String, Integer)(itemDetail.OrderNumber, itemDetail.OrderLineNumber)) 'CALNENIX2-1954
                    Next
                    ' Attaches the collected order-number and line pairs to the first receipt
                    ' only.
                    _ReceiptsToCreate(0).OrderNumberAndLinesForAutoRenew = listAll
                End If

                Return _ReceiptsToCreate
            End Get
        End Property

        Public Overrides Property IsReturnToInventory() As Boolean
            Get
                Return _IsReturnToInventory
            End Get
            Set(value As Boolean)
                _IsReturnToInventory = value
            End Set
        End Property

        Public Overrides Property PreviousShipAmounts() As System.Collections.Hashtable
            Get
                ' Not ... IsNot Nothing amounts to Is Nothing, so a new empty Hashtable is made
                ' whenever the field is unset, including after the setter assigns Nothing.
                If Not _PreviousShipAmounts IsNot Nothing Then
                    _PreviousShipAmounts = New Hashtable
                End If
                Return _PreviousShipAmounts
            End Get
            Set(value As System.Collections.Hashtable)
                _PreviousShipAmounts = value
            End Set
        End Property

        ''' <summary>
        ''' Private wrapper over _RenewExpiredCCInfo that adds no logic.
        ''' </summary>
        Private Property RenewExpiredCCInfo As String
            Get
                Return Me._RenewExpiredCCInfo
            End Get
            Set(value As String)
                Me._RenewExpiredCCInfo = value
            End Set
        End Property

        Public Overrides ReadOnly Property QualifiedStructure() As String
            Get
                Return _QualifiedStructure
            End Get
        End Property

        Private Sub SetExchangeRate()
            ' An empty order currency takes the organization's currency by writing its code into
            ' the existing CurrencyCode object, then uses a rate of 1 dated on OrderDate.
            If Me.CurrencyCodeString.Length = 0 Then
                'If the order's currency code is empty use the organization's currency.
                Me.CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
                Me.XrateDate = OrderDate
                Me.Xrate = 1
            Else
                'Get exchange rate for foreign currency order
                ' VALDINFRA-8 Copied from OrderHeader.VB and modified 12/15/2015
                Dim orderCurrencyToOrganizationExchangeRate As CALNENIX.API.ApplicationInfo.IApplicationExchangeRate = CachedApplicationData.ApplicationDataCache.ExchangeRate(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.OrganizationId).CurrencyCodeString, CurrencyCodeString, OrderDate)

                ' Falls back to a rate of 1 on OrderDate when no rate is cached, or when the order
                ' currency equals OrganizationInfo's currency, so same-currency orders never pick
                ' up a stored rate.
                If (orderCurrencyToOrganizationExchangeRate Is Nothing) OrElse
                   (orderCurrencyToOrganizationExchangeRate IsNot Nothing AndAlso CurrencyCodeString = OrganizationInfo.CurrencyCodeString) Then
                    'default required values
                    Me.XrateDate = OrderDate
                    Me.Xrate = 1
                Else
                    ' Copies both the rate and its own effective date, so XrateDate can be earlier
                    ' than OrderDate when the cached rate was set before the order.
                    Me.Xrate = orderCurrencyToOrganizationExchangeRate.Xrate
                    Me.XrateDate = orderCurrencyToOrganizationExchangeRate.XrateDate
                End If
            End If
        End Sub

        Private Sub SetAlternateAmounts()
            ' Reads Xrate as it stands now, so SetExchangeRate has to run first. For example, an
            ' OrderBalance of 200 with an Xrate of 1.25 gives an AltOrderBalance of 250.
            AltOrderBalance = (OrderBalance * Xrate)
            ' Converts the total in the same way: a total of 80 at a rate of 1 stays 80.
            TotalAltOrderAmount = (TotalOrderAmount * Xrate)
        End Sub

        ''' <summary>
        ''' Plain stored flag that is not an override and is not validated on set.
        ''' </summary>
        Public Property IsComponentsAvailable() As Boolean
            Get
                Return _IsComponentsAvailable
            End Get
            Set(ByVal Value As Boolean)
                _IsComponentsAvailable = Value
            End Set
        End Property

        ''' <summary>
        ''' Overrides the base property but keeps its value only in _AutoCancel, not in the base.
        ''' </summary>
        Public Overrides Property AutoCancel() As Boolean
            Get
                Return _AutoCancel
            End Get
            Set(ByVal Value As Boolean)
                _AutoCancel = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
