' Stores one order line in a row-backed business object. Each column property reads its value
' through the inherited Getter and converts it with a VB conversion function, then writes the raw
' value back through Setter under the same column name. Coded columns come in pairs: an ICode
' property, and a String property that reads the text form and resolves new text through the code
' already held. Next to the columns, the class keeps a long set of Friend fields for amounts,
' counts and flags that the column properties never touch. Its constructors only forward to
' BusinessObject, and ContainerType names OrderDetails as the owning collection.
Imports CALNENIX.API.Generated.AccountingInfo
Imports CALNENIX.API.Generated.ExhibitionInfo
Imports CALNENIX.API.Generated.OrderPaymentInfo
Imports CALNENIX.API.Generated.CustomerInfo
Imports CALNENIX.API.Generated.ProductInfo
Imports CALNENIX.API.Generated.SubscriptionInfo
Imports CALNENIX.API.Generated.MeetingInfo
Imports CALNENIX.API.Generated.DigitalContentDeliveryInfo
Imports CALNENIX.API.Generated.WebshoppingCartInfo
Imports CALNENIX.API.Generated.FundraisingInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Shared
Imports System.Runtime.Serialization

Namespace OrderInfo
    <Serializable()> _
    <System.ComponentModel.Description("Order Detail")> _
    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderDetail

#Region "Feilds"
        ''' <summary>
        ''' These Friend fields hold working state kept beside the row columns and are never read or
        ''' written through Getter or Setter. Reference-typed fields such as the ArrayList and
        ''' interface ones start as Nothing, so each must be assigned before its members are used.
        ''' </summary>
        Friend _DetailQualifiedRateStructures As ArrayList
        ''' <summary>
        ''' _IgnoreDefaultShipVia and the other Boolean fields here have no initializer, so they
        ''' start as False. The constructors below never set them, so a new line reads each such
        ''' flag as off until other code sets it.
        ''' </summary>
        Friend _IgnoreDefaultShipVia As Boolean
        Friend _IsProrationRequired As Boolean
        Friend _IsBoothSizeChanged As Boolean
        ''' <summary>
        ''' _IsDirectPriceUpdate is a plain field, not a column. Setting it writes nothing into the
        ''' DataRow that the column properties read.
        ''' </summary>
        Friend _IsDirectPriceUpdate As Boolean
        Friend _IsDiscountOverridable As Boolean
        ''' <summary>
        ''' _PaidAmount starts at 0D. It is stored apart from _PaidAmountInclDefReceipts, and
        ''' assigning one leaves the other unchanged, so each reader must pick the figure it needs.
        ''' </summary>
        Friend _PaidAmount As Decimal
        ''' <summary>
        ''' _IsDiscountManuallyChanged and _IsDiscountOverridable are independent flags, so setting
        ''' one does not change the other.
        ''' </summary>
        Friend _IsDiscountManuallyChanged As Boolean
        ''' <summary>
        ''' Date fields with no initializer start at Date.MinValue, so a check for "not yet set" has
        ''' to compare against Date.MinValue rather than against Nothing-as-null.
        ''' </summary>
        Friend _ActualMembershipEndDate As Date
        Friend _IsRecordTypeDonation As Boolean
        ''' <summary>
        ''' _NoOfAssociatesAllowed starts at 0, so before it is assigned a test such as used &lt;
        ''' allowed fails for any used count: 0 &lt; 0 is False.
        ''' </summary>
        Friend _NoOfAssociatesAllowed As Integer
        ''' <summary>
        ''' _PackageDiscount is a Decimal, which holds values such as 0.1 exactly. Sums of several
        ''' discounts therefore pick up no binary floating-point rounding error.
        ''' </summary>
        Friend _PackageDiscount As Decimal
        ''' <summary>
        ''' _PreventRecursion starts as False, so a guard that tests it does not block the first
        ''' pass.
        ''' </summary>
        Friend _PreventRecursion As Boolean
        Friend _IsMeetingAlreadyRegistered As Boolean
        Friend _IsCertificationExists As Boolean
        Friend _IsWaitListingRequired As Boolean
        ''' <summary>
        ''' _SubstitutePoductList keeps its name as spelled. An ArrayList stores items as Object, so
        ''' each item read from it needs a cast, and a wrong cast throws InvalidCastException.
        ''' </summary>
        Friend _SubstitutePoductList As ArrayList
        Friend _IsBadgeCreationReqd As Boolean
        Friend _ComponentQuantity As Integer
        Friend _IsPricingRequired As Boolean
        Friend _IsShortPayReject As Boolean
        ''' <summary>
        ''' _IsRepeatedProductExists and _RepeatedEventName are separate fields, so setting the flag
        ''' leaves the name as String.Empty until it is assigned too.
        ''' </summary>
        Friend _IsRepeatedProductExists As Boolean
        ''' <summary>
        ''' Every String field is initialized to String.Empty, so it can be compared or concatenated
        ''' without a null check until something assigns Nothing to it.
        ''' </summary>
        Friend _RepeatedEventName As String = String.Empty
        Friend _IsSessionConflictExists As Boolean
        Friend _IsSalesRepExists As Boolean
        Friend _IsMeetingQuantityValid As Boolean
        ''' <summary>
        ''' _IsFulfillStatusCodeChangeValid and the other _Is...Valid flags, such as
        ''' _IsProductValid, _IsLineValid and _IsCouponValid, all start as False. A line therefore
        ''' reads as not valid on each of these checks until code sets the flag to True.
        ''' </summary>
        Friend _IsFulfillStatusCodeChangeValid As Boolean
        Friend _IsIssueDefinitionValid As Boolean
        Friend _IsQuantityChangeValid As Boolean
        Friend _IsProductValid As Boolean
        ''' <summary>
        ''' _ParentLineNo and _ParentDetail are separate fields, so assigning one leaves the other
        ''' as it was. _ParentLineNo starts at 0, and _ParentDetail starts as Nothing.
        ''' </summary>
        Friend _ParentLineNo As Integer
        Friend _ParentDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Friend _RateCodeItem As CALNENIX.API.ProductInfo.IProductRateCode
        Friend _IsPayFrequencyChanged As Boolean
        ''' <summary>
        ''' _SubSystemPriority is an Integer field kept apart from the Subsystem column and from
        ''' _SubsystemString, so changing the column does not change it.
        ''' </summary>
        Friend _SubSystemPriority As Integer
        Friend _OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
        Friend _IsBetterRateStructureAvailable As Boolean
        ''' <summary>
        ''' _AvailableQuantity is an Integer, while RequestedQuantity is a Long. VB widens the
        ''' Integer to Long when comparing them, so the comparison itself cannot overflow: 5 &lt;
        ''' 10L is evaluated as 5L &lt; 10L.
        ''' </summary>
        Friend _AvailableQuantity As Integer
        Friend _IsCustomerActive As Boolean
        Friend _IsBackOrderRequired As Boolean
        Friend _PriceItem As CALNENIX.API.ProductInfo.IProductPricing
        Friend _IsMemberShipAlreadyPurchased As Boolean
        Friend _IsSalesRepValid As Boolean
        Friend _IsExhibitionAlreadyRegistered As Boolean
        Friend _IsBoothAvailable As Boolean
        Friend _BoothNumber As String = String.Empty
        Friend _Productbooth As CALNENIX.API.ExhibitionInfo.IExhibitionProductBooth
        ''' <summary>
        ''' _BoothLength, _BoothWidth and _BoothAdjustmentSqUnits are three plain Decimals that
        ''' start at 0D. Assigning one leaves the other two as they were.
        ''' </summary>
        Friend _BoothLength As Decimal
        Friend _BoothWidth As Decimal
        Friend _BoothLocation As String = String.Empty
        Friend _BoothAdjustmentSqUnits As Decimal
        Friend _ShowProduct As CALNENIX.API.ProductInfo.IProduct
        Friend _Receipts As CALNENIX.API.AccountingInfo.IARReceipts
        ''' <summary>
        ''' The Display amount fields are Decimals kept apart from the row columns. They start at
        ''' 0D, and each holds only the value last stored in it.
        ''' </summary>
        Friend _DisplayTotalAmount As Decimal
        Friend _DisplayUnitPrice As Decimal
        Friend _DisplayUnitPriceTaxable As Decimal
        Friend _DisplayUnitDiscount As Decimal
        Friend _DisplayExtendedAmount As Decimal
        Friend _DisplayAdjustment As Decimal
        Friend _DisplayCancellationAmount As Decimal
        Friend _DisplayShipAmount As Decimal
        Friend _DisplayAgencyUnitDiscount As Decimal
        Friend _DisplayShipTaxAmount As Decimal
        Friend _DisplaySalesTaxAmount As Decimal
        Friend _DisplayTaxAmount As Decimal
        Friend _DisplayVatTaxAmount As Decimal
        Friend _DisplayCouponAmount As Decimal
        Friend _DisplaySpaceCredit As Decimal
        Friend _DisplayTradeForService As Decimal
        Friend _IsFulfilledStandingOrderComponentAvailable As Boolean
        Friend _IsCouponValid As Boolean
        Friend _IsSkipDiscountWhenCouponApplied As Boolean
        Friend _CommentsForAdjustment As String = String.Empty
        Friend _IndentedProductCode As String = String.Empty
        Friend _OrderFinancialAnalysis As CALNENIX.API.Core.IOrderFinancialAnalysis
        Friend _UnitAmount As Decimal
        Friend _WriteOffAmount As Decimal
        Friend _WriteOffAmountExcludingAdvanceWriteOff As Decimal
        ''' <summary>
        ''' The _TotalSubProduct totals are stored values, not recomputed on read. Each keeps the
        ''' last figure assigned until code writes it again, starting from 0D.
        ''' </summary>
        Friend _TotalSubProductPrice As Decimal
        Friend _TotalSubProductDiscount As Decimal
        Friend _TotalSubProductAgencyDiscount As Decimal
        Friend _TotalSubProductExtendedPrice As Decimal
        Friend _TotalSubProductAdjustment As Decimal
        Friend _TotalSubProductTax As Decimal
        Friend _TotalSubProductShipping As Decimal
        Friend _TotalSubProductCancellationFee As Decimal
        Friend _SubProductTotalAmount As Decimal
        Friend _SubProductWriteOff As Decimal
        Friend _TotalSubProductCouponAmount As Decimal
        ''' <summary>
        ''' _LinePaymentsAmount and _LineBalanceAmount are plain fields. Assigning the payments
        ''' figure does not change the balance figure, and the reverse holds too.
        ''' </summary>
        Friend _LinePaymentsAmount As Decimal
        Friend _LineBalanceAmount As Decimal
        Friend _IsAdjustment As Boolean
        Friend _QualifiedStructure As String = String.Empty
        Friend _OrderBalanceWriteoff As CALNENIX.API.Core.IOrderBalanceWriteoff
        Friend _ProductDescription As String = String.Empty
        Friend _IsProductQualifiedForBetterPrice As Boolean
        ''' <summary>
        ''' _RateStructureQualificationMode starts as String.Empty. A VB = test on it follows the
        ''' file's Option Compare setting, so use String.Equals with an explicit StringComparison
        ''' when the case must be fixed.
        ''' </summary>
        Friend _RateStructureQualificationMode As String = String.Empty
        Friend _TotalPaidBadge As Integer
        Friend _IsAmbiguousProduct As Boolean
        Friend _IsUnitPriceReadOnly As Boolean
        Friend _IsUnitDiscountReadOnly As Boolean
        Friend _CanTransferSubscriptionToDigital As Boolean
        Friend _CanTransferSubscriptionToPrint As Boolean
        Friend _IsPrerequisiteProductFulfilled As Boolean
        Friend _IsPrerequisiteORProductFulfilled As Boolean
        Friend _IsRequiredProductFulfilled As Boolean
        ''' <summary>
        ''' _PaidBadgeList starts as Nothing, while the badge counters below start at 0, so the
        ''' counters can read 0 while no list exists.
        ''' </summary>
        Friend _PaidBadgeList As CALNENIX.API.Core.ICodeList
        Friend _IsProductAndCustomerQualifyForBillMe As Boolean
        Friend _IsPORequiredForBillMeProduct As Boolean
        Friend _IsBillMe As Boolean
        Friend _TotalPaidBadgeUsed As Integer
        ''' <summary>
        ''' _TotalPaidBadgesRemaining and _TotalFreeBadgeRemaining are stored, not derived. For
        ''' example, with total 10 and used 3, the remaining field still reads 0 until code assigns
        ''' 7.
        ''' </summary>
        Friend _TotalPaidBadgesRemaining As Integer
        Friend _TotalFreeBadge As Integer
        Friend _TotalFreeBadgeUsed As Integer
        Friend _TotalFreeBadgeRemaining As Integer
        ''' <summary>
        ''' _StartIssueInfo and _EndIssueInfo are separate references that both start as Nothing.
        ''' Each must be assigned on its own before its members are read.
        ''' </summary>
        Friend _StartIssueInfo As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
        Friend _EndIssueInfo As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue
        Friend _BoothRequestsByShow As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests
        ''' <summary>
        ''' _SpaceReductionFee, _SpaceReductionFeeMessage and _AssessSpaceReductionFee are
        ''' independent fields. A fee amount can be non-zero while the flag is still False, and the
        ''' reverse can also happen.
        ''' </summary>
        Friend _SpaceReductionFee As Decimal
        Friend _SpaceReductionFeeMessage As String = String.Empty
        Friend _AssessSpaceReductionFee As Boolean
        ''' <summary>
        ''' _OriginalBoothNumber and _BoothNumber both start as String.Empty, so on a fresh line an
        ''' equality test between them is True even though neither was set.
        ''' </summary>
        Friend _OriginalBoothNumber As String = String.Empty
        Friend _IsLineValid As Boolean
        Friend _IsLineDirty As Boolean
        Friend _SpaceCreditBalance As Decimal
        ''' <summary>
        ''' _CurrentAdjustmentAmount starts at 0D, and _TypeOfAdjustment starts at the enum member
        ''' with underlying value 0. The two are set independently.
        ''' </summary>
        Friend _CurrentAdjustmentAmount As Decimal
        ''' <summary>
        ''' An enum field with no initializer starts at the AdjustmentType member whose underlying
        ''' value is 0.
        ''' </summary>
        Friend _TypeOfAdjustment As AdjustmentType
        Friend _DeferredAmount As Decimal
        Friend _CopyScheduletoSubProducts As Boolean
        ''' <summary>
        ''' Each of these line totals has a ...withSubLine twin stored as its own Decimal. Setting
        ''' one figure does not update its twin.
        ''' </summary>
        Friend _TotalLineCost As Decimal
        Friend _PaymentsandRefunds As Decimal
        Friend _TotalFinalBalance As Decimal
        Friend _FutureBalancebySchedule As Decimal
        Friend _CurrentBalanceDuebySchedule As Decimal
        Friend _TotalLineCostwithSubLine As Decimal
        Friend _PaymentsandRefundswithSubLine As Decimal
        Friend _FutureBalancebySchedulewithSubLine As Decimal
        Friend _CurrentBalanceDuebySchedulewithSubLine As Decimal
        Friend _TotalFinalBalancewithSubLine As Decimal
        Friend _SubsystemString As String = String.Empty
        Friend _IsMainLine As Boolean
        Friend _IsADVRateCardChanged As Boolean
        Friend _FundraisingTaxCredits As CALNENIX.API.FundRaisingInfo.IFundRaisingCredits
        Friend _IsAssociateClassProductExists As Boolean
        Friend _IsConfirmationPrinted As Boolean
        Friend _IsMeetingExpired As Boolean
        Friend _IsMeetingCapacityOverriden As Boolean
        Friend _LastDCDFileDownLoad As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog
        Friend _IsResetCACProducts As Boolean
        Friend _IsMarkedForDelete As Boolean
        Friend _IsAssociateMembersEdited As Boolean
        Friend _IsShortPayOverriden As Boolean
        Friend _IsLineTaxable As Boolean
        Friend _IsRecalculatingOnCurrencyLock As Boolean
        ''' <summary>
        ''' _ResultingScheduleBalance and _ExpectedDownPayment start at 0D and are not derived from
        ''' the schedule fields below.
        ''' </summary>
        Friend _ResultingScheduleBalance As Decimal
        Friend _ExpectedDownPayment As Decimal
        ''' <summary>
        ''' _ScheduleStartDate and _ScheduleEndDate both start at the same value. A start &lt;= end
        ''' test therefore holds on a line whose schedule was never set.
        ''' </summary>
        Friend _ScheduleStartDate As Date
        Friend _ScheduleEndDate As Date
        ''' <summary>
        ''' _SchedulePeriod starts at 0. Dividing a Decimal such as _ScheduleAmount by it throws
        ''' DivideByZeroException while it is still 0.
        ''' </summary>
        Friend _SchedulePeriod As Integer
        Friend _ScheduleAmount As Decimal
        Friend _IsPaymentScheduleProcessed As Boolean
        Friend _RecalculateAgencyDiscount As Boolean
        Friend _IsHotelReservationFlag As Boolean
        Friend _CanCreateHotelReservationBridge As Boolean
        Friend _CanManageHotelReservation As Boolean
        Friend _IsAgencyUnitDiscountReadOnly As Boolean
        Friend _IsReturnMode As Boolean
        Friend _IsWarehouseManuallyChanged As Boolean
        ''' <summary>
        ''' _IsOrderLineInvoiced is a field of its own and is not read from the InvoiceNumber or
        ''' InvoiceDate columns.
        ''' </summary>
        Friend _IsOrderLineInvoiced As Boolean
        Friend _FacilityId As String = String.Empty
        Friend _FacilityAddressInfo As CALNENIX.API.CustomerInfo.ICustomerAddress
        Friend _CanEditPaymentSchedule As Boolean
        Friend _PaidAmountInclDefReceipts As Decimal
        Friend _DisplaySaleAmount As Decimal
        Friend _IsLineMBRZiplink As Boolean
        Friend _IsReplacementIssueOrderLine As Boolean
        ''' <summary>
        ''' _TotalAdjustmentWithSublines and _TotalWriteoffsWithSubLine are stored values that start
        ''' at 0D. They keep the last figure assigned.
        ''' </summary>
        Friend _TotalAdjustmentWithSublines As Decimal
        Friend _TotalWriteoffsWithSubLine As Decimal
        ''' <summary>
        ''' _SplitFromLineNumber starts at 0, the same value that OrderLineNumber reads when its
        ''' column is unset.
        ''' </summary>
        Friend _SplitFromLineNumber As Integer
        Friend _PaymentsRefundsandTransfers As Decimal
        Friend _PaymentsRefundsandTransferswithSubLine As Decimal
        ''' <summary>
        ''' _OrderNumberOrderLineNumberString is plain text held apart from the OrderNumber and
        ''' OrderLineNumber columns. Changing either column leaves this string as it was.
        ''' </summary>
        Friend _OrderNumberOrderLineNumberString As String = String.Empty
        Friend _IsDigitalSubscription As Boolean
        Friend _RefreshDigitalEmailAddress As Boolean
        ''' <summary>
        ''' _DigitalSubscriptionEmailAddress, _IsDigitalSubscription and _RefreshDigitalEmailAddress
        ''' are separate fields. Setting the refresh flag does not change the stored address.
        ''' </summary>
        Friend _DigitalSubscriptionEmailAddress As String = String.Empty
        Friend _CanRecalculatePrice As Boolean
        Friend _IsAddressChanged As Boolean
        Friend _IsMasterProductLine As Boolean
        ''' <summary>
        ''' _RelatedLines is a collection field that starts as Nothing. It is separate from the
        ''' RelatedLineNumber column, which reads 0 when unset.
        ''' </summary>
        Friend _RelatedLines As CALNENIX.API.OrderInfo.IOrderDetails
        Friend _PrimaryMeetingLocation As CALNENIX.API.MeetingInfo.IMeetingProductLocation
        Friend _MeetingRoomDescription As String = String.Empty
        Friend _MeetingFacilityLocation As String = String.Empty
        Friend _TotalTxnAmount As Decimal
        Friend _CanMoveBackToProforma As Boolean
        Friend _CanMoveBackToScheduleFrequency As Boolean
        Friend _IsDistributedShipChargesNeedProcessing As Boolean
        ''' <summary>
        ''' _WebShoppingCartItemId is a Long that starts at 0, so an unassigned id cannot be told
        ''' apart from an explicit 0.
        ''' </summary>
        Friend _WebShoppingCartItemId As Long
        Friend _IsCommentsUpdateRequired As Boolean
        Friend _ReturnComments As String = String.Empty
        Friend _DisallowOrderLevelDiscountRefetch As Boolean
        ''' <summary>
        ''' _AuditEnabledSubscriptionProductId is a Long like ProductId. It starts at 0 and is not
        ''' filled from the ProductId column.
        ''' </summary>
        Friend _AuditEnabledSubscriptionProductId As Long
        Friend _IsNegativeBaseTotalAdjusted As Boolean
        Friend _IsShipViaChangedManually As Boolean
        Friend _IsComponentOutOfStock As Boolean
        Friend _IsProductEligibleForFreeShipping As Boolean
        ''' <summary>
        ''' _IsProductEligibleForFreeShipping, _LineQualifiedForFreeShipping and
        ''' _FreeShippingManuallyAppliedToLine are three independent flags. Any mix of True and
        ''' False can be stored.
        ''' </summary>
        Friend _LineQualifiedForFreeShipping As Boolean
        ''' <summary>
        ''' _DisplayFreeShipAmount and _DisplayCalculatedShipAmount are stored apart from
        ''' _DisplayShipAmount. Each starts at 0D.
        ''' </summary>
        Friend _DisplayFreeShipAmount As Decimal
        Friend _DisplayCalculatedShipAmount As Decimal
        Friend _FreeShippingManuallyAppliedToLine As Boolean
        ''' <summary>
        ''' Starts as Nothing; create the list before the first Add. Each entry pairs a Long with
        ''' two Booleans, whose meaning is set by the code that fills the list.
        ''' </summary>
        Friend _UpdateableBenefitsOnSave As List(Of Tuple(Of Long, Boolean, Boolean))
        Friend _ShipCustomerLastFirstName As String = String.Empty
        Friend _QuestionnaireExist As Boolean
        Friend _IsShipCustomerMember As Boolean
        ''' <summary>
        ''' _TaxRatio starts at 0D, so any amount multiplied by it before it is assigned gives 0.
        ''' For example, 100D * 0D = 0D.
        ''' </summary>
        Friend _TaxRatio As Decimal
        Friend _IsEligibleForPaypalPaymentOption As Boolean
        ''' <summary>
        ''' _LineAndFulfillStatusCode is text kept apart from the LineStatusCode and
        ''' FulfillStatusCode columns. Changing either code leaves it unchanged.
        ''' </summary>
        Friend _LineAndFulfillStatusCode As String = String.Empty
        Friend _AllowForcedRecalculateDuesAmount As Boolean
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Each constructor only forwards its arguments to the matching BusinessObject constructor
        ''' and adds no state of its own.
        ''' </summary>
        Public Sub New()
            ' MyBase.New without parentheses calls the parameterless BusinessObject constructor,
            ' because VB lets an empty argument list be left off.
            MyBase.New
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' The container is passed straight to the base constructor, so this object adds no
            ' check of its own on a Nothing container.
            MyBase.New(Container)
        End Sub
        ''' <summary>
        ''' Builds the object over an existing DataRow, so the column properties below read that
        ''' row's values through Getter.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            ' This overload passes a schema rather than a DataRow to the base constructor.
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This has the signature the runtime calls when deserializing an ISerializable type. Keep
        ''' it public and keep the parameter types unchanged.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' VB names are case-insensitive, so Context here is the context parameter above.
            MyBase.New(info, Context)
        End Sub

#End Region

#Region "Properties"

#End Region

#Region "Columns and Properties"

        ''' <summary>
        ''' Names OrderDetails as the collection type for this object. A derived type that overrides
        ''' it must still return a matching collection type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' GetType(OrderDetails) is resolved at compile time inside the OrderInfo
                ' namespace, so renaming that collection type breaks this line at build time.
                Return GetType(OrderDetails)
            End Get
        End Property

#Region "OrderNumber"

        ''' <summary>
        ''' Each column property is Overridable and also implements the IOrderDetail member. A call
        ''' through the interface therefore runs a derived class's override, not only this body.
        ''' </summary>
        Public Overridable Property OrderNumber As String Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderNumber
            Get
                ' CStr turns Nothing into Nothing, not String.Empty, and throws
                ' InvalidCastException on DBNull.Value. Test with String.IsNullOrEmpty when the
                ' column may be empty.
                Return CStr(Getter("OrderNumber"))
            End Get
            Set(Value As String)
                ' The column name is a plain string that is not checked at compile time. It must
                ' match the schema column exactly, or the value never reaches the intended column.
                Setter("OrderNumber", Value)
            End Set
        End Property

#End Region

#Region "OrderLineNumber"

        ''' <summary>
        ''' OrderLineNumber is an Integer column while OrderNumber is a String, so code that builds
        ''' a combined key from the two must convert one of them.
        ''' </summary>
        Public Overridable Property OrderLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderLineNumber
            Get
                ' CInt turns Nothing into 0, so an unset line number reads as 0, and it throws
                ' InvalidCastException on DBNull.Value.
                Return CInt(Getter("OrderLineNumber"))
            End Get
            Set(Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

#End Region

#Region "OrderDate"

        ''' <summary>
        ''' On a line whose OrderDate column is unset, this reads Date.MinValue, so date arithmetic
        ''' on it starts from the earliest Date value.
        ''' </summary>
        Public Overridable Property OrderDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderDate
            Get
                ' CDate turns Nothing into Date.MinValue. The other Date columns below follow the
                ' same rule.
                Return CDate(Getter("OrderDate"))
            End Get
            Set(Value As Date)
                Setter("OrderDate", Value)
            End Set
        End Property

#End Region

#Region "ProductId"

        ''' <summary>
        ''' If the stored value is text, CLng parses it, so "12" reads as 12, while non-numeric text
        ''' such as "abc" throws InvalidCastException.
        ''' </summary>
        Public Overridable Property ProductId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductId
            Get
                ' CLng turns Nothing into 0, so an unset ProductId cannot be told apart from an
                ' explicit 0.
                Return CLng(Getter("ProductId"))
            End Get
            Set(Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

#End Region

#Region "OrganizationId"

        Public Overridable Property OrganizationId As String Implements CALNENIX.API.OrderInfo.IOrderDetail.OrganizationId
            Get
                ' If the stored value is a number or a Date rather than text, CStr formats it with
                ' the current culture.
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

#End Region

#Region "OrganizationUnitId"

        Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.OrderInfo.IOrderDetail.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

#End Region

#Region "ParentProduct"

        ''' <summary>
        ''' ParentProduct is stored as a String, while ProductId and PackageProductId are Longs.
        ''' Matching a parent against those ids needs an explicit conversion.
        ''' </summary>
        Public Overridable Property ParentProduct As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ParentProduct
            Get
                Return CStr(Getter("ParentProduct"))
            End Get
            Set(Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

#End Region

#Region "ProductCode"

        ''' <summary>
        ''' ProductCode and ProductId are separate columns. Setting one here leaves the other
        ''' unchanged.
        ''' </summary>
        Public Overridable Property ProductCode As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductCode
            Get
                Return CStr(Getter("ProductCode"))
            End Get
            Set(Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

#End Region

#Region "Subsystem"

        ''' <summary>
        ''' The Subsystem column is distinct from the _SubsystemString field, so assigning this
        ''' property does not update that field.
        ''' </summary>
        Public Overridable Property Subsystem As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Subsystem
            Get
                Return CStr(Getter("Subsystem"))
            End Get
            Set(Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

#End Region

#Region "ProductTypeCode"

        ''' <summary>
        ''' Unlike the Integer and Date columns, an unset code column reads as Nothing here, so test
        ''' for Nothing before using its members.
        ''' </summary>
        Public Overridable Property ProductTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductTypeCode
            Get
                ' CType lets Nothing pass through unchanged. Any value that is not an ICode throws
                ' InvalidCastException.
                Return CType(Getter("ProductTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ProductTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This is the text view of the same column. It reads through the two-argument Getter form
        ''' instead of converting the ICode.
        ''' </summary>
        Public Property ProductTypeCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductTypeCodeString
            Get
                ' ProductTypeCodeString is not Overridable, unlike ProductTypeCode. A derived
                ' class cannot replace this text view, only the code property it writes through.
                Return Getter("ProductTypeCode", True)
            End Get
            Set(Value As String)
                ' The text is resolved against the List of the current code, so ProductTypeCode
                ' must already hold a code object; if it is Nothing, this line throws
                ' NullReferenceException. The assignment goes through the property rather than
                ' Setter, so an override of ProductTypeCode also sees changes made by text.
                ProductTypeCode = ProductTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "RelatedLineNumber"

        ''' <summary>
        ''' RelatedLineNumber and OriginalOrderLineNumber both read 0 when their columns are unset,
        ''' the same as OrderLineNumber.
        ''' </summary>
        Public Overridable Property RelatedLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.RelatedLineNumber
            Get
                Return CInt(Getter("RelatedLineNumber"))
            End Get
            Set(Value As Integer)
                Setter("RelatedLineNumber", Value)
            End Set
        End Property

#End Region

#Region "OriginalOrderLineNumber"

        Public Overridable Property OriginalOrderLineNumber As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.OriginalOrderLineNumber
            Get
                Return CInt(Getter("OriginalOrderLineNumber"))
            End Get
            Set(Value As Integer)
                Setter("OriginalOrderLineNumber", Value)
            End Set
        End Property

#End Region

#Region "LineLevel"

        ''' <summary>
        ''' CInt rounds a fractional value to the nearest even integer, so a stored 2.5 reads as 2
        ''' and a stored 3.5 reads as 4.
        ''' </summary>
        Public Overridable Property LineLevel As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.LineLevel
            Get
                Return CInt(Getter("LineLevel"))
            End Get
            Set(Value As Integer)
                Setter("LineLevel", Value)
            End Set
        End Property

#End Region

#Region "InvoiceNumber"

        ''' <summary>
        ''' InvoiceNumber is text and InvoiceDate is a Date. They are written by separate Setter
        ''' calls, so one can be set without the other.
        ''' </summary>
        Public Overridable Property InvoiceNumber As String Implements CALNENIX.API.OrderInfo.IOrderDetail.InvoiceNumber
            Get
                Return CStr(Getter("InvoiceNumber"))
            End Get
            Set(Value As String)
                Setter("InvoiceNumber", Value)
            End Set
        End Property

#End Region

#Region "InvoiceDate"

        ''' <summary>
        ''' If the stored value is text, CDate parses it with the current culture, so a string such
        ''' as "01/02" can read as a different day on different machines.
        ''' </summary>
        Public Overridable Property InvoiceDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.InvoiceDate
            Get
                Return CDate(Getter("InvoiceDate"))
            End Get
            Set(Value As Date)
                Setter("InvoiceDate", Value)
            End Set
        End Property

#End Region

#Region "Batch"

        Public Overridable Property Batch As String Implements CALNENIX.API.OrderInfo.IOrderDetail.Batch
            Get
                Return CStr(Getter("Batch"))
            End Get
            Set(Value As String)
                Setter("Batch", Value)
            End Set
        End Property

#End Region

#Region "DueDate"

        ''' <summary>
        ''' An unset DueDate and an unset OrderDate are both Date.MinValue, so a DueDate &lt;
        ''' OrderDate test is False on such a line.
        ''' </summary>
        Public Overridable Property DueDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.DueDate
            Get
                Return CDate(Getter("DueDate"))
            End Get
            Set(Value As Date)
                Setter("DueDate", Value)
            End Set
        End Property

#End Region

#Region "PackageFlag"

        ''' <summary>
        ''' If the stored value is a number, CBool reads any non-zero value as True, so 2 reads as
        ''' True and 0 reads as False.
        ''' </summary>
        Public Overridable Property PackageFlag As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.PackageFlag
            Get
                ' CBool turns Nothing into False, so an unset flag reads as not packaged.
                Return CBool(Getter("PackageFlag"))
            End Get
            Set(Value As Boolean)
                Setter("PackageFlag", Value)
            End Set
        End Property

#End Region

#Region "PackageProductId"

        ''' <summary>
        ''' PackageProductId reads 0 when unset, whatever PackageFlag holds. Nothing here ties one
        ''' column to the other.
        ''' </summary>
        Public Overridable Property PackageProductId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.PackageProductId
            Get
                Return CLng(Getter("PackageProductId"))
            End Get
            Set(Value As Long)
                Setter("PackageProductId", Value)
            End Set
        End Property

#End Region

#Region "PricingCurrencyCode"

        ''' <summary>
        ''' PricingCurrencyCode is plain text, not an ICode, so it has no String view and no List
        ''' lookup like the code columns.
        ''' </summary>
        Public Overridable Property PricingCurrencyCode As String Implements CALNENIX.API.OrderInfo.IOrderDetail.PricingCurrencyCode
            Get
                Return CStr(Getter("PricingCurrencyCode"))
            End Get
            Set(Value As String)
                Setter("PricingCurrencyCode", Value)
            End Set
        End Property

#End Region

#Region "PriceBeginDate"

        ''' <summary>
        ''' PriceBeginDate reads Date.MinValue when unset, so a test of OrderDate &gt;=
        ''' PriceBeginDate is True for any order date on such a line.
        ''' </summary>
        Public Overridable Property PriceBeginDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.PriceBeginDate
            Get
                Return CDate(Getter("PriceBeginDate"))
            End Get
            Set(Value As Date)
                Setter("PriceBeginDate", Value)
            End Set
        End Property

#End Region

#Region "LineStatusCode"

        Public Overridable Property LineStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.LineStatusCode
            Get
                Return CType(Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("LineStatusCode", Value)
            End Set
        End Property

        Public Property LineStatusCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.LineStatusCodeString
            Get
                ' The text view reads the same column name, LineStatusCode, as the code property.
                ' Both literals must change together if the column is renamed.
                Return Getter("LineStatusCode", True)
            End Get
            Set(Value As String)
                ' This follows the same rule as ProductTypeCodeString. LineStatusCode must be
                ' non-Nothing before a text value is assigned.
                LineStatusCode = LineStatusCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "LineStatusDate"

        ''' <summary>
        ''' LineStatusDate is a separate column from LineStatusCode, so setting the code here does
        ''' not stamp a date.
        ''' </summary>
        Public Overridable Property LineStatusDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.LineStatusDate
            Get
                Return CDate(Getter("LineStatusDate"))
            End Get
            Set(Value As Date)
                Setter("LineStatusDate", Value)
            End Set
        End Property

#End Region

#Region "LineStatusReasonCode"

        Public Overridable Property LineStatusReasonCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.LineStatusReasonCode
            Get
                Return CType(Getter("LineStatusReasonCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("LineStatusReasonCode", Value)
            End Set
        End Property

        Public Property LineStatusReasonCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.LineStatusReasonCodeString
            Get
                Return Getter("LineStatusReasonCode", True)
            End Get
            Set(Value As String)
                ' LineStatusReasonCode must already hold a code object, because its List resolves
                ' the text. Otherwise this throws NullReferenceException.
                LineStatusReasonCode = LineStatusReasonCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "PayPriority"

        ''' <summary>
        ''' PayPriority reads 0 when unset, and CInt rounds any fractional stored value to the
        ''' nearest even integer, as with LineLevel.
        ''' </summary>
        Public Overridable Property PayPriority As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.PayPriority
            Get
                Return CInt(Getter("PayPriority"))
            End Get
            Set(Value As Integer)
                Setter("PayPriority", Value)
            End Set
        End Property

#End Region

#Region "ShipMasterCustomerId"

        Public Overridable Property ShipMasterCustomerId As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipMasterCustomerId
            Get
                Return CStr(Getter("ShipMasterCustomerId"))
            End Get
            Set(Value As String)
                Setter("ShipMasterCustomerId", Value)
            End Set
        End Property

#End Region

#Region "ShipSubCustomerId"

        ''' <summary>
        ''' ShipSubCustomerId is an Integer, while ShipMasterCustomerId is a String. The two parts
        ''' are read and written by separate properties.
        ''' </summary>
        Public Overridable Property ShipSubCustomerId As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipSubCustomerId
            Get
                Return CInt(Getter("ShipSubCustomerId"))
            End Get
            Set(Value As Integer)
                Setter("ShipSubCustomerId", Value)
            End Set
        End Property

#End Region

#Region "ShipAddressId"

        ''' <summary>
        ''' ShipAddressId is a Long that reads 0 when unset, and ShipAddressTypeCode reads Nothing,
        ''' so the two unset cases need different tests.
        ''' </summary>
        Public Overridable Property ShipAddressId As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipAddressId
            Get
                Return CLng(Getter("ShipAddressId"))
            End Get
            Set(Value As Long)
                Setter("ShipAddressId", Value)
            End Set
        End Property

#End Region

#Region "ShipAddressTypeCode"

        Public Overridable Property ShipAddressTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipAddressTypeCode
            Get
                Return CType(Getter("ShipAddressTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ShipAddressTypeCode", Value)
            End Set
        End Property

        Public Property ShipAddressTypeCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ShipAddressTypeCodeString
            Get
                Return Getter("ShipAddressTypeCode", True)
            End Get
            Set(Value As String)
                ' ShipAddressTypeCode must be non-Nothing before a text value can be resolved
                ' against its List.
                ShipAddressTypeCode = ShipAddressTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "AgencyReference"

        ''' <summary>
        ''' AgencyReference is plain text with no code lookup and no length check in this property.
        ''' </summary>
        Public Overridable Property AgencyReference As String Implements CALNENIX.API.OrderInfo.IOrderDetail.AgencyReference
            Get
                Return CStr(Getter("AgencyReference"))
            End Get
            Set(Value As String)
                Setter("AgencyReference", Value)
            End Set
        End Property

#End Region

#Region "FulfillStatusCode"

        Public Overridable Property FulfillStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.FulfillStatusCode
            Get
                ' FulfillStatusCode and FulfillDate are separate columns, so changing the status
                ' here leaves FulfillDate as it was.
                Return CType(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("FulfillStatusCode", Value)
            End Set
        End Property

        Public Property FulfillStatusCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.FulfillStatusCodeString
            Get
                Return Getter("FulfillStatusCode", True)
            End Get
            Set(Value As String)
                ' FulfillStatusCode must be non-Nothing before a text value can be resolved
                ' against its List.
                FulfillStatusCode = FulfillStatusCode.List.Item(Value).ToCodeObject
            End Set
        End Property

#End Region

#Region "FulfillDate"

        ''' <summary>
        ''' An unset FulfillDate reads Date.MinValue, the same value as every other unset Date
        ''' column here.
        ''' </summary>
        Public Overridable Property FulfillDate As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.FulfillDate
            Get
                Return CDate(Getter("FulfillDate"))
            End Get
            Set(Value As Date)
                Setter("FulfillDate", Value)
            End Set
        End Property

#End Region

#Region "RequestedQuantity"

        Public Overridable Property RequestedQuantity As Long Implements CALNENIX.API.OrderInfo.IOrderDetail.RequestedQuantity
            Get
                ' RequestedQuantity is a Long, while _ComponentQuantity and _AvailableQuantity are
                ' Integer. Copying it into them with CInt throws OverflowException above
                ' Integer.MaxValue (2,147,483,647), so range-check before narrowing.
                Return CLng(Getter("RequestedQuantity"))
            End Get
            Set(Value As Long)
                ' The setter passes any Long, including 0 and negative values, straight to Setter.
                ' This property does no range check of its own.
                Setter("RequestedQuantity", Value)
            End Set
        End Property

#End Region

#End Region

    End Class
End Namespace
