' Holds one order header as a business object. Stored columns are read and written by key through
' the inherited Getter and Setter, while totals, flags and working collections sit in Friend
' fields that only public setters or code in the same assembly change. Each code-typed column has
' a paired String property. It reads the same key with Getter's second argument True, and it
' writes by looking the string up in the current code object's List, then passing the result
' through the ICode setter. Every IOrderMaster operation here throws NotImplementedException, so
' the class supplies data access only, and behaviour comes from an override. The shared
' PropertyDescriptors function orders the bindable properties of the type
' App.GetAPITypeForInterface returns for IOrderMaster, with the stored columns first.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Schemas
Imports CALNENIX.API.Core
Imports CALNENIX.API.Collections
Imports CALNENIX.Utilities
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Shared
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo

    ''' <summary>
    ''' Header of one order. Stored columns are read and written by name through Getter and Setter.
    ''' Calculated and working state lives in the Friend fields. Every operation in Methods throws
    ''' until a derived type overrides it. Serializable, so the constructor taking SerializationInfo
    ''' and StreamingContext has to stay.
    ''' </summary>
    <Serializable()> _
    <Description("Order Master")> _
    Public Class OrderMaster
        Inherits BusinessObject
        Implements CALNENIX.API.OrderInfo.IOrderMaster

#Region "  Declarations  "
        ''' <summary>
        ''' Everything in this region is object-only state that does not pass through Getter and
        ''' Setter. None of it is in the PropertyDescriptors list. Friend lets code in the same
        ''' assembly assign a field directly. For the fields exposed through read-only properties,
        ''' that direct assignment is the only way to change them, apart from reflection. Fields
        ''' without an initializer start at their type default: Nothing for object types, False, 0,
        ''' or the default Date value.
        ''' </summary>
        Friend _QualifiedRateStructures As System.Collections.ArrayList
        ''' <summary>
        ''' Read and written directly by AutoCancel, with no check. Because the field is Friend,
        ''' other code in the assembly can also change it without going through the property.
        ''' </summary>
        Friend _AutoCancel As Boolean
        ''' <summary>
        ''' Returned as it stands by the read-only OrderDiscounts property. With no setter, only
        ''' code in this assembly can give it a value, and callers get Nothing until then.
        ''' </summary>
        Friend _OrderDiscounts As IDiscounts
        ''' <summary>
        ''' Shares a name with _PreservedOrderDetails, but the IsDataPreserved setter changes only
        ''' this flag. It never fills or clears that field.
        ''' </summary>
        Friend _IsDataPreserved As Boolean
        ''' <summary>
        ''' Exposed read-only through PreservedOrderDetails. It is Nothing on a new or deserialized
        ''' object until same-assembly code assigns it.
        ''' </summary>
        Friend _PreservedOrderDetails As IOrderPreserve
        ''' <summary>
        ''' Read-only through IsOrderStatusChangeValid, so it reports False until assigned.
        ''' OnOrderStatusChange here throws and does not update it.
        ''' </summary>
        Friend _IsOrderStatusChangeValid As Boolean
        ''' <summary>
        ''' Surfaced read-only by IsDetailLineInvoiced. Nothing in this class derives it from
        ''' Details, so it holds only what was last written.
        ''' </summary>
        Friend _IsDetailLineInvoiced As Boolean
        ''' <summary>
        ''' Backs the read-only TotalOrderAmount. No total in this block is summed from the others
        ''' or from the order lines within this class.
        ''' </summary>
        Friend _TotalOrderAmount As Decimal
        ''' <summary>
        ''' Backs the read-only TotalProductAmount. It starts at 0 and is written only by
        ''' same-assembly code.
        ''' </summary>
        Friend _TotalProductAmount As Decimal
        ''' <summary>
        ''' Backs the read-only TotalUnitPrice. It starts at 0 and is not tied to any line's price
        ''' here.
        ''' </summary>
        Friend _TotalUnitPrice As Decimal
        ''' <summary>
        ''' Backs the read-only TotalTaxAmount. CalculateTaxForOrder and
        ''' CalculateShippingTaxForOrder here both throw without writing it.
        ''' </summary>
        Friend _TotalTaxAmount As Decimal
        ''' <summary>
        ''' Backs the read-only TotalShippingAmount. CalculateShippingForOrder here throws without
        ''' writing it.
        ''' </summary>
        Friend _TotalShippingAmount As Decimal
        ''' <summary>
        ''' Backs the read-only OrderBalance. Nothing here recomputes it from _TotalOrderAmount,
        ''' _TotalOrderPaid or _TotalOrderPaidInclDeferred, so it moves only when assigned.
        ''' </summary>
        Friend _OrderBalance As Decimal
        ''' <summary>
        ''' Settable by any caller through IsDetailErrorExists, so outside code can raise or clear
        ''' it. No method in this class reads it.
        ''' </summary>
        Friend _IsDetailErrorExists As Boolean
        ''' <summary>
        ''' Backs AutoReturn with a plain getter and setter. ReturnOrder here throws whatever the
        ''' flag holds.
        ''' </summary>
        Friend _AutoReturn As Boolean
        ''' <summary>
        ''' Backs DeferOrderCalculations. It starts False and changes only by assignment.
        ''' </summary>
        Friend _DeferOrderCalculations As Boolean
        ''' <summary>
        ''' Returned by the read-only OrderFinancialAnalysis property. It stays Nothing until
        ''' same-assembly code assigns it.
        ''' </summary>
        Friend _OrderFinancialAnalysis As IOrderFinancialAnalysis
        ''' <summary>
        ''' Exposed read-only as ReceiptsToCreate. CreateNewReceipt here throws, so it never adds a
        ''' receipt to this collection.
        ''' </summary>
        Friend _ReceiptsToCreate As IARReceipts
        ''' <summary>
        ''' Backs Cancellations, which has a public setter. CancelOrder, ReverseOrder, RefundOrder
        ''' and TerminateStandingOrder all return ICancellations, but each throws here and none
        ''' writes this field.
        ''' </summary>
        Friend _Cancellations As CALNENIX.API.Core.ICancellations
        ''' <summary>
        ''' Initialised so the QualifiedStructure getter returns an empty string rather than Nothing
        ''' on a new object. The same applies to every String field with "= String.Empty". These
        ''' initializers run only after MyBase.New has finished. Anything the base constructor
        ''' reaches through an overridable member still sees Nothing in these fields.
        ''' </summary>
        Friend _QualifiedStructure As String = String.Empty
        ''' <summary>
        ''' Backs AltOrderBalance, which has a public setter. It is independent of _OrderBalance, so
        ''' the two can hold different numbers at the same time.
        ''' </summary>
        Friend _AltOrderBalance As Decimal
        ''' <summary>
        ''' Backs TotalAltOrderAmount, which has a public setter. It is independent of the read-only
        ''' _TotalOrderAmount.
        ''' </summary>
        Friend _TotalAltOrderAmount As Decimal
        ''' <summary>
        ''' Backs ReturnLineInfo, settable by any caller. ReturnOrder returns an IReturn rather than
        ''' IReturns and throws here, so it never lands in this field.
        ''' </summary>
        Friend _ReturnLineInfo As IReturns
        ''' <summary>
        ''' Initialised so RateStucturePriorToProductQualification reads as an empty string, not
        ''' Nothing, on a new object. No member here copies RateStructure into it.
        ''' </summary>
        Friend _RateStucturePriorToProductQualification As String = String.Empty
        ''' <summary>
        ''' Backs the read-only TotalDiscountAmount. CalculateDiscountForOrder here throws without
        ''' writing it.
        ''' </summary>
        Friend _TotalDiscountAmount As Decimal
        ''' <summary>
        ''' Backs the read-only TotalAgencyDiscountAmount. It starts at 0 and is kept apart from
        ''' _TotalDiscountAmount.
        ''' </summary>
        Friend _TotalAgencyDiscountAmount As Decimal
        ''' <summary>
        ''' Backs the read-only CanRenewOrder. None of the Renew overloads consults it, since each
        ''' throws.
        ''' </summary>
        Friend _CanRenewOrder As Boolean
        ''' <summary>
        ''' Backs the read-only TotalWebBillMeNowOrderAmount. UseOnlyNewLinesForWebBillMeNow here
        ''' throws without touching it.
        ''' </summary>
        Friend _TotalWebBillMeNowOrderAmount As Decimal
        ''' <summary>
        ''' Backs OrderTransfers, which has a public setter. OrderTransfer returns the same
        ''' interface type, but it throws here and never stores a result in this field.
        ''' </summary>
        Friend _OrderTransfers As IOrderTransfers
        ''' <summary>
        ''' Backs the read-only IsOrderMasterChange. It starts False, and assigning stored
        ''' properties does not raise it here.
        ''' </summary>
        Friend _IsOrderMasterChange As Boolean
        ''' <summary>
        ''' Backs the read-only IsPOSBatchRequired. It is not derived from the stored PosFlag, so
        ''' the two can disagree.
        ''' </summary>
        Friend _IsPOSBatchRequired As Boolean
        ''' <summary>
        ''' Backs the read-only IsDirtyLineExists. RemoveDirtyOrderLines here throws and does not
        ''' reset it.
        ''' </summary>
        Friend _IsDirtyLineExists As Boolean
        ''' <summary>
        ''' Backs the read-only IsPaymentAllowed. It starts False, so a new order reports payment as
        ''' not allowed until the field is assigned.
        ''' </summary>
        Friend _IsPaymentAllowed As Boolean
        ''' <summary>
        ''' Backs the read-only IsBillCreditStatusStop. It is not derived from
        ''' BillCustomerStatusCode here.
        ''' </summary>
        Friend _IsBillCreditStatusStop As Boolean
        ''' <summary>
        ''' Backs the read-only AdvertisingMediaList. It stays Nothing until same-assembly code
        ''' assigns it.
        ''' </summary>
        Friend _AdvertisingMediaList As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList
        ''' <summary>
        ''' Backs IsAutoRefund with a public setter. RefundOrder here throws whatever the flag
        ''' holds.
        ''' </summary>
        Friend _IsAutoRefund As Boolean
        ''' <summary>
        ''' Backs the read-only OrderAdvancedAdjustments. It stays Nothing until assigned, and
        ''' AutoAdjust here throws without filling it.
        ''' </summary>
        Friend _OrderAdvancedAdjustments As IOrderAdvancedAdjustmentInfoList
        ''' <summary>
        ''' Backs LineCurrentlyEdited. Its start value is 0, so a stored 0 and a value never
        ''' assigned read the same.
        ''' </summary>
        Friend _LineCurrentlyEdited As Integer
        ''' <summary>
        ''' Backs OrderCreationStatus, a free string with a public setter. It starts as an empty
        ''' string, and no value is checked against a list.
        ''' </summary>
        Friend _OrderCreationStatus As String = String.Empty
        ''' <summary>
        ''' Backs the read-only CustomerUnappliedReceiptsAndCreditsList. It stays Nothing until
        ''' assigned.
        ''' </summary>
        Friend _CustomerUnappliedReceiptsAndCreditsList As ICustomerUnappliedReceiptsAndCreditsList
        ''' <summary>
        ''' Backs AutoTransferRecieptInfo. It starts as an empty string and is stored as given.
        ''' </summary>
        Friend _AutoTransferRecieptInfo As String = String.Empty
        ''' <summary>
        ''' Backs the read-only BillToCustomerHasCreditsOrUARs. It is a stored flag, not a live
        ''' check of _CustomerUnappliedReceiptsAndCreditsList, so the two can drift apart.
        ''' </summary>
        Friend _BillToCustomerHasCreditsOrUARs As Boolean
        ''' <summary>
        ''' Backs IsReturnToInventory, which has a public setter. It starts False.
        ''' </summary>
        Friend _IsReturnToInventory As Boolean
        ''' <summary>
        ''' Handed out by reference through OrderTaxAddressIds. It stays Nothing until a caller or
        ''' same-assembly code assigns a table.
        ''' </summary>
        Friend _OrderTaxAddressIds As System.Collections.Hashtable
        ''' <summary>
        ''' Backs IsOrderCurrencyLocked, which has a public setter. It starts False.
        ''' </summary>
        Friend _IsOrderCurrencyLocked As Boolean
        ''' <summary>
        ''' Backs AmountDisplayMode. As an enum field it starts at underlying value 0, the
        ''' CurrencyToDisplay member with that value if one exists.
        ''' </summary>
        Friend _AmountDisplayMode As CurrencyToDisplay
        ''' <summary>
        ''' Read-only through BaseCurrencySymbol and starts as an empty string. This and the next
        ''' five currency fields have no setter, so they change only by same-assembly assignment.
        ''' </summary>
        Friend _BaseCurrencySymbol As String = String.Empty
        ''' <summary>
        ''' Read-only through InvoiceCurrencySymbol. It starts as an empty string and is not derived
        ''' from CurrencyCode here.
        ''' </summary>
        Friend _InvoiceCurrencySymbol As String = String.Empty
        ''' <summary>
        ''' Read-only through LockedCurrency. IsOrderCurrencyLocked is a separate flag, so this
        ''' string can be empty while the flag is True, or the reverse.
        ''' </summary>
        Friend _LockedCurrency As String = String.Empty
        ''' <summary>
        ''' Read-only through IsPaymentReceived. It starts False and is not derived from
        ''' _TotalOrderPaid.
        ''' </summary>
        Friend _IsPaymentReceived As Boolean
        ''' <summary>
        ''' Read-only through DisplayCurrency. It starts as an empty string and is not linked to
        ''' _AmountDisplayMode here.
        ''' </summary>
        Friend _DisplayCurrency As String = String.Empty
        ''' <summary>
        ''' Read-only through BaseCurrency and starts as an empty string. IsBaseCurrency here throws
        ''' and does not compare anything against it.
        ''' </summary>
        Friend _BaseCurrency As String = String.Empty
        ''' <summary>
        ''' Read-only through IsCurrencyCodeChanged. Setting CurrencyCode does not raise it here,
        ''' and OnCurrencyChange throws.
        ''' </summary>
        Friend _IsCurrencyCodeChanged As Boolean
        ''' <summary>
        ''' Read-only through TotalCouponAmount. ComputeAmountForDetails here throws whatever its
        ''' ComputeCouponAmount argument is, so it never writes this.
        ''' </summary>
        Friend _TotalCouponAmount As Decimal
        ''' <summary>
        ''' Read-only through InvoiceCurrencyPrecision. It starts at 0 until assigned.
        ''' </summary>
        Friend _InvoiceCurrencyPrecision As Integer
        ''' <summary>
        ''' Read-only through BaseCurrencyPrecision. It starts at 0 and is kept apart from the
        ''' invoice precision.
        ''' </summary>
        Friend _BaseCurrencyPrecision As Integer
        ''' <summary>
        ''' Backs OldBillMasterCustomerId. It starts as an empty string and changes only through
        ''' that property's setter or by direct assignment, never when BillMasterCustomerId is set.
        ''' </summary>
        Friend _OldBillMasterCustomerId As String = String.Empty
        ''' <summary>
        ''' Backs OldBillSubCustomerId. It starts at 0, the same value an unset stored
        ''' BillSubCustomerId reads as.
        ''' </summary>
        Friend _OldBillSubCustomerId As Integer
        ''' <summary>
        ''' Backs AdditionalRequests, which has a public setter. It stays Nothing until assigned.
        ''' </summary>
        Friend _AdditionalRequests As CALNENIX.Interfaces.IRequestSet
        ''' <summary>
        ''' Holds any Integer the ExpiredOrdersMessageResponse setter receives, with no mapping to
        ''' named responses here.
        ''' </summary>
        Friend _ExpiredOrdersMessageResponse As Integer
        ''' <summary>
        ''' Backs IsRateStructureChangedManually. Assigning RateStructure or RateStructureString
        ''' does not set it here.
        ''' </summary>
        Friend _IsRateStructureChangedManually As Boolean
        ''' <summary>
        ''' Shared by reference through UsedInventoryDetails. It stays Nothing until a table is
        ''' assigned.
        ''' </summary>
        Friend _UsedInventoryDetails As System.Collections.Hashtable
        ''' <summary>
        ''' Backs RefreshDisplayAmountProperties. No amount property here reads it before returning
        ''' its value.
        ''' </summary>
        Friend _RefreshDisplayAmountProperties As Boolean
        ''' <summary>
        ''' Read-only through TotalOrderPaid. It is kept apart from _TotalOrderPaidInclDeferred, so
        ''' the two can disagree.
        ''' </summary>
        Friend _TotalOrderPaid As Decimal
        ''' <summary>
        ''' Backs DeferPaymentScheduleCalculation. It starts False.
        ''' </summary>
        Friend _DeferPaymentScheduleCalculation As Boolean
        ''' <summary>
        ''' Read-only through SessionID. It starts as an empty string.
        ''' </summary>
        Friend _SessionID As String = String.Empty
        ''' <summary>
        ''' Read-only through TotalOrderPaidInclDeferred. It starts at 0 and is not summed from
        ''' _TotalOrderPaid here.
        ''' </summary>
        Friend _TotalOrderPaidInclDeferred As Decimal
        ''' <summary>
        ''' Read-only through OrganizationInfo. It is not refreshed when the stored OrganizationId
        ''' changes.
        ''' </summary>
        Friend _OrganizationInfo As CALNENIX.API.ApplicationInfo.IApplicationOrganization
        ''' <summary>
        ''' Read-only through OrganizationUnitInfo. It is not refreshed when the stored
        ''' OrganizationUnitId changes.
        ''' </summary>
        Friend _OrganizationUnitInfo As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
        ''' <summary>
        ''' Read-only through CanEmployerMatchDonation. It starts False.
        ''' </summary>
        Friend _CanEmployerMatchDonation As Boolean
        ''' <summary>
        ''' Backs IsCommentsUpdateRequired. Setting Comments or ReturnComments does not raise it
        ''' here.
        ''' </summary>
        Friend _IsCommentsUpdateRequired As Boolean
        ''' <summary>
        ''' Backs ReturnComments. It is a field separate from the stored Comments, so writing one
        ''' leaves the other as it was.
        ''' </summary>
        Friend _ReturnComments As String = String.Empty
        ''' <summary>
        ''' Backs OrderCreatedFrom. It starts as an empty string and is stored as given.
        ''' </summary>
        Friend _OrderCreatedFrom As String = String.Empty
        ''' <summary>
        ''' Backs IgnoreRefetchOfDiscount. It starts False, and no discount method here reads it,
        ''' since each throws.
        ''' </summary>
        Friend _IgnoreRefetchOfDiscount As Boolean
        ''' <summary>
        ''' Read-only through IsCreditInfoExists. It starts False.
        ''' </summary>
        Friend _IsCreditInfoExists As Boolean
        ''' <summary>
        ''' Backs NewTransferDetailCycleBeginDate. It is not written by OrderTransfer or
        ''' ChangeDetailComponentsInfoOnTransfer here.
        ''' </summary>
        Friend _NewTransferDetailCycleBeginDate As Date
        ''' <summary>
        ''' Backs NewTransferDetailCycleEndDate. It can be set earlier than the begin date without
        ''' error.
        ''' </summary>
        Friend _NewTransferDetailCycleEndDate As Date
        ''' <summary>
        ''' Shared by reference through PreviousShipAmounts. It stays Nothing until a table is
        ''' assigned.
        ''' </summary>
        Friend _PreviousShipAmounts As System.Collections.Hashtable
        ''' <summary>
        ''' Read-only through TotalWriteoffAmount. It starts at 0.
        ''' </summary>
        Friend _TotalWriteoffAmount As Decimal
        ''' <summary>
        ''' Backs RefetchDiscountOnInvoicedLines.
        ''' ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines here throws without reading it.
        ''' </summary>
        Friend _RefetchDiscountOnInvoicedLines As Boolean
        ''' <summary>
        ''' Backs IsRecomputeFromReturn. It starts False.
        ''' </summary>
        Friend _IsRecomputeFromReturn As Boolean
        ''' <summary>
        ''' Read-only through CanBillPrimaryEmployer. SetPrimaryEmployerAsBillTo here throws without
        ''' checking it.
        ''' </summary>
        Friend _CanBillPrimaryEmployer As Boolean
        ''' <summary>
        ''' Read-only through IsBilledToPrimaryEmployer. It is not derived from the stored employer
        ''' ids.
        ''' </summary>
        Friend _IsBilledToPrimaryEmployer As Boolean
        ''' <summary>
        ''' Read-only through IsShoppingCartOrder. It starts False.
        ''' </summary>
        Friend _IsShoppingCartOrder As Boolean
        ''' <summary>
        ''' Backs MarketCodeAppliedOnOrderline. It is kept apart from the stored MarketCode.
        ''' </summary>
        Friend _MarketCodeAppliedOnOrderline As Boolean
        ''' <summary>
        ''' Backs LineLevelShipMasterCustomerId. The AddProduct overload whose parameters share this
        ''' name throws here and does not write the field.
        ''' </summary>
        Friend _LineLevelShipMasterCustomerId As String = String.Empty
        ''' <summary>
        ''' Backs LineLevelShipSubCustomerId. It starts at 0.
        ''' </summary>
        Friend _LineLevelShipSubCustomerId As Integer
        ''' <summary>
        ''' Read-only through IsOrderEligibleForFreeShipping. It is not derived from
        ''' QualifiedForFreeShipping.
        ''' </summary>
        Friend _IsOrderEligibleForFreeShipping As Boolean
        ''' <summary>
        ''' Backs IsMasterShipAddressChanged. Assigning ShipAddressId does not raise it here.
        ''' </summary>
        Friend _IsMasterShipAddressChanged As Boolean
        ''' <summary>
        ''' Backs IsOrderMethodCodeChanged. Assigning OrderMethodCode does not raise it here.
        ''' </summary>
        Friend _IsOrderMethodCodeChanged As Boolean
        ''' <summary>
        ''' Backs IsCouponCodeEntered. It does not depend on whether CouponCode holds a value.
        ''' </summary>
        Friend _IsCouponCodeEntered As Boolean
        ''' <summary>
        ''' Backs IsMarketCodeEntered. It does not depend on MarketCode.
        ''' </summary>
        Friend _IsMarketCodeEntered As Boolean
        ''' <summary>
        ''' Backs MarketCodeFreeShippingId. It is distinct from the stored FreeShippingID.
        ''' </summary>
        Friend _MarketCodeFreeShippingId As String = String.Empty
        ''' <summary>
        ''' Backs CouponFreeShippingId. It starts as an empty string.
        ''' </summary>
        Friend _CouponFreeShippingId As String = String.Empty
        ''' <summary>
        ''' Backs OrderQualifiedFreeShippingId. SetFreeShippingQualifications here throws and fills
        ''' none of these three ids.
        ''' </summary>
        Friend _OrderQualifiedFreeShippingId As String = String.Empty
        ''' <summary>
        ''' Backs IsDomesticAddress. It is not computed from any address here.
        ''' </summary>
        Friend _IsDomesticAddress As Boolean
        ''' <summary>
        ''' Read-only through CanApplyFreeManualShipping. ApplyOrRemoveFreeManualShipping here
        ''' throws without consulting it.
        ''' </summary>
        Friend _CanApplyFreeManualShipping As Boolean
        ''' <summary>
        ''' Read-only through QuestionnairesOrderDetails. It is a separate IOrderDetails reference
        ''' from the stored Details collection.
        ''' </summary>
        Friend _QuestionnairesOrderDetails As CALNENIX.API.OrderInfo.IOrderDetails
        ''' <summary>
        ''' Read-only through QuestionnaireIndicator. It starts as an empty string.
        ''' </summary>
        Friend _QuestionnaireIndicator As String = String.Empty
        ''' <summary>
        ''' Read-only through QuestionnaireExist. It is not derived from
        ''' _QuestionnairesOrderDetails.
        ''' </summary>
        Friend _QuestionnaireExist As Boolean
        ''' <summary>
        ''' Read-only through IsBillCustomerMember. It is not derived from BillToCustomer here.
        ''' </summary>
        Friend _IsBillCustomerMember As Boolean
        ''' <summary>
        ''' Backs OverrideTransactionDateWithSaleDate. It starts False.
        ''' </summary>
        Friend _OverrideTransactionDateWithSaleDate As Boolean
        ''' <summary>
        ''' Backs ActivateWebOrderFromBackOffice. It starts False.
        ''' </summary>
        Friend _ActivateWebOrderFromBackOffice As Boolean
        ''' <summary>
        ''' Backs ExcludedChaptersFromWebJoin. It starts as an empty string.
        ''' </summary>
        Friend _ExcludedChaptersFromWebJoin As String = String.Empty
        ''' <summary>
        ''' Backs LinesRemovedDuringRenewal. Renew here throws and does not append to it.
        ''' </summary>
        Friend _LinesRemovedDuringRenewal As String = String.Empty
#End Region

#Region "  Constructors  "
        ''' <summary>
        ''' Parameterless constructor. All setup is left to BusinessObject's own parameterless
        ''' constructor.
        ''' </summary>
        Sub New()
            ' Visual Basic requires a MyBase.New call to be the first statement of a constructor
            ' body, so no work can come before it.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so this is the container constructor with no data row.
        ''' </summary>
        Sub New(Container As IBusinessObjectCollection)
            ' Container is forwarded as given. This constructor does not check it for Nothing.
            MyBase.new(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Row may supply stored values for the Getter-backed properties. Field-backed state is not
        ''' taken from it here.
        ''' </summary>
        Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
            ' Both arguments go to the base unchanged. This constructor adds no checks of its own.
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema with no container. Any use of Schema happens in
        ''' BusinessObject.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, called by the runtime formatter rather than by code. It
        ''' only forwards to the base. Apart from their initializers, the Friend fields receive
        ''' nothing here. In Visual Basic those initializers run in every constructor right after
        ''' MyBase.New returns, this one included. The String fields therefore come back as empty
        ''' strings, and every other field at its type default.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.new(info, context)
        End Sub

#End Region

#Region "  BO Properties  "

        ''' <summary>
        ''' Reports OrderMasters, the collection type, not OrderMaster itself. It must stay matched
        ''' to the collection class that holds these objects.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(OrderMasters)
            End Get
        End Property

        ''' <summary>
        ''' Stored properties read through Getter and convert with the Visual Basic runtime rules.
        ''' CStr(Nothing) is Nothing, CDate(Nothing) is the default Date, CInt, CLng and CDec of
        ''' Nothing are 0, and CBool(Nothing) is False. An unset value therefore reads the same as a
        ''' stored zero, False or default date. A DBNull value fails every one of these conversions
        ''' with InvalidCastException.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements IOrderMaster.OrderNumber
            Get
                ' Option Strict On is why every getter converts Getter's result explicitly with
                ' CStr, CDate, CInt, CLng, CDec, CBool or DirectCast. An implicit narrowing from
                ' Object would not compile.
                Return CStr(Getter("OrderNumber"))
            End Get
            Set(value As String)
                ' Setter stores under the same key that the getter reads. A Nothing string is
                ' passed through as Nothing.
                Setter("OrderNumber", value)
            End Set
        End Property

        Public Overridable Property OrderDate() As System.DateTime Implements IOrderMaster.OrderDate
            Get
                ' CDate(Nothing) yields the default Date value, so an unset OrderDate cannot be
                ' told apart from that value through this property.
                Return CDate(Getter("OrderDate"))
            End Get
            Set(value As System.DateTime)
                Setter("OrderDate", value)
            End Set
        End Property

        Public Overridable Property Batch() As String Implements IOrderMaster.Batch
            Get
                Return CStr(Getter("Batch"))
            End Get
            Set(value As String)
                Setter("Batch", value)
            End Set
        End Property

        Public Overridable Property Application() As String Implements IOrderMaster.Application
            Get
                Return CStr(Getter("Application"))
            End Get
            Set(value As String)
                Setter("Application", value)
            End Set
        End Property

        ''' <summary>
        ''' Changing this id does not refresh OrganizationInfo, which is field-backed and read-only.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IOrderMaster.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        ''' <summary>
        ''' Changing this id does not refresh OrganizationUnitInfo.
        ''' </summary>
        Public Overridable Property OrganizationUnitId() As String Implements IOrderMaster.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        ''' <summary>
        ''' Setting this stores the id only. OldBillMasterCustomerId keeps its value, and
        ''' OnBillCustomerChange here throws, so nothing re-reads the customer.
        ''' </summary>
        Public Overridable Property BillMasterCustomerId() As String Implements IOrderMaster.BillMasterCustomerId
            Get
                Return CStr(Getter("BillMasterCustomerId"))
            End Get
            Set(value As String)
                Setter("BillMasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property BillSubCustomerId() As Integer Implements IOrderMaster.BillSubCustomerId
            Get
                ' CInt checks for overflow. A stored value beyond the Int32 range raises
                ' OverflowException, and a fractional value is rounded to the nearest even
                ' integer, so 2.5 reads as 2.
                Return CInt(Getter("BillSubCustomerId"))
            End Get
            Set(value As Integer)
                ' The Integer is stored as given. Negative values are not rejected here.
                Setter("BillSubCustomerId", value)
            End Set
        End Property

        Public Overridable Property BillAddressId() As Long Implements IOrderMaster.BillAddressId
            Get
                ' CLng(Nothing) is 0, so an order with no bill address and one whose address id is
                ' 0 read the same.
                Return CLng(Getter("BillAddressId"))
            End Get
            Set(value As Long)
                ' Any Long is stored as given. OnBillAddressChange is not called, and
                ' BillAddressInfo is not refreshed here.
                Setter("BillAddressId", value)
            End Set
        End Property

        Public Overridable Property BillAddressTypeCode() As ICode Implements IOrderMaster.BillAddressTypeCode
            Get
                ' DirectCast throws InvalidCastException if Getter returns anything that is not an
                ' ICode. Nothing passes through as Nothing, and the ...String setter cannot then
                ' use it for lookup.
                Return DirectCast(Getter("BillAddressTypeCode"), ICode)
            End Get
            Set(value As ICode)
                ' Nothing is accepted. Once it is stored, the next write through
                ' BillAddressTypeCodeString throws, because that setter dereferences this value.
                Setter("BillAddressTypeCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Not Overridable, and not named in PropertyDescriptors. Only its ICode counterpart has a
        ''' listed position in the sort.
        ''' </summary>
        Public Property BillAddressTypeCodeString() As String Implements IOrderMaster.BillAddressTypeCodeString
            Get
                ' Reads the same key as BillAddressTypeCode, with True as Getter's second
                ' argument. Both views share one stored value, so setting either changes what both
                ' return. Unlike the ICode property, this one is not Overridable.
                Return CStr(Getter("BillAddressTypeCode", True))
            End Get
            Set(value As String)
                ' Assigning the string looks the value up through the current code object's List.
                ' The result is assigned through the Overridable BillAddressTypeCode property, so
                ' an override of that property also sees string assignments. The current value is
                ' dereferenced first. The ICode property must already hold a code object; if it
                ' returns Nothing, this line throws NullReferenceException.
                BillAddressTypeCode = BillAddressTypeCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Shares its key with BillCustomerClassCodeString, which reads it with Getter's second
        ''' argument True.
        ''' </summary>
        Public Overridable Property BillCustomerClassCode() As ICode Implements IOrderMaster.BillCustomerClassCode
            Get
                Return DirectCast(Getter("BillCustomerClassCode"), ICode)
            End Get
            Set(value As ICode)
                ' Storing Nothing here leaves BillCustomerClassCodeString unable to look up
                ' further strings.
                Setter("BillCustomerClassCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Not Overridable, so a derived type can change only the ICode property. String writes
        ''' still reach that override.
        ''' </summary>
        Public Property BillCustomerClassCodeString() As String Implements IOrderMaster.BillCustomerClassCodeString
            Get
                ' Getter's second argument True is the only thing that sets this read apart from
                ' BillCustomerClassCode's, since both use the same key.
                Return CStr(Getter("BillCustomerClassCode", True))
            End Get
            Set(value As String)
                ' Same rule as BillAddressTypeCodeString: BillCustomerClassCode must be
                ' non-Nothing before a string is assigned, and the result goes through the
                ' Overridable ICode property.
                BillCustomerClassCode = BillCustomerClassCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Follows the same code-and-string pattern as the bill class code above.
        ''' </summary>
        Public Overridable Property BillCustomerStatusCode() As ICode Implements IOrderMaster.BillCustomerStatusCode
            Get
                Return DirectCast(Getter("BillCustomerStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("BillCustomerStatusCode", value)
            End Set
        End Property

        Public Property BillCustomerStatusCodeString() As String Implements IOrderMaster.BillCustomerStatusCodeString
            Get
                Return CStr(Getter("BillCustomerStatusCode", True))
            End Get
            Set(value As String)
                ' Needs a non-Nothing BillCustomerStatusCode to look the string up. A Nothing
                ' current value throws NullReferenceException.
                BillCustomerStatusCode = BillCustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Kept apart from BillMasterCustomerId. Setting one never copies to the other here.
        ''' </summary>
        Public Overridable Property ShipMasterCustomerId() As String Implements IOrderMaster.ShipMasterCustomerId
            Get
                Return CStr(Getter("ShipMasterCustomerId"))
            End Get
            Set(value As String)
                Setter("ShipMasterCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same CInt conversion as BillSubCustomerId.
        ''' </summary>
        Public Overridable Property ShipSubCustomerId() As Integer Implements IOrderMaster.ShipSubCustomerId
            Get
                Return CInt(Getter("ShipSubCustomerId"))
            End Get
            Set(value As Integer)
                Setter("ShipSubCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Assigning this does not set _IsMasterShipAddressChanged or call OnShipAddressChange.
        ''' </summary>
        Public Overridable Property ShipAddressId() As Long Implements IOrderMaster.ShipAddressId
            Get
                Return CLng(Getter("ShipAddressId"))
            End Get
            Set(value As Long)
                Setter("ShipAddressId", value)
            End Set
        End Property

        Public Overridable Property ShipAddressTypeCode() As ICode Implements IOrderMaster.ShipAddressTypeCode
            Get
                Return DirectCast(Getter("ShipAddressTypeCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ShipAddressTypeCode", value)
            End Set
        End Property

        Public Property ShipAddressTypeCodeString() As String Implements IOrderMaster.ShipAddressTypeCodeString
            Get
                Return CStr(Getter("ShipAddressTypeCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current ShipAddressTypeCode object, which must not be
                ' Nothing.
                ShipAddressTypeCode = ShipAddressTypeCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ShipCustomerClassCode() As ICode Implements IOrderMaster.ShipCustomerClassCode
            Get
                Return DirectCast(Getter("ShipCustomerClassCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ShipCustomerClassCode", value)
            End Set
        End Property

        Public Property ShipCustomerClassCodeString() As String Implements IOrderMaster.ShipCustomerClassCodeString
            Get
                Return CStr(Getter("ShipCustomerClassCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current ShipCustomerClassCode object, which must not be
                ' Nothing.
                ShipCustomerClassCode = ShipCustomerClassCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ShipCustomerStatusCode() As ICode Implements IOrderMaster.ShipCustomerStatusCode
            Get
                Return DirectCast(Getter("ShipCustomerStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("ShipCustomerStatusCode", value)
            End Set
        End Property

        Public Property ShipCustomerStatusCodeString() As String Implements IOrderMaster.ShipCustomerStatusCodeString
            Get
                Return CStr(Getter("ShipCustomerStatusCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current ShipCustomerStatusCode object, which must not be
                ' Nothing.
                ShipCustomerStatusCode = ShipCustomerStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Assigning a new status does not set OrderStatusDate, OrdstsReasonCode or
        ''' _IsOrderStatusChangeValid. OnOrderStatusChange here throws.
        ''' </summary>
        Public Overridable Property OrderStatusCode() As ICode Implements IOrderMaster.OrderStatusCode
            Get
                Return DirectCast(Getter("OrderStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("OrderStatusCode", value)
            End Set
        End Property

        Public Property OrderStatusCodeString() As String Implements IOrderMaster.OrderStatusCodeString
            Get
                Return CStr(Getter("OrderStatusCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current OrderStatusCode object, which must not be
                ' Nothing. The value reaches storage through the Overridable OrderStatusCode
                ' setter.
                OrderStatusCode = OrderStatusCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Stored apart from OrderStatusCode. No pairing between a reason and a status is checked
        ''' here.
        ''' </summary>
        Public Overridable Property OrdstsReasonCode() As ICode Implements IOrderMaster.OrdstsReasonCode
            Get
                Return DirectCast(Getter("OrdstsReasonCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("OrdstsReasonCode", value)
            End Set
        End Property

        Public Property OrdstsReasonCodeString() As String Implements IOrderMaster.OrdstsReasonCodeString
            Get
                Return CStr(Getter("OrdstsReasonCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current OrdstsReasonCode object, which must not be
                ' Nothing.
                OrdstsReasonCode = OrdstsReasonCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Not updated automatically when OrderStatusCode changes.
        ''' </summary>
        Public Overridable Property OrderStatusDate() As System.DateTime Implements IOrderMaster.OrderStatusDate
            Get
                Return CDate(Getter("OrderStatusDate"))
            End Get
            Set(value As System.DateTime)
                Setter("OrderStatusDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as given and not checked against OrderNumber.
        ''' </summary>
        Public Overridable Property OriginalOrderNumber() As String Implements IOrderMaster.OriginalOrderNumber
            Get
                Return CStr(Getter("OriginalOrderNumber"))
            End Get
            Set(value As String)
                Setter("OriginalOrderNumber", value)
            End Set
        End Property

        Public Overridable Property HoldBillingFlag() As Boolean Implements IOrderMaster.HoldBillingFlag
            Get
                ' CBool(Nothing) is False, so an unset flag reads as False.
                Return CBool(Getter("HoldBillingFlag"))
            End Get
            Set(value As Boolean)
                ' The Boolean is stored as given. GenerateInvoiceNoAndDueDate here throws without
                ' consulting it.
                Setter("HoldBillingFlag", value)
            End Set
        End Property

        Public Overridable Property PONumber() As String Implements IOrderMaster.PONumber
            Get
                Return CStr(Getter("PONumber"))
            End Get
            Set(value As String)
                Setter("PONumber", value)
            End Set
        End Property

        Public Overridable Property ShipperAccountReference() As String Implements IOrderMaster.ShipperAccountReference
            Get
                Return CStr(Getter("ShipperAccountReference"))
            End Get
            Set(value As String)
                Setter("ShipperAccountReference", value)
            End Set
        End Property

        ''' <summary>
        ''' Separate from the field-backed ReturnComments. Assigning Comments leaves
        ''' IsCommentsUpdateRequired unchanged.
        ''' </summary>
        Public Overridable Property Comments() As String Implements IOrderMaster.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
            Set(value As String)
                Setter("Comments", value)
            End Set
        End Property

        Public Overridable Property ConfirmationNumber() As String Implements IOrderMaster.ConfirmationNumber
            Get
                Return CStr(Getter("ConfirmationNumber"))
            End Get
            Set(value As String)
                Setter("ConfirmationNumber", value)
            End Set
        End Property

        ''' <summary>
        ''' Assigning a method code does not raise IsOrderMethodCodeChanged here.
        ''' </summary>
        Public Overridable Property OrderMethodCode() As ICode Implements IOrderMaster.OrderMethodCode
            Get
                Return DirectCast(Getter("OrderMethodCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("OrderMethodCode", value)
            End Set
        End Property

        Public Property OrderMethodCodeString() As String Implements IOrderMaster.OrderMethodCodeString
            Get
                Return CStr(Getter("OrderMethodCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current OrderMethodCode object, which must not be
                ' Nothing.
                OrderMethodCode = OrderMethodCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property Xrate() As Decimal Implements IOrderMaster.Xrate
            Get
                ' CDec(Nothing) is 0, so an unset rate reads as 0. Anything that divides by Xrate
                ' must handle 0.
                Return CDec(Getter("Xrate"))
            End Get
            Set(value As Decimal)
                ' Any Decimal is stored, including 0 and negatives. XrateDate is not updated with
                ' it.
                Setter("Xrate", value)
            End Set
        End Property

        ''' <summary>
        ''' Kept apart from Xrate. Nothing here ties the date to the rate.
        ''' </summary>
        Public Overridable Property XrateDate() As System.DateTime Implements IOrderMaster.XrateDate
            Get
                Return CDate(Getter("XrateDate"))
            End Get
            Set(value As System.DateTime)
                Setter("XrateDate", value)
            End Set
        End Property

        Public Overridable Property AckLetterMethodCode() As ICode Implements IOrderMaster.AckLetterMethodCode
            Get
                Return DirectCast(Getter("AckLetterMethodCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("AckLetterMethodCode", value)
            End Set
        End Property

        Public Property AckLetterMethodCodeString() As String Implements IOrderMaster.AckLetterMethodCodeString
            Get
                Return CStr(Getter("AckLetterMethodCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current AckLetterMethodCode object, which must not be
                ' Nothing.
                AckLetterMethodCode = AckLetterMethodCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property AckLetterPrintDate() As System.DateTime Implements IOrderMaster.AckLetterPrintDate
            Get
                Return CDate(Getter("AckLetterPrintDate"))
            End Get
            Set(value As System.DateTime)
                Setter("AckLetterPrintDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Independent of the read-only IsPOSBatchRequired.
        ''' </summary>
        Public Overridable Property PosFlag() As Boolean Implements IOrderMaster.PosFlag
            Get
                Return CBool(Getter("PosFlag"))
            End Get
            Set(value As Boolean)
                Setter("PosFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' PosCountryCode, PosState, PosPostalCode, PosCounty and PosCity are five independent
        ''' stored strings. Nothing here validates them against each other.
        ''' </summary>
        Public Overridable Property PosCountryCode() As String Implements IOrderMaster.PosCountryCode
            Get
                Return CStr(Getter("PosCountryCode"))
            End Get
            Set(value As String)
                Setter("PosCountryCode", value)
            End Set
        End Property

        Public Overridable Property PosState() As String Implements IOrderMaster.PosState
            Get
                Return CStr(Getter("PosState"))
            End Get
            Set(value As String)
                Setter("PosState", value)
            End Set
        End Property

        Public Overridable Property PosPostalCode() As String Implements IOrderMaster.PosPostalCode
            Get
                Return CStr(Getter("PosPostalCode"))
            End Get
            Set(value As String)
                Setter("PosPostalCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Separate from BillAddressId. Changing the current bill address leaves this one as it
        ''' was.
        ''' </summary>
        Public Overridable Property OriginalBillAddressId() As Long Implements IOrderMaster.OriginalBillAddressId
            Get
                Return CLng(Getter("OriginalBillAddressId"))
            End Get
            Set(value As Long)
                Setter("OriginalBillAddressId", value)
            End Set
        End Property

        Public Overridable Property OriginalBillAddressTypeCode() As ICode Implements IOrderMaster.OriginalBillAddressTypeCode
            Get
                Return DirectCast(Getter("OriginalBillAddressTypeCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("OriginalBillAddressTypeCode", value)
            End Set
        End Property

        Public Property OriginalBillAddressTypeCodeString() As String Implements IOrderMaster.OriginalBillAddressTypeCodeString
            Get
                Return CStr(Getter("OriginalBillAddressTypeCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current OriginalBillAddressTypeCode object, which must
                ' not be Nothing.
                OriginalBillAddressTypeCode = OriginalBillAddressTypeCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Audit values have no Set. They change only through the stored data behind Getter, never
        ''' through this object's public surface.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IOrderMaster.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IOrderMaster.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderMaster.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IOrderMaster.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only, with no Setter call anywhere in this class. CLng(Nothing) returns 0 when the
        ''' value is unset.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderMaster.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only. Callers can work with the returned collection's contents but cannot replace
        ''' the collection through this property.
        ''' </summary>
        Public Overridable ReadOnly Property Details() As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.Details
            Get
                ' DirectCast throws InvalidCastException if the stored value is not an
                ' IOrderDetails. Nothing passes through, so callers must allow for a Nothing
                ' collection.
                Return DirectCast(Getter("Details"), CALNENIX.API.OrderInfo.IOrderDetails)
            End Get
        End Property

        ''' <summary>
        ''' Not tied to ConfirmationNumber. Either can be set without the other.
        ''' </summary>
        Public Overridable Property ConfirmationDate() As System.DateTime Implements IOrderMaster.ConfirmationDate
            Get
                Return CDate(Getter("ConfirmationDate"))
            End Get
            Set(value As System.DateTime)
                Setter("ConfirmationDate", value)
            End Set
        End Property

        ''' <summary>
        ''' A stored flag only, not derived from the order lines.
        ''' </summary>
        Public Overridable Property OrderCompleteFlag() As Boolean Implements IOrderMaster.OrderCompleteFlag
            Get
                Return CBool(Getter("OrderCompleteFlag"))
            End Get
            Set(value As Boolean)
                Setter("OrderCompleteFlag", value)
            End Set
        End Property

        ''' <summary>
        ''' Setting the id does not refresh AdvertisingContract. OnAdvertisingContractIdChange here
        ''' throws.
        ''' </summary>
        Public Overridable Property AdvertisingContractId() As Long Implements IOrderMaster.AdvertisingContractId
            Get
                Return CLng(Getter("AdvertisingContractId"))
            End Get
            Set(value As Long)
                Setter("AdvertisingContractId", value)
            End Set
        End Property

        ''' <summary>
        ''' The agency id pair is stored on its own. AdvertisingAgencyCustomer is not refreshed from
        ''' it here, and OnAdvertisingAgencyCustomerChange throws.
        ''' </summary>
        Public Overridable Property AdvertisingAgencyMasterCustomerId() As String Implements IOrderMaster.AdvertisingAgencyMasterCustomerId
            Get
                Return CStr(Getter("AdvertisingAgencyMasterCustomerId"))
            End Get
            Set(value As String)
                Setter("AdvertisingAgencyMasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property AdvertisingAgencySubCustomerId() As Integer Implements IOrderMaster.AdvertisingAgencySubCustomerId
            Get
                Return CInt(Getter("AdvertisingAgencySubCustomerId"))
            End Get
            Set(value As Integer)
                Setter("AdvertisingAgencySubCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only view fetched by key. Changing BillMasterCustomerId or BillSubCustomerId here
        ''' does not itself update this property.
        ''' </summary>
        Public Overridable ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMaster.BillToCustomer
            Get
                Return DirectCast(Getter("BillToCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Like BillToCustomer, read under its own key. It is not rebuilt from ShipMasterCustomerId
        ''' and ShipSubCustomerId here.
        ''' </summary>
        Public Overridable ReadOnly Property ShipToCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMaster.ShipToCustomer
            Get
                Return DirectCast(Getter("ShipToCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' The getter hands out the field itself. A caller that adds to or clears the ArrayList
        ''' changes this order's state directly. The setter replaces the whole list reference. The
        ''' field is Nothing until something assigns it.
        ''' </summary>
        Public Overridable Property QualifiedRateStructures() As System.Collections.ArrayList Implements IOrderMaster.QualifiedRateStructures
            Get
                Return _QualifiedRateStructures
            End Get
            Set(value As System.Collections.ArrayList)
                _QualifiedRateStructures = value
            End Set
        End Property

        Public Overridable Property AutoCancel() As Boolean Implements IOrderMaster.AutoCancel
            Get
                Return _AutoCancel
            End Get
            Set(value As Boolean)
                _AutoCancel = value
            End Set
        End Property

        ''' <summary>
        ''' DirectCast throws InvalidCastException if the stored value is not an
        ''' IAdvertisingContract.
        ''' </summary>
        Public Overridable ReadOnly Property AdvertisingContract() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract Implements IOrderMaster.AdvertisingContract
            Get
                Return DirectCast(Getter("AdvertisingContract"), CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
            End Get
        End Property

        ''' <summary>
        ''' Read-only and field-backed. It returns Nothing until the Friend field is assigned.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDiscounts() As IDiscounts Implements IOrderMaster.OrderDiscounts
            Get
                Return _OrderDiscounts
            End Get
        End Property

        ''' <summary>
        ''' GetUpdatePurchasingGroup here throws, so this collection is whatever Getter returns.
        ''' </summary>
        Public Overridable ReadOnly Property PurchasingGroups() As CALNENIX.API.OrderInfo.IOrderPurchasingGroups Implements IOrderMaster.PurchasingGroups
            Get
                Return DirectCast(Getter("PurchasingGroups"), CALNENIX.API.OrderInfo.IOrderPurchasingGroups)
            End Get
        End Property

        ''' <summary>
        ''' Read under its own key and distinct from the field-backed OrderDiscounts.
        ''' </summary>
        Public Overridable ReadOnly Property ProductDiscounts() As CALNENIX.API.ProductInfo.IProductDiscounts Implements IOrderMaster.ProductDiscounts
            Get
                Return DirectCast(Getter("ProductDiscounts"), CALNENIX.API.ProductInfo.IProductDiscounts)
            End Get
        End Property

        ''' <summary>
        ''' Read under its own key, apart from ProductDiscounts.
        ''' </summary>
        Public Overridable ReadOnly Property ProductDiscountDetails() As CALNENIX.API.ProductInfo.IProductDiscountDetails Implements IOrderMaster.ProductDiscountDetails
            Get
                Return DirectCast(Getter("ProductDiscountDetails"), CALNENIX.API.ProductInfo.IProductDiscountDetails)
            End Get
        End Property

        Public Overridable Property IsDataPreserved() As Boolean Implements IOrderMaster.IsDataPreserved
            Get
                Return _IsDataPreserved
            End Get
            Set(value As Boolean)
                _IsDataPreserved = value
            End Set
        End Property

        Public Overridable ReadOnly Property PreservedOrderDetails() As IOrderPreserve Implements IOrderMaster.PreservedOrderDetails
            Get
                Return _PreservedOrderDetails
            End Get
        End Property

        Public Overridable ReadOnly Property IsOrderStatusChangeValid() As Boolean Implements IOrderMaster.IsOrderStatusChangeValid
            Get
                Return _IsOrderStatusChangeValid
            End Get
        End Property

        Public Overridable ReadOnly Property IsDetailLineInvoiced() As Boolean Implements IOrderMaster.IsDetailLineInvoiced
            Get
                Return _IsDetailLineInvoiced
            End Get
        End Property

        ''' <summary>
        ''' Totals are read-only and field-backed. They hold whatever was last written to the Friend
        ''' field, and the getter never recomputes them. On a new object every total is 0.
        ''' </summary>
        Public Overridable ReadOnly Property TotalOrderAmount() As Decimal Implements IOrderMaster.TotalOrderAmount
            Get
                Return _TotalOrderAmount
            End Get
        End Property

        Public Overridable ReadOnly Property TotalProductAmount() As Decimal Implements IOrderMaster.TotalProductAmount
            Get
                Return _TotalProductAmount
            End Get
        End Property

        Public Overridable ReadOnly Property TotalUnitPrice() As Decimal Implements IOrderMaster.TotalUnitPrice
            Get
                Return _TotalUnitPrice
            End Get
        End Property

        Public Overridable ReadOnly Property TotalTaxAmount() As Decimal Implements IOrderMaster.TotalTaxAmount
            Get
                Return _TotalTaxAmount
            End Get
        End Property

        Public Overridable ReadOnly Property TotalShippingAmount() As Decimal Implements IOrderMaster.TotalShippingAmount
            Get
                Return _TotalShippingAmount
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBalance() As Decimal Implements IOrderMaster.OrderBalance
            Get
                Return _OrderBalance
            End Get
        End Property

        Public Overridable Property IsDetailErrorExists() As Boolean Implements IOrderMaster.IsDetailErrorExists
            Get
                Return _IsDetailErrorExists
            End Get
            Set(value As Boolean)
                _IsDetailErrorExists = value
            End Set
        End Property

        ''' <summary>
        ''' IsTxnBalanced here throws, so nothing in this class checks this collection.
        ''' </summary>
        Public Overridable ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions Implements IOrderMaster.Transactions
            Get
                Return DirectCast(Getter("Transactions"), CALNENIX.API.AccountingInfo.IARTransactions)
            End Get
        End Property

        ''' <summary>
        ''' A view list read through Getter, separate from the field-backed ReceiptsToCreate.
        ''' </summary>
        Public Overridable ReadOnly Property ReceiptInfo() As CALNENIX.API.OrderInfo.IOrderReceiptInfoViewList Implements IOrderMaster.ReceiptInfo
            Get
                Return DirectCast(Getter("ReceiptInfo"), CALNENIX.API.OrderInfo.IOrderReceiptInfoViewList)
            End Get
        End Property

        Public Overridable Property AutoReturn() As Boolean Implements IOrderMaster.AutoReturn
            Get
                Return _AutoReturn
            End Get
            Set(value As Boolean)
                _AutoReturn = value
            End Set
        End Property

        ''' <summary>
        ''' The getter and setter only store and return the flag. Nothing in this class performs a
        ''' calculation that the flag could defer.
        ''' </summary>
        Public Overridable Property DeferOrderCalculations() As Boolean Implements IOrderMaster.DeferOrderCalculations
            Get
                Return _DeferOrderCalculations
            End Get
            Set(value As Boolean)
                _DeferOrderCalculations = value
            End Set
        End Property

        ''' <summary>
        ''' Stored through Getter and Setter. QualifiedStructure and
        ''' RateStucturePriorToProductQualification are separate field-backed strings, so setting
        ''' this does not change them.
        ''' </summary>
        Public Overridable Property RateStructure() As ICode Implements IOrderMaster.RateStructure
            Get
                Return DirectCast(Getter("RateStructure"), ICode)
            End Get
            Set(value As ICode)
                Setter("RateStructure", value)
            End Set
        End Property

        Public Property RateStructureString() As String Implements IOrderMaster.RateStructureString
            Get
                Return CStr(Getter("RateStructure", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current RateStructure object, which must not be Nothing.
                ' Assigning the string therefore also passes through the Overridable RateStructure
                ' setter.
                RateStructure = RateStructure.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Assigning a currency leaves IsCurrencyCodeChanged, LockedCurrency and the symbol and
        ''' precision fields untouched. They return only what was last written to them.
        ''' </summary>
        Public Overridable Property CurrencyCode() As ICode Implements IOrderMaster.CurrencyCode
            Get
                Return DirectCast(Getter("CurrencyCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("CurrencyCode", value)
            End Set
        End Property

        Public Property CurrencyCodeString() As String Implements IOrderMaster.CurrencyCodeString
            Get
                Return CStr(Getter("CurrencyCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current CurrencyCode object, which must not be Nothing.
                CurrencyCode = CurrencyCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' KeyCodeInfo is read under its own key and is not refreshed from this setter here.
        ''' </summary>
        Public Overridable Property KeyCode() As String Implements IOrderMaster.KeyCode
            Get
                Return CStr(Getter("KeyCode"))
            End Get
            Set(value As String)
                Setter("KeyCode", value)
            End Set
        End Property

        ''' <summary>
        ''' ListCodeInfo is read under its own key and is not refreshed from this setter here.
        ''' </summary>
        Public Overridable Property ListCode() As String Implements IOrderMaster.ListCode
            Get
                Return CStr(Getter("ListCode"))
            End Get
            Set(value As String)
                Setter("ListCode", value)
            End Set
        End Property

        ''' <summary>
        ''' MarketCodeInfo is read under its own key. Setting this string does not refresh it or
        ''' raise IsMarketCodeEntered.
        ''' </summary>
        Public Overridable Property MarketCode() As String Implements IOrderMaster.MarketCode
            Get
                Return CStr(Getter("MarketCode"))
            End Get
            Set(value As String)
                Setter("MarketCode", value)
            End Set
        End Property

        Public Overridable ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements IOrderMaster.MarketCodeInfo
            Get
                Return DirectCast(Getter("MarketCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMarketMaster)
            End Get
        End Property

        Public Overridable ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster Implements IOrderMaster.KeyCodeInfo
            Get
                Return DirectCast(Getter("KeyCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingMailMaster)
            End Get
        End Property

        Public Overridable ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements IOrderMaster.ListCodeInfo
            Get
                Return DirectCast(Getter("ListCodeInfo"), CALNENIX.API.MarketingInfo.IMarketingListMaster)
            End Get
        End Property

        ''' <summary>
        ''' Read under its own key. Setting ShipAddressId does not change what this returns here.
        ''' </summary>
        Public Overridable ReadOnly Property ShipAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddress Implements IOrderMaster.ShipAddressInfo
            Get
                Return DirectCast(Getter("ShipAddressInfo"), CALNENIX.API.CustomerInfo.ICustomerAddress)
            End Get
        End Property

        ''' <summary>
        ''' Read under its own key. Setting BillAddressId does not change what this returns here.
        ''' </summary>
        Public Overridable ReadOnly Property BillAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddress Implements IOrderMaster.BillAddressInfo
            Get
                Return DirectCast(Getter("BillAddressInfo"), CALNENIX.API.CustomerInfo.ICustomerAddress)
            End Get
        End Property

        Public Overridable ReadOnly Property OrderFinancialAnalysis() As IOrderFinancialAnalysis Implements IOrderMaster.OrderFinancialAnalysis
            Get
                Return _OrderFinancialAnalysis
            End Get
        End Property

        ''' <summary>
        ''' The three view lists that start here are each read under their own key. None of them is
        ''' rebuilt from Details here.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDistributionSummaryInfo() As CALNENIX.API.OrderInfo.IOrderDistributionSummaryViewList Implements IOrderMaster.OrderDistributionSummaryInfo
            Get
                Return DirectCast(Getter("OrderDistributionSummaryInfo"), CALNENIX.API.OrderInfo.IOrderDistributionSummaryViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property OrderInvoiceSummaryInfo() As CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList Implements IOrderMaster.OrderInvoiceSummaryInfo
            Get
                Return DirectCast(Getter("OrderInvoiceSummaryInfo"), CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLinesWithBillShipInfo() As CALNENIX.API.OrderInfo.IOrderDetailInfoViewList Implements IOrderMaster.OrderLinesWithBillShipInfo
            Get
                Return DirectCast(Getter("OrderLinesWithBillShipInfo"), CALNENIX.API.OrderInfo.IOrderDetailInfoViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptsToCreate() As IARReceipts Implements IOrderMaster.ReceiptsToCreate
            Get
                Return _ReceiptsToCreate
            End Get
        End Property

        Public Overridable ReadOnly Property BillAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements IOrderMaster.BillAddressDetailInfo
            Get
                Return DirectCast(Getter("BillAddressDetailInfo"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            End Get
        End Property

        ''' <summary>
        ''' Distinct key from ShipAddressInfo, so the two can hold different objects.
        ''' </summary>
        Public Overridable ReadOnly Property ShipAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail Implements IOrderMaster.ShipAddressDetailInfo
            Get
                Return DirectCast(Getter("ShipAddressDetailInfo"), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            End Get
        End Property

        ''' <summary>
        ''' Public setter over a field. It may be Nothing until assigned, and CancelOrder here does
        ''' not fill it.
        ''' </summary>
        Public Overridable Property Cancellations() As CALNENIX.API.Core.ICancellations Implements IOrderMaster.Cancellations
            Get
                Return _Cancellations
            End Get
            Set(value As CALNENIX.API.Core.ICancellations)
                _Cancellations = value
            End Set
        End Property

        ''' <summary>
        ''' No member of this class writes the field, so outside same-assembly code it stays an
        ''' empty string.
        ''' </summary>
        Public Overridable ReadOnly Property QualifiedStructure() As String Implements IOrderMaster.QualifiedStructure
            Get
                Return _QualifiedStructure
            End Get
        End Property

        ''' <summary>
        ''' Unlike OrderBalance, this has a public setter. Anything assigned here is kept unchanged
        ''' until the field is written again.
        ''' </summary>
        Public Overridable Property AltOrderBalance() As Decimal Implements IOrderMaster.AltOrderBalance
            Get
                Return _AltOrderBalance
            End Get
            Set(value As Decimal)
                _AltOrderBalance = value
            End Set
        End Property

        ''' <summary>
        ''' Public setter, unlike TotalOrderAmount. The value is stored as given.
        ''' </summary>
        Public Overridable Property TotalAltOrderAmount() As Decimal Implements IOrderMaster.TotalAltOrderAmount
            Get
                Return _TotalAltOrderAmount
            End Get
            Set(value As Decimal)
                _TotalAltOrderAmount = value
            End Set
        End Property

        ''' <summary>
        ''' Public setter. Assigning Nothing is allowed, and the getter then returns Nothing.
        ''' </summary>
        Public Overridable Property ReturnLineInfo() As CALNENIX.API.Core.IReturns Implements IOrderMaster.ReturnLineInfo
            Get
                Return _ReturnLineInfo
            End Get
            Set(value As CALNENIX.API.Core.IReturns)
                _ReturnLineInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Field-backed String, spelled as in IOrderMaster.RateStucturePriorToProductQualification.
        ''' Renaming it means changing the interface and every caller. It starts as an empty string
        ''' and is kept apart from the stored RateStructure.
        ''' </summary>
        Public Overridable Property RateStucturePriorToProductQualification() As String Implements IOrderMaster.RateStucturePriorToProductQualification
            Get
                Return _RateStucturePriorToProductQualification
            End Get
            Set(value As String)
                _RateStucturePriorToProductQualification = value
            End Set
        End Property

        ''' <summary>
        ''' Kept apart from TotalAgencyDiscountAmount and TotalCouponAmount. The three are not
        ''' summed here.
        ''' </summary>
        Public Overridable ReadOnly Property TotalDiscountAmount() As Decimal Implements IOrderMaster.TotalDiscountAmount
            Get
                Return _TotalDiscountAmount
            End Get
        End Property

        Public Overridable ReadOnly Property TotalAgencyDiscountAmount() As Decimal Implements IOrderMaster.TotalAgencyDiscountAmount
            Get
                Return _TotalAgencyDiscountAmount
            End Get
        End Property

        ''' <summary>
        ''' Setting a code does not raise IsCouponCodeEntered or change TotalCouponAmount here.
        ''' </summary>
        Public Overridable Property CouponCode() As String Implements IOrderMaster.CouponCode
            Get
                Return CStr(Getter("CouponCode"))
            End Get
            Set(value As String)
                Setter("CouponCode", value)
            End Set
        End Property

        Public Overridable ReadOnly Property CanRenewOrder() As Boolean Implements IOrderMaster.CanRenewOrder
            Get
                Return _CanRenewOrder
            End Get
        End Property

        Public Overridable ReadOnly Property TotalWebBillMeNowOrderAmount() As Decimal Implements IOrderMaster.TotalWebBillMeNowOrderAmount
            Get
                Return _TotalWebBillMeNowOrderAmount
            End Get
        End Property

        ''' <summary>
        ''' Field-backed with a public setter. OrderTransfer here throws and does not populate it.
        ''' </summary>
        Public Overridable Property OrderTransfers() As IOrderTransfers Implements IOrderMaster.OrderTransfers
            Get
                Return _OrderTransfers
            End Get
            Set(value As IOrderTransfers)
                _OrderTransfers = value
            End Set
        End Property

        Public Overridable ReadOnly Property IsOrderMasterChange() As Boolean Implements IOrderMaster.IsOrderMasterChange
            Get
                Return _IsOrderMasterChange
            End Get
        End Property

        Public Overridable ReadOnly Property IsPOSBatchRequired() As Boolean Implements IOrderMaster.IsPOSBatchRequired
            Get
                Return _IsPOSBatchRequired
            End Get
        End Property

        Public Overridable ReadOnly Property IsDirtyLineExists() As Boolean Implements IOrderMaster.IsDirtyLineExists
            Get
                Return _IsDirtyLineExists
            End Get
        End Property

        ''' <summary>
        ''' RecalculatePaymentSchedule here throws, so the schedules are only what Getter returns.
        ''' </summary>
        Public Overridable ReadOnly Property PaymentSchedules() As CALNENIX.API.OrderInfo.IOrderPaymentSchedules Implements IOrderMaster.PaymentSchedules
            Get
                Return DirectCast(Getter("PaymentSchedules"), CALNENIX.API.OrderInfo.IOrderPaymentSchedules)
            End Get
        End Property

        ''' <summary>
        ''' Read under a different key from Transactions, so the two collections are fetched
        ''' independently.
        ''' </summary>
        Public Overridable ReadOnly Property TransactionDetails() As CALNENIX.API.AccountingInfo.IARTransactionDetails Implements IOrderMaster.TransactionDetails
            Get
                Return DirectCast(Getter("TransactionDetails"), CALNENIX.API.AccountingInfo.IARTransactionDetails)
            End Get
        End Property

        Public Overridable Property POSWarehouseId() As String Implements IOrderMaster.POSWarehouseId
            Get
                Return CStr(Getter("POSWarehouseId"))
            End Get
            Set(value As String)
                Setter("POSWarehouseId", value)
            End Set
        End Property

        Public Overridable ReadOnly Property IsPaymentAllowed() As Boolean Implements IOrderMaster.IsPaymentAllowed
            Get
                Return _IsPaymentAllowed
            End Get
        End Property

        Public Overridable ReadOnly Property IsBillCreditStatusStop() As Boolean Implements IOrderMaster.IsBillCreditStatusStop
            Get
                Return _IsBillCreditStatusStop
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingAgencyCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMaster.AdvertisingAgencyCustomer
            Get
                Return DirectCast(Getter("AdvertisingAgencyCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList Implements IOrderMaster.AdvertisingMediaList
            Get
                Return _AdvertisingMediaList
            End Get
        End Property

        Public Overridable Property AdvertisingRateCardYearCode() As ICode Implements IOrderMaster.AdvertisingRateCardYearCode
            Get
                Return DirectCast(Getter("AdvertisingRateCardYearCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("AdvertisingRateCardYearCode", value)
            End Set
        End Property

        Public Property AdvertisingRateCardYearCodeString() As String Implements IOrderMaster.AdvertisingRateCardYearCodeString
            Get
                Return CStr(Getter("AdvertisingRateCardYearCode", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current AdvertisingRateCardYearCode object, which must
                ' not be Nothing.
                AdvertisingRateCardYearCode = AdvertisingRateCardYearCode.List(value).ToCodeObject
            End Set
        End Property

        Public Overridable Property IsAutoRefund() As Boolean Implements IOrderMaster.IsAutoRefund
            Get
                Return _IsAutoRefund
            End Get
            Set(value As Boolean)
                _IsAutoRefund = value
            End Set
        End Property

        ''' <summary>
        ''' A stored flag, listed in PropertyDescriptors, unlike the field-backed
        ''' CanEmployerMatchDonation.
        ''' </summary>
        Public Overridable Property FundraisingGiveEmployerCreditFlag() As Boolean Implements IOrderMaster.FundraisingGiveEmployerCreditFlag
            Get
                Return CBool(Getter("FundraisingGiveEmployerCreditFlag"))
            End Get
            Set(value As Boolean)
                Setter("FundraisingGiveEmployerCreditFlag", value)
            End Set
        End Property

        Public Overridable ReadOnly Property OrderAdvancedAdjustments() As IOrderAdvancedAdjustmentInfoList Implements IOrderMaster.OrderAdvancedAdjustments
            Get
                Return _OrderAdvancedAdjustments
            End Get
        End Property

        ''' <summary>
        ''' Starts at 0 until assigned, and the value is stored without any range check.
        ''' </summary>
        Public Overridable Property LineCurrentlyEdited() As Integer Implements IOrderMaster.LineCurrentlyEdited
            Get
                Return _LineCurrentlyEdited
            End Get
            Set(value As Integer)
                _LineCurrentlyEdited = value
            End Set
        End Property

        Public Overridable Property OrderCreationStatus() As String Implements IOrderMaster.OrderCreationStatus
            Get
                Return _OrderCreationStatus
            End Get
            Set(value As String)
                _OrderCreationStatus = value
            End Set
        End Property

        Public Overridable ReadOnly Property CustomerUnappliedReceiptsAndCreditsList() As ICustomerUnappliedReceiptsAndCreditsList Implements IOrderMaster.CustomerUnappliedReceiptsAndCreditsList
            Get
                Return _CustomerUnappliedReceiptsAndCreditsList
            End Get
        End Property

        ''' <summary>
        ''' Stored as given, including Nothing. It starts as an empty string.
        ''' </summary>
        Public Overridable Property AutoTransferRecieptInfo() As String Implements IOrderMaster.AutoTransferRecieptInfo
            Get
                Return _AutoTransferRecieptInfo
            End Get
            Set(value As String)
                _AutoTransferRecieptInfo = value
            End Set
        End Property

        Public Overridable ReadOnly Property BillToCustomerHasCreditsOrUARs() As Boolean Implements IOrderMaster.BillToCustomerHasCreditsOrUARs
            Get
                Return _BillToCustomerHasCreditsOrUARs
            End Get
        End Property

        ''' <summary>
        ''' ShipSalesTerritory and BillSalesTerritory are stored strings with no link to any address
        ''' here.
        ''' </summary>
        Public Overridable Property ShipSalesTerritory() As String Implements IOrderMaster.ShipSalesTerritory
            Get
                Return CStr(Getter("ShipSalesTerritory"))
            End Get
            Set(value As String)
                Setter("ShipSalesTerritory", value)
            End Set
        End Property

        Public Overridable Property BillSalesTerritory() As String Implements IOrderMaster.BillSalesTerritory
            Get
                Return CStr(Getter("BillSalesTerritory"))
            End Get
            Set(value As String)
                Setter("BillSalesTerritory", value)
            End Set
        End Property

        Public Overridable Property IsReturnToInventory() As Boolean Implements IOrderMaster.IsReturnToInventory
            Get
                Return _IsReturnToInventory
            End Get
            Set(value As Boolean)
                _IsReturnToInventory = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the field by reference. Edits to the Hashtable change the order's own table, and
        ''' the setter swaps the reference. Nothing until assigned.
        ''' </summary>
        Public Overridable Property OrderTaxAddressIds() As Hashtable Implements IOrderMaster.OrderTaxAddressIds
            Get
                Return _OrderTaxAddressIds
            End Get
            Set(value As Hashtable)
                _OrderTaxAddressIds = value
            End Set
        End Property

        ''' <summary>
        ''' Plain flag. The setter does not touch CurrencyCode or LockedCurrency.
        ''' </summary>
        Public Overridable Property IsOrderCurrencyLocked() As Boolean Implements IOrderMaster.IsOrderCurrencyLocked
            Get
                Return _IsOrderCurrencyLocked
            End Get
            Set(value As Boolean)
                _IsOrderCurrencyLocked = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given. Before assignment it holds the default value of CurrencyToDisplay.
        ''' </summary>
        Public Overridable Property AmountDisplayMode() As CurrencyToDisplay Implements IOrderMaster.AmountDisplayMode
            Get
                Return _AmountDisplayMode
            End Get
            Set(value As CurrencyToDisplay)
                _AmountDisplayMode = value
            End Set
        End Property

        Public Overridable ReadOnly Property BaseCurrencySymbol() As String Implements IOrderMaster.BaseCurrencySymbol
            Get
                Return _BaseCurrencySymbol
            End Get
        End Property

        Public Overridable ReadOnly Property InvoiceCurrencySymbol() As String Implements IOrderMaster.InvoiceCurrencySymbol
            Get
                Return _InvoiceCurrencySymbol
            End Get
        End Property

        Public Overridable ReadOnly Property LockedCurrency() As String Implements IOrderMaster.LockedCurrency
            Get
                Return _LockedCurrency
            End Get
        End Property

        Public Overridable ReadOnly Property IsPaymentReceived() As Boolean Implements IOrderMaster.IsPaymentReceived
            Get
                Return _IsPaymentReceived
            End Get
        End Property

        Public Overridable ReadOnly Property DisplayCurrency() As String Implements IOrderMaster.DisplayCurrency
            Get
                Return _DisplayCurrency
            End Get
        End Property

        Public Overridable ReadOnly Property BaseCurrency() As String Implements IOrderMaster.BaseCurrency
            Get
                Return _BaseCurrency
            End Get
        End Property

        Public Overridable ReadOnly Property IsCurrencyCodeChanged() As Boolean Implements IOrderMaster.IsCurrencyCodeChanged
            Get
                Return _IsCurrencyCodeChanged
            End Get
        End Property

        Public Overridable ReadOnly Property TotalCouponAmount() As Decimal Implements IOrderMaster.TotalCouponAmount
            Get
                Return _TotalCouponAmount
            End Get
        End Property

        Public Overridable ReadOnly Property InvoiceCurrencyPrecision() As Integer Implements IOrderMaster.InvoiceCurrencyPrecision
            Get
                Return _InvoiceCurrencyPrecision
            End Get
        End Property

        Public Overridable ReadOnly Property BaseCurrencyPrecision() As Integer Implements IOrderMaster.BaseCurrencyPrecision
            Get
                Return _BaseCurrencyPrecision
            End Get
        End Property

        ''' <summary>
        ''' Field-backed and kept separately from the stored BillMasterCustomerId, so assigning one
        ''' never changes the other.
        ''' </summary>
        Public Overridable Property OldBillMasterCustomerId() As String Implements IOrderMaster.OldBillMasterCustomerId
            Get
                Return _OldBillMasterCustomerId
            End Get
            Set(value As String)
                _OldBillMasterCustomerId = value
            End Set
        End Property

        Public Overridable Property OldBillSubCustomerId() As Integer Implements IOrderMaster.OldBillSubCustomerId
            Get
                Return _OldBillSubCustomerId
            End Get
            Set(value As Integer)
                _OldBillSubCustomerId = value
            End Set
        End Property

        Public Overridable Property AdditionalRequests() As CALNENIX.Interfaces.IRequestSet Implements IOrderMaster.AdditionalRequests
            Get
                Return _AdditionalRequests
            End Get
            Set(value As CALNENIX.Interfaces.IRequestSet)
                _AdditionalRequests = value
            End Set
        End Property

        ''' <summary>
        ''' Integer stored as given. 0 is the value before any assignment.
        ''' </summary>
        Public Overridable Property ExpiredOrdersMessageResponse() As Integer Implements IOrderMaster.ExpiredOrdersMessageResponse
            Get
                Return _ExpiredOrdersMessageResponse
            End Get
            Set(value As Integer)
                _ExpiredOrdersMessageResponse = value
            End Set
        End Property

        Public Overridable Property IsRateStructureChangedManually() As Boolean Implements IOrderMaster.IsRateStructureChangedManually
            Get
                Return _IsRateStructureChangedManually
            End Get
            Set(value As Boolean)
                _IsRateStructureChangedManually = value
            End Set
        End Property

        ''' <summary>
        ''' Shared reference, as with OrderTaxAddressIds: mutations through the returned Hashtable
        ''' affect this order. Nothing until assigned.
        ''' </summary>
        Public Overridable Property UsedInventoryDetails() As Hashtable Implements IOrderMaster.UsedInventoryDetails
            Get
                Return _UsedInventoryDetails
            End Get
            Set(value As Hashtable)
                _UsedInventoryDetails = value
            End Set
        End Property

        Public Overridable Property RefreshDisplayAmountProperties() As Boolean Implements IOrderMaster.RefreshDisplayAmountProperties
            Get
                Return _RefreshDisplayAmountProperties
            End Get
            Set(value As Boolean)
                _RefreshDisplayAmountProperties = value
            End Set
        End Property

        Public Overridable ReadOnly Property TotalOrderPaid() As Decimal Implements IOrderMaster.TotalOrderPaid
            Get
                Return _TotalOrderPaid
            End Get
        End Property

        ''' <summary>
        ''' Flag only, stored and returned unchanged. RecalculatePaymentSchedule here throws
        ''' regardless of its value.
        ''' </summary>
        Public Overridable Property DeferPaymentScheduleCalculation() As Boolean Implements IOrderMaster.DeferPaymentScheduleCalculation
            Get
                Return _DeferPaymentScheduleCalculation
            End Get
            Set(value As Boolean)
                _DeferPaymentScheduleCalculation = value
            End Set
        End Property

        ''' <summary>
        ''' In PropertyDescriptors, PosCounty and PosCity come after BillSalesTerritory, not beside
        ''' PosPostalCode. Sorted output therefore separates them from the other Pos columns.
        ''' </summary>
        Public Overridable Property PosCounty() As String Implements IOrderMaster.PosCounty
            Get
                Return CStr(Getter("PosCounty"))
            End Get
            Set(value As String)
                Setter("PosCounty", value)
            End Set
        End Property

        Public Overridable Property PosCity() As String Implements IOrderMaster.PosCity
            Get
                Return CStr(Getter("PosCity"))
            End Get
            Set(value As String)
                Setter("PosCity", value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only and field-backed, starting as an empty string. ResetSessionID is the only
        ''' member named for it, and here it throws.
        ''' </summary>
        Public Overridable ReadOnly Property SessionID() As String Implements IOrderMaster.SessionID
            Get
                Return _SessionID
            End Get
        End Property

        Public Overridable ReadOnly Property TotalOrderPaidInclDeferred() As Decimal Implements IOrderMaster.TotalOrderPaidInclDeferred
            Get
                Return _TotalOrderPaidInclDeferred
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization Implements IOrderMaster.OrganizationInfo
            Get
                Return _OrganizationInfo
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit Implements IOrderMaster.OrganizationUnitInfo
            Get
                Return _OrganizationUnitInfo
            End Get
        End Property

        Public Overridable ReadOnly Property CanEmployerMatchDonation() As Boolean Implements IOrderMaster.CanEmployerMatchDonation
            Get
                Return _CanEmployerMatchDonation
            End Get
        End Property

        Public Overridable Property IsCommentsUpdateRequired() As Boolean Implements IOrderMaster.IsCommentsUpdateRequired
            Get
                Return _IsCommentsUpdateRequired
            End Get
            Set(value As Boolean)
                _IsCommentsUpdateRequired = value
            End Set
        End Property

        Public Overridable Property ReturnComments() As String Implements IOrderMaster.ReturnComments
            Get
                Return _ReturnComments
            End Get
            Set(value As String)
                _ReturnComments = value
            End Set
        End Property

        Public Overridable Property OrderCreatedFrom() As String Implements IOrderMaster.OrderCreatedFrom
            Get
                Return _OrderCreatedFrom
            End Get
            Set(value As String)
                _OrderCreatedFrom = value
            End Set
        End Property

        Public Overridable Property IgnoreRefetchOfDiscount() As Boolean Implements IOrderMaster.IgnoreRefetchOfDiscount
            Get
                Return _IgnoreRefetchOfDiscount
            End Get
            Set(value As Boolean)
                _IgnoreRefetchOfDiscount = value
            End Set
        End Property

        Public Overridable ReadOnly Property IsCreditInfoExists() As Boolean Implements IOrderMaster.IsCreditInfoExists
            Get
                Return _IsCreditInfoExists
            End Get
        End Property

        ''' <summary>
        ''' No initializer, so this starts at the default Date value until assigned. The same
        ''' applies to NewTransferDetailCycleEndDate. No ordering between begin and end is enforced.
        ''' </summary>
        Public Overridable Property NewTransferDetailCycleBeginDate() As DateTime Implements IOrderMaster.NewTransferDetailCycleBeginDate
            Get
                Return _NewTransferDetailCycleBeginDate
            End Get
            Set(value As DateTime)
                _NewTransferDetailCycleBeginDate = value
            End Set
        End Property

        Public Overridable Property NewTransferDetailCycleEndDate() As DateTime Implements IOrderMaster.NewTransferDetailCycleEndDate
            Get
                Return _NewTransferDetailCycleEndDate
            End Get
            Set(value As DateTime)
                _NewTransferDetailCycleEndDate = value
            End Set
        End Property

        ''' <summary>
        ''' Shared reference: mutations through the returned Hashtable affect this order. Nothing
        ''' until assigned.
        ''' </summary>
        Public Overridable Property PreviousShipAmounts() As Hashtable Implements IOrderMaster.PreviousShipAmounts
            Get
                Return _PreviousShipAmounts
            End Get
            Set(value As Hashtable)
                _PreviousShipAmounts = value
            End Set
        End Property

        Public Overridable ReadOnly Property TotalWriteoffAmount() As Decimal Implements IOrderMaster.TotalWriteoffAmount
            Get
                Return _TotalWriteoffAmount
            End Get
        End Property

        Public Overridable Property RefetchDiscountOnInvoicedLines() As Boolean Implements IOrderMaster.RefetchDiscountOnInvoicedLines
            Get
                Return _RefetchDiscountOnInvoicedLines
            End Get
            Set(value As Boolean)
                _RefetchDiscountOnInvoicedLines = value
            End Set
        End Property

        Public Overridable Property IsRecomputeFromReturn() As Boolean Implements IOrderMaster.IsRecomputeFromReturn
            Get
                Return _IsRecomputeFromReturn
            End Get
            Set(value As Boolean)
                _IsRecomputeFromReturn = value
            End Set
        End Property

        Public Overridable ReadOnly Property CanBillPrimaryEmployer() As Boolean Implements IOrderMaster.CanBillPrimaryEmployer
            Get
                Return _CanBillPrimaryEmployer
            End Get
        End Property

        Public Overridable ReadOnly Property IsBilledToPrimaryEmployer() As Boolean Implements IOrderMaster.IsBilledToPrimaryEmployer
            Get
                Return _IsBilledToPrimaryEmployer
            End Get
        End Property

        Public Overridable ReadOnly Property IsShoppingCartOrder() As Boolean Implements IOrderMaster.IsShoppingCartOrder
            Get
                Return _IsShoppingCartOrder
            End Get
        End Property

        Public Overridable Property MarketCodeAppliedOnOrderline() As Boolean Implements IOrderMaster.MarketCodeAppliedOnOrderline
            Get
                Return _MarketCodeAppliedOnOrderline
            End Get
            Set(value As Boolean)
                _MarketCodeAppliedOnOrderline = value
            End Set
        End Property

        ''' <summary>
        ''' Field-backed and distinct from the stored ShipMasterCustomerId. It starts as an empty
        ''' string.
        ''' </summary>
        Public Overridable Property LineLevelShipMasterCustomerId() As String Implements IOrderMaster.LineLevelShipMasterCustomerId
            Get
                Return _LineLevelShipMasterCustomerId
            End Get
            Set(value As String)
                _LineLevelShipMasterCustomerId = value
            End Set
        End Property

        Public Overridable Property LineLevelShipSubCustomerId() As Integer Implements IOrderMaster.LineLevelShipSubCustomerId
            Get
                Return _LineLevelShipSubCustomerId
            End Get
            Set(value As Integer)
                _LineLevelShipSubCustomerId = value
            End Set
        End Property

        ''' <summary>
        ''' Stored through Getter and Setter, and listed in PropertyDescriptors.
        ''' IsOrderEligibleForFreeShipping and the ...FreeShippingId strings below are field-backed
        ''' and are not listed.
        ''' </summary>
        Public Overridable Property QualifiedForFreeShipping() As Boolean Implements IOrderMaster.QualifiedForFreeShipping
            Get
                Return CBool(Getter("QualifiedForFreeShipping"))
            End Get
            Set(value As Boolean)
                Setter("QualifiedForFreeShipping", value)
            End Set
        End Property

        ''' <summary>
        ''' A stored id, distinct from the three field-backed ...FreeShippingId strings. Setting one
        ''' never copies to another.
        ''' </summary>
        Public Overridable Property FreeShippingID() As String Implements IOrderMaster.FreeShippingID
            Get
                Return CStr(Getter("FreeShippingID"))
            End Get
            Set(value As String)
                Setter("FreeShippingID", value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only and field-backed. It starts False, and the public surface cannot change it.
        ''' </summary>
        Public Overridable ReadOnly Property IsOrderEligibleForFreeShipping() As Boolean Implements IOrderMaster.IsOrderEligibleForFreeShipping
            Get
                Return _IsOrderEligibleForFreeShipping
            End Get
        End Property

        Public Overridable Property IsMasterShipAddressChanged() As Boolean Implements IOrderMaster.IsMasterShipAddressChanged
            Get
                Return _IsMasterShipAddressChanged
            End Get
            Set(value As Boolean)
                _IsMasterShipAddressChanged = value
            End Set
        End Property

        Public Overridable Property IsOrderMethodCodeChanged() As Boolean Implements IOrderMaster.IsOrderMethodCodeChanged
            Get
                Return _IsOrderMethodCodeChanged
            End Get
            Set(value As Boolean)
                _IsOrderMethodCodeChanged = value
            End Set
        End Property

        Public Overridable Property IsCouponCodeEntered() As Boolean Implements IOrderMaster.IsCouponCodeEntered
            Get
                Return _IsCouponCodeEntered
            End Get
            Set(value As Boolean)
                _IsCouponCodeEntered = value
            End Set
        End Property

        Public Overridable Property IsMarketCodeEntered() As Boolean Implements IOrderMaster.IsMarketCodeEntered
            Get
                Return _IsMarketCodeEntered
            End Get
            Set(value As Boolean)
                _IsMarketCodeEntered = value
            End Set
        End Property

        Public Overridable Property MarketCodeFreeShippingId() As String Implements IOrderMaster.MarketCodeFreeShippingId
            Get
                Return _MarketCodeFreeShippingId
            End Get
            Set(value As String)
                _MarketCodeFreeShippingId = value
            End Set
        End Property

        Public Overridable Property CouponFreeShippingId() As String Implements IOrderMaster.CouponFreeShippingId
            Get
                Return _CouponFreeShippingId
            End Get
            Set(value As String)
                _CouponFreeShippingId = value
            End Set
        End Property

        Public Overridable Property OrderQualifiedFreeShippingId() As String Implements IOrderMaster.OrderQualifiedFreeShippingId
            Get
                Return _OrderQualifiedFreeShippingId
            End Get
            Set(value As String)
                _OrderQualifiedFreeShippingId = value
            End Set
        End Property

        Public Overridable Property IsDomesticAddress() As Boolean Implements IOrderMaster.IsDomesticAddress
            Get
                Return _IsDomesticAddress
            End Get
            Set(value As Boolean)
                _IsDomesticAddress = value
            End Set
        End Property

        ''' <summary>
        ''' A stored code. SetFreeShippingQualifications takes a QualificationType string but throws
        ''' here, so it never writes this.
        ''' </summary>
        Public Overridable Property FreeShippingQualificationType() As ICode Implements IOrderMaster.FreeShippingQualificationType
            Get
                Return DirectCast(Getter("FreeShippingQualificationType"), ICode)
            End Get
            Set(value As ICode)
                Setter("FreeShippingQualificationType", value)
            End Set
        End Property

        Public Property FreeShippingQualificationTypeString() As String Implements IOrderMaster.FreeShippingQualificationTypeString
            Get
                Return CStr(Getter("FreeShippingQualificationType", True))
            End Get
            Set(value As String)
                ' Lookup goes through the current FreeShippingQualificationType object, which must
                ' not be Nothing.
                FreeShippingQualificationType = FreeShippingQualificationType.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' A stored flag. ApplyOrRemoveFreeManualShipping here throws and does not set it.
        ''' </summary>
        Public Overridable Property ManualFreeShippingFlag() As Boolean Implements IOrderMaster.ManualFreeShippingFlag
            Get
                Return CBool(Getter("ManualFreeShippingFlag"))
            End Get
            Set(value As Boolean)
                Setter("ManualFreeShippingFlag", value)
            End Set
        End Property

        Public Overridable ReadOnly Property CanApplyFreeManualShipping() As Boolean Implements IOrderMaster.CanApplyFreeManualShipping
            Get
                Return _CanApplyFreeManualShipping
            End Get
        End Property

        Public Overridable ReadOnly Property QuestionnairesOrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.QuestionnairesOrderDetails
            Get
                Return _QuestionnairesOrderDetails
            End Get
        End Property

        Public Overridable ReadOnly Property QuestionnaireIndicator() As String Implements IOrderMaster.QuestionnaireIndicator
            Get
                Return _QuestionnaireIndicator
            End Get
        End Property

        Public Overridable ReadOnly Property QuestionnaireExist() As Boolean Implements IOrderMaster.QuestionnaireExist
            Get
                Return _QuestionnaireExist
            End Get
        End Property

        ''' <summary>
        ''' EmployerCustomer is read under its own key and is not refreshed by this setter here.
        ''' </summary>
        Public Overridable Property EmployerMasterCustomerId() As String Implements IOrderMaster.EmployerMasterCustomerId
            Get
                Return CStr(Getter("EmployerMasterCustomerId"))
            End Get
            Set(value As String)
                Setter("EmployerMasterCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same CInt conversion on read as BillSubCustomerId.
        ''' </summary>
        Public Overridable Property EmployerSubCustomerId() As Integer Implements IOrderMaster.EmployerSubCustomerId
            Get
                Return CInt(Getter("EmployerSubCustomerId"))
            End Get
            Set(value As Integer)
                Setter("EmployerSubCustomerId", value)
            End Set
        End Property

        Public Overridable ReadOnly Property EmployerCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMaster.EmployerCustomer
            Get
                Return DirectCast(Getter("EmployerCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property IsBillCustomerMember() As Boolean Implements IOrderMaster.IsBillCustomerMember
            Get
                Return _IsBillCustomerMember
            End Get
        End Property

        Public Overridable Property OverrideTransactionDateWithSaleDate() As Boolean Implements IOrderMaster.OverrideTransactionDateWithSaleDate
            Get
                Return _OverrideTransactionDateWithSaleDate
            End Get
            Set(value As Boolean)
                _OverrideTransactionDateWithSaleDate = value
            End Set
        End Property

        Public Overridable Property ActivateWebOrderFromBackOffice() As Boolean Implements IOrderMaster.ActivateWebOrderFromBackOffice
            Get
                Return _ActivateWebOrderFromBackOffice
            End Get
            Set(value As Boolean)
                _ActivateWebOrderFromBackOffice = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given and never parsed here. It starts as an empty string.
        ''' </summary>
        Public Overridable Property ExcludedChaptersFromWebJoin() As String Implements IOrderMaster.ExcludedChaptersFromWebJoin
            Get
                Return _ExcludedChaptersFromWebJoin
            End Get
            Set(value As String)
                _ExcludedChaptersFromWebJoin = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given and never parsed here. It starts as an empty string.
        ''' </summary>
        Public Overridable Property LinesRemovedDuringRenewal() As String Implements IOrderMaster.LinesRemovedDuringRenewal
            Get
                Return _LinesRemovedDuringRenewal
            End Get
            Set(value As String)
                _LinesRemovedDuringRenewal = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Every method in this region is Overridable and throws NotImplementedException
        ''' unconditionally. Calling any of them on an object whose runtime type is exactly
        ''' OrderMaster always fails. Behaviour exists only where a derived type overrides the
        ''' member. The class must still declare each one because it implements IOrderMaster in
        ''' full. AddProduct has four overloads: by product id, by detail, by product code, and by
        ''' id with a line-level ship customer. An override must match the exact signature it
        ''' replaces.
        ''' </summary>
        Public Overridable Function AddProduct(ProductID As Long) As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.AddProduct
            ' The message names the member, so a caller catching NotImplementedException can tell
            ' which operation was reached.
            Throw New NotImplementedException(" AddProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Two Long parameters, package id first and product id second. A swapped call still
        ''' compiles.
        ''' </summary>
        Public Overridable Function GetProductComponentsWaiveShipping(lngPackageId As Long, lngProductId As Long) As String Implements IOrderMaster.GetProductComponentsWaiveShipping
            Throw New NotImplementedException(" GetProductComponentsWaiveShipping is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Two Long parameters, parent first and component second. A swapped call compiles and
        ''' binds the same.
        ''' </summary>
        Public Overridable Function IsComponentExistsInParentProduct(ProductID As Long, ComponentProductId As Long) As Boolean Implements IOrderMaster.IsComponentExistsInParentProduct
            Throw New NotImplementedException(" IsComponentExistsInParentProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Protected Friend, yet reachable by any caller through IOrderMaster.AddProduct, since it
        ''' is the implementing member for that overload.
        ''' </summary>
        Protected Friend Overridable Function AddProduct(oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.AddProduct
            ' Chosen when the argument is an IOrderDetail. Long and String arguments bind to the
            ' other AddProduct overloads instead.
            Throw New NotImplementedException(" AddProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' AddComponent returns IOrderDetails while AddSubProduct returns Boolean, though both take
        ''' a product id and a parent line number.
        ''' </summary>
        Public Overridable Function AddComponent(ProductID As Long, PArentLineNo As Integer) As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.AddComponent
            Throw New NotImplementedException(" AddComponent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The Long-and-Integer overload. The detail overload further down is chosen when the first
        ''' argument is an IOrderDetail.
        ''' </summary>
        Public Overridable Function AddSubProduct(ProductID As Long, ParentLineNo As Integer) As Boolean Implements IOrderMaster.AddSubProduct
            Throw New NotImplementedException(" AddSubProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Optional defaults such as OrderLineNo = 0 are compiled into each call site. Changing a
        ''' default here does not reach existing callers until they are rebuilt, and overrides and
        ''' the interface member must keep the same default value. With Option Strict On, a call
        ''' with no argument or with only an Integer binds to the single-parameter overload below. A
        ''' call whose first argument is a Boolean binds here.
        ''' </summary>
        Public Overridable Function CancelOrder(IsFromTransfer As Boolean, Optional OrderLineNo As Integer = 0) As ICancellations Implements IOrderMaster.CancelOrder
            ' Throws before looking at IsFromTransfer or OrderLineNo, so neither argument is
            ' validated here.
            Throw New NotImplementedException(" CancelOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The overload chosen for CancelOrder() and CancelOrder(lineNo). Its default must stay
        ''' equal to the one on the IsFromTransfer overload's OrderLineNo, or callers see different
        ''' meanings of an omitted line depending on which overload binds.
        ''' </summary>
        Public Overridable Function CancelOrder(Optional OrderLineNo As Integer = 0) As ICancellations Implements IOrderMaster.CancelOrder
            Throw New NotImplementedException(" CancelOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' QtyToBeReturned defaults to 0 at the call site. The argument is never read here, because
        ''' the method throws first.
        ''' </summary>
        Public Overridable Function ReturnOrder(OrderLineNo As Integer, Optional ByVal QtyToBeReturned As Integer = 0) As CALNENIX.API.Core.IReturn Implements IOrderMaster.ReturnOrder
            Throw New NotImplementedException(" ReturnOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Shares the ICancellations return type with CancelOrder, RefundOrder and
        ''' TerminateStandingOrder.
        ''' </summary>
        Public Overridable Function ReverseOrder(Optional OrderlineNo As Integer = 0) As ICancellations Implements IOrderMaster.ReverseOrder
            Throw New NotImplementedException(" ReverseOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' PropertyValue is typed Object, so even under Option Strict callers can pass any value
        ''' without a conversion. Checking its type is left to an override.
        ''' </summary>
        Public Overridable Function RecomputeOrderLines(PropertyName As String, PropertyValue As Object, Optional OrderLineNo As Integer = 0) As Boolean Implements IOrderMaster.RecomputeOrderLines
            Throw New NotImplementedException(" RecomputeOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' IsBillCustomer defaults to False, and that default is compiled into callers.
        ''' </summary>
        Public Overridable Function SetCustomerInfo(Optional IsBillCustomer As Boolean = False) As Boolean Implements IOrderMaster.SetCustomerInfo
            Throw New NotImplementedException(" SetCustomerInfo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes an OrderCustomer enumeration value, unlike IsCustomerValid, which takes a plain
        ''' Integer for its CustomerType.
        ''' </summary>
        Public Overridable Function SetAddressInfo(CustomerType As OrderCustomer) As Boolean Implements IOrderMaster.SetAddressInfo
            Throw New NotImplementedException(" SetAddressInfo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GenerateInvoiceNoAndDueDate() As Boolean Implements IOrderMaster.GenerateInvoiceNoAndDueDate
            Throw New NotImplementedException(" GenerateInvoiceNoAndDueDate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CalculateDiscountForOrder() As Boolean Implements IOrderMaster.CalculateDiscountForOrder
            Throw New NotImplementedException(" CalculateDiscountForOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' OrderLineNumber defaults to 0 here and in CalculateShippingTaxForOrder.
        ''' CalculateShippingForOrder and CalculateDiscountForOrder take no line argument.
        ''' </summary>
        Public Overridable Function CalculateTaxForOrder(Optional OrderLineNumber As Integer = 0) As Boolean Implements IOrderMaster.CalculateTaxForOrder
            Throw New NotImplementedException(" CalculateTaxForOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CalculateShippingForOrder() As Boolean Implements IOrderMaster.CalculateShippingForOrder
            Throw New NotImplementedException(" CalculateShippingForOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CalculateShippingTaxForOrder(Optional OrderLineNumber As Integer = 0) As Boolean Implements IOrderMaster.CalculateShippingTaxForOrder
            Throw New NotImplementedException(" CalculateShippingTaxForOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Under Option Strict a Long variable cannot be passed for BoothLineNumber without a
        ''' conversion. An Integer passed for BadgeProductId, however, widens silently to Long.
        ''' </summary>
        Public Overridable Function AddPaidBadge(BadgeProductId As Long, BoothLineNumber As Integer) As Boolean Implements IOrderMaster.AddPaidBadge
            Throw New NotImplementedException(" AddPaidBadge is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddStandingOrderComponent(ParentLineNumber As Integer) As Boolean Implements IOrderMaster.AddStandingOrderComponent
            Throw New NotImplementedException(" AddStandingOrderComponent is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' A String argument binds here, never to a Long overload, because Option Strict forbids
        ''' the narrowing from String to Long.
        ''' </summary>
        Public Overridable Function AddProduct(ProductCode As String) As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.AddProduct
            Throw New NotImplementedException(" AddProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' This and the other On... members below take no arguments and return Boolean. Each throws
        ''' here, so assigning the matching stored property never triggers them from this class.
        ''' </summary>
        Public Overridable Function OnRateStructureChange() As Boolean Implements IOrderMaster.OnRateStructureChange
            Throw New NotImplementedException(" OnRateStructureChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnKeyCodeChange() As Boolean Implements IOrderMaster.OnKeyCodeChange
            Throw New NotImplementedException(" OnKeyCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnShipCustomerChange() As Boolean Implements IOrderMaster.OnShipCustomerChange
            Throw New NotImplementedException(" OnShipCustomerChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnBillAddressChange() As Boolean Implements IOrderMaster.OnBillAddressChange
            Throw New NotImplementedException(" OnBillAddressChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnCurrencyChange() As Boolean Implements IOrderMaster.OnCurrencyChange
            Throw New NotImplementedException(" OnCurrencyChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnShipAddressChange() As Boolean Implements IOrderMaster.OnShipAddressChange
            Throw New NotImplementedException(" OnShipAddressChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' oDetail defaults to Nothing at the call site. CustomerType is a plain Integer, so any
        ''' Integer compiles.
        ''' </summary>
        Public Overridable Function IsCustomerValid(CustomerType As Integer, Optional oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing) As Boolean Implements IOrderMaster.IsCustomerValid
            Throw New NotImplementedException(" IsCustomerValid is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnBillCustomerChange() As Boolean Implements IOrderMaster.OnBillCustomerChange
            Throw New NotImplementedException(" OnBillCustomerChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnOrderStatusChange() As Boolean Implements IOrderMaster.OnOrderStatusChange
            Throw New NotImplementedException(" OnOrderStatusChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Protected, but it implements IOrderMaster.Renew. Any caller holding the object as
        ''' IOrderMaster can still call it, because the access modifier limits only calls made
        ''' through the class type. The same holds for the Protected Friend AddProduct and the
        ''' Friend ResetSessionID.
        ''' </summary>
        Protected Overridable Function Renew(OrderLineNumber As Integer, RenewalDate As DateTime) As CALNENIX.API.OrderInfo.IOrderMaster Implements IOrderMaster.Renew
            Throw New NotImplementedException(" Renew is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The parameterless Renew. It is Public, unlike the two-argument form above.
        ''' </summary>
        Public Overridable Function Renew() As CALNENIX.API.OrderInfo.IOrderMaster Implements IOrderMaster.Renew
            Throw New NotImplementedException(" Renew is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CreateNewReceipt() As IARReceipt Implements IOrderMaster.CreateNewReceipt
            Throw New NotImplementedException(" CreateNewReceipt is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Returns the related line numbers as one String, not as a collection.
        ''' </summary>
        Public Overridable Function GetRelatedLineNos(ParentLineNo As Integer) As String Implements IOrderMaster.GetRelatedLineNos
            Throw New NotImplementedException(" GetRelatedLineNos is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ReCalculateOrderOnDelete() As Boolean Implements IOrderMaster.ReCalculateOrderOnDelete
            Throw New NotImplementedException(" ReCalculateOrderOnDelete is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Throws for every line number, 0 included.
        ''' </summary>
        Public Overridable Function Delete(OrderLineNumber As Integer) As Boolean Implements IOrderMaster.Delete
            Throw New NotImplementedException(" Delete is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Like CancelOrder and ReverseOrder, defaults OrderLineNo to 0.
        ''' </summary>
        Public Overridable Function RefundOrder(Optional OrderLineNo As Integer = 0) As ICancellations Implements IOrderMaster.RefundOrder
            Throw New NotImplementedException(" RefundOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Second AddSubProduct overload, chosen when the first argument is an order detail rather
        ''' than a Long product id.
        ''' </summary>
        Public Overridable Function AddSubProduct(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, Optional SetRelatedLineNumber As Boolean = False) As Boolean Implements IOrderMaster.AddSubProduct
            ' SetRelatedLineNumber defaults to False at the call site.
            Throw New NotImplementedException(" AddSubProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function DoesWebOrderHaveAdvancedShipping() As Boolean Implements IOrderMaster.DoesWebOrderHaveAdvancedShipping
            Throw New NotImplementedException(" DoesWebOrderHaveAdvancedShipping is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' LineNumber defaults to 0, compiled into callers.
        ''' </summary>
        Public Overridable Function IsTxnBalanced(Optional LineNumber As Integer = 0) As Boolean Implements IOrderMaster.IsTxnBalanced
            Throw New NotImplementedException(" IsTxnBalanced is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function UpdateOrderDetailsInvoicePrintDate() As Boolean Implements IOrderMaster.UpdateOrderDetailsInvoicePrintDate
            Throw New NotImplementedException(" UpdateOrderDetailsInvoicePrintDate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Returns IOrderTransfers but does not assign _OrderTransfers, so OrderTransfers and this
        ''' result are separate.
        ''' </summary>
        Public Overridable Function OrderTransfer(OrderLineNo As Integer) As CALNENIX.API.Core.IOrderTransfers Implements IOrderMaster.OrderTransfer
            Throw New NotImplementedException(" OrderTransfer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Two Integer line numbers side by side, with the transferred line first. A swapped call
        ''' compiles.
        ''' </summary>
        Public Overridable Function ChangeDetailComponentsInfoOnTransfer(TransferredOrderLineNo As Integer, TransferToOrderLineNo As Integer, TransferDate As DateTime) As Boolean Implements IOrderMaster.ChangeDetailComponentsInfoOnTransfer
            Throw New NotImplementedException(" ChangeDetailComponentsInfoOnTransfer is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Three positional arguments with no defaults. StandingOrderComponents is the only
        ''' Boolean.
        ''' </summary>
        Public Overridable Function GetComponentsList(ProductID As Long, OrderLineNo As Integer, StandingOrderComponents As Boolean) As System.Collections.SortedList Implements IOrderMaster.GetComponentsList
            Throw New NotImplementedException(" GetComponentsList is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Sub stubs throw just like the Function stubs. A caller cannot treat them as no-ops.
        ''' </summary>
        Public Overridable Sub RemoveDirtyOrderLines() Implements IOrderMaster.RemoveDirtyOrderLines
            Throw New NotImplementedException(" RemoveDirtyOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function OnAdvertisingContractIdChange() As Boolean Implements IOrderMaster.OnAdvertisingContractIdChange
            Throw New NotImplementedException(" OnAdvertisingContractIdChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function OnAdvertisingAgencyCustomerChange() As Boolean Implements IOrderMaster.OnAdvertisingAgencyCustomerChange
            Throw New NotImplementedException(" OnAdvertisingAgencyCustomerChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' strObjectsProdElements and strObjectsSurchargeIds share a type, as do mediaType and
        ''' AdvText, so swapping either pair compiles.
        ''' </summary>
        Public Overridable Function CreateInsertionDetails(strObjectsProdElements As StringObjects, strObjectsSurchargeIds As StringObjects, mediaType As String, AdvID As Long, AdvText As String) As Boolean Implements IOrderMaster.CreateInsertionDetails
            Throw New NotImplementedException(" CreateInsertionDetails is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Nineteen positional parameters with no defaults. Several String and Integer pairs sit
        ''' next to each other: bill, advertiser and agency master and sub ids. Reordering
        ''' parameters of the same type still compiles and silently swaps values at every caller, so
        ''' any change here must keep the order of IOrderMaster.CreateDuplicateInsertionOrders.
        ''' </summary>
        Public Overridable Function CreateDuplicateInsertionOrders(CreateInsertionOption As CALNENIX.Enumerations.OrderInfo.DuplicateInsertionOrderCreationOption, strBillMasterId As String, intBillSubId As Integer, strAdvertiserMasterId As String, intAdvertiserSubId As Integer, strAgencyMasterId As String, intAgencySubId As Integer, intAdvertisementId As Integer, blnCopyProdServices As Boolean, blnCopySalesReps As Boolean, blnReCalcRateStructure As Boolean, htProducts As Hashtable, strObjectsIssueSeq As StringObjects, strObjectsTermDates As StringObjects, intNumberOfInsertions As Integer, strMediaType As String, blnIsClassifiedAd As Boolean, strObjectsClassifiedAdvertisers As StringObjects, intContractId As Integer) As Boolean Implements IOrderMaster.CreateDuplicateInsertionOrders
            Throw New NotImplementedException(" CreateDuplicateInsertionOrders is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes no arguments, unlike AutoAdjustForExistingPayment further down.
        ''' </summary>
        Public Overridable Function AutoAdjust() As Boolean Implements IOrderMaster.AutoAdjust
            Throw New NotImplementedException(" AutoAdjust is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ReCalculateOrderOnAssociateMemberChange() As Boolean Implements IOrderMaster.ReCalculateOrderOnAssociateMemberChange
            Throw New NotImplementedException(" ReCalculateOrderOnAssociateMemberChange is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' oAssociateProduct and oParentDetail have unrelated interface types, so Option Strict
        ''' rejects a swap between them. LineNumber is the only Integer.
        ''' </summary>
        Public Overridable Function CreateAssociateProductLine(oAssociateProduct As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate, oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, LineNumber As Integer) As CALNENIX.API.OrderInfo.IOrderDetail Implements IOrderMaster.CreateAssociateProductLine
            Throw New NotImplementedException(" CreateAssociateProductLine is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Returns a currency as a String, while the stored CurrencyCode is an ICode.
        ''' </summary>
        Public Overridable Function GetCustomerCurrency() As String Implements IOrderMaster.GetCustomerCurrency
            Throw New NotImplementedException(" GetCustomerCurrency is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function IsBaseCurrency(Currency As String) As Boolean Implements IOrderMaster.IsBaseCurrency
            Throw New NotImplementedException(" IsBaseCurrency is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Three AddFundEventProduct overloads that differ only in argument count: id, id and
        ''' quantity, and id, quantity and price. Each must be overridden separately.
        ''' </summary>
        Public Overridable Function AddFundEventProduct(FundEventProductID As Long, Quantity As Integer) As Boolean Implements IOrderMaster.AddFundEventProduct
            Throw New NotImplementedException(" AddFundEventProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Under Option Strict an Integer argument for Price widens to Decimal, but a Decimal for
        ''' Quantity does not compile.
        ''' </summary>
        Public Overridable Function AddFundEventProduct(FundEventProductID As Long, Quantity As Integer, Price As Decimal) As Boolean Implements IOrderMaster.AddFundEventProduct
            Throw New NotImplementedException(" AddFundEventProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function AddFundEventProduct(FundEventProductID As Long) As Boolean Implements IOrderMaster.AddFundEventProduct
            Throw New NotImplementedException(" AddFundEventProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Friend on the class, but it implements IOrderMaster.ResetSessionID, so it is callable
        ''' through the interface from outside the assembly. SessionID itself has no setter.
        ''' </summary>
        Friend Overridable Function ResetSessionID() As Boolean Implements IOrderMaster.ResetSessionID
            Throw New NotImplementedException(" ResetSessionID is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function IsCustomerCreditValid() As Boolean Implements IOrderMaster.IsCustomerCreditValid
            Throw New NotImplementedException(" IsCustomerCreditValid is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes the line as a Long, while the other standing-order checks take Integer line
        ''' numbers.
        ''' </summary>
        Public Overridable Function IsCancellationProforma(LineToBeCancelled As Long) As Boolean Implements IOrderMaster.IsCancellationProforma
            Throw New NotImplementedException(" IsCancellationProforma is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function StandingOrderHasUnshippedComponents(LineToCheck As Integer) As Boolean Implements IOrderMaster.StandingOrderHasUnshippedComponents
            Throw New NotImplementedException(" StandingOrderHasUnshippedComponents is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function IsStandingOrderProforma(OrderLineNo As Integer, CheckComponents As Boolean) As Boolean Implements IOrderMaster.IsStandingOrderProforma
            Throw New NotImplementedException(" IsStandingOrderProforma is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' IncludeUnshippedComponents has no default, so every caller must pass it.
        ''' </summary>
        Public Overridable Function TerminateStandingOrder(OrderLineNo As Integer, IncludeUnshippedComponents As Boolean) As ICancellations Implements IOrderMaster.TerminateStandingOrder
            Throw New NotImplementedException(" TerminateStandingOrder is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CancelUnshippedStandingOrderComponents() As Boolean Implements IOrderMaster.CancelUnshippedStandingOrderComponents
            Throw New NotImplementedException(" CancelUnshippedStandingOrderComponents is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' NonShippedOnly and ShippedOnly are independent Booleans. Nothing here rejects both being
        ''' True.
        ''' </summary>
        Public Overridable Function StandingOrderLineNos(MainLine As Integer, NonShippedOnly As Boolean, ShippedOnly As Boolean) As String Implements IOrderMaster.StandingOrderLineNos
            Throw New NotImplementedException(" StandingOrderLineNos is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function StandingOrderShippedComponentsNo(LineToCheck As Integer) As Integer Implements IOrderMaster.StandingOrderShippedComponentsNo
            Throw New NotImplementedException(" StandingOrderShippedComponentsNo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function TransferSubscriptionToAlternateEdition(OrderLineNumber As Integer) As Boolean Implements IOrderMaster.TransferSubscriptionToAlternateEdition
            Throw New NotImplementedException(" TransferSubscriptionToAlternateEdition is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GetAuditedSubscriptionOrMemberBenefitProduct() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct Implements IOrderMaster.GetAuditedSubscriptionOrMemberBenefitProduct
            Throw New NotImplementedException(" GetAuditedSubscriptionOrMemberBenefitProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Tuple items are unnamed, so the order Long, Boolean, Long is the only contract between
        ''' caller and implementation. Changing the tuple shape changes the interface signature and
        ''' breaks every caller.
        ''' </summary>
        Public Overridable Sub AddRemovePremiums(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, ProductTuples() As Tuple(Of Long, Boolean, Long)) Implements IOrderMaster.AddRemovePremiums
            Throw New NotImplementedException(" AddRemovePremiums is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub RecalculatePaymentSchedule() Implements IOrderMaster.RecalculatePaymentSchedule
            Throw New NotImplementedException(" RecalculatePaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' ComputeCouponAmount defaults to True. That default is compiled into callers, so changing
        ''' it needs those callers rebuilt.
        ''' </summary>
        Public Overridable Function ComputeAmountForDetails(Optional ComputeCouponAmount As Boolean = True) As Boolean Implements IOrderMaster.ComputeAmountForDetails
            Throw New NotImplementedException(" ComputeAmountForDetails is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function CopySalesRepsToOtherCommissionableOrderLines(OrderDetailSalesRepId As Long) As Boolean Implements IOrderMaster.CopySalesRepsToOtherCommissionableOrderLines
            Throw New NotImplementedException(" CopySalesRepsToOtherCommissionableOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines() As Boolean Implements IOrderMaster.ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines
            Throw New NotImplementedException(" ComputeAmountForDetailWithRefetchDiscountOnInvoicedLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' A Sub taking a Boolean. It returns nothing, so a caller cannot learn from it whether the
        ''' setting took effect.
        ''' </summary>
        Public Overridable Sub UseOnlyNewLinesForWebBillMeNow(Value As Boolean) Implements IOrderMaster.UseOnlyNewLinesForWebBillMeNow
            Throw New NotImplementedException(" UseOnlyNewLinesForWebBillMeNow is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Public three-argument Renew. Through the class type, outside callers can reach this
        ''' overload and the parameterless one, but not the Protected two-argument form.
        ''' </summary>
        Public Overridable Function Renew(OrderLineNumber As Integer, RenewalDate As DateTime, RenewalTransferOrderNo As String) As CALNENIX.API.OrderInfo.IOrderMaster Implements IOrderMaster.Renew
            Throw New NotImplementedException(" Renew is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Value is a Boolean with no default.
        ''' </summary>
        Public Overridable Function SetPrimaryEmployerAsBillTo(Value As Boolean) As Boolean Implements IOrderMaster.SetPrimaryEmployerAsBillTo
            Throw New NotImplementedException(" SetPrimaryEmployerAsBillTo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Both options default to True, and those defaults are fixed at each call site at compile
        ''' time.
        ''' </summary>
        Public Overridable Function AutoAdjustForExistingPayment(Optional UseAdjustmentBatch As Boolean = True, Optional ConfirmAdjustment As Boolean = True) As Boolean Implements IOrderMaster.AutoAdjustForExistingPayment
            Throw New NotImplementedException(" AutoAdjustForExistingPayment is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub AddDefaultPremiums(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail) Implements IOrderMaster.AddDefaultPremiums
            Throw New NotImplementedException(" AddDefaultPremiums is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' PostalCode comes before Country. Both are Strings, so a swapped call compiles.
        ''' </summary>
        Public Overridable Sub SetShoppingCartShippingLocation(PostalCode As String, Country As String) Implements IOrderMaster.SetShoppingCartShippingLocation
            Throw New NotImplementedException(" SetShoppingCartShippingLocation is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Function GetUpdatePurchasingGroup(Customer As CALNENIX.API.CustomerInfo.ICustomer) As CALNENIX.API.CustomerInfo.ICustomer Implements IOrderMaster.GetUpdatePurchasingGroup
            Throw New NotImplementedException(" GetUpdatePurchasingGroup is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Returns four unnamed strings. Callers depend on Item1 to Item4 staying in the same
        ''' positions.
        ''' </summary>
        Public Overridable Function GetShoppingCartShippingLocation() As Tuple(Of String, String, String, String) Implements IOrderMaster.GetShoppingCartShippingLocation
            Throw New NotImplementedException(" GetShoppingCartShippingLocation is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' The line-level ship customer ids follow the product id. When only a Long is passed, the
        ''' one-parameter AddProduct overload is chosen instead.
        ''' </summary>
        Public Overridable Function AddProduct(ProductId As Long, LineLevelShipMasterCustomerId As String, LineLevelShipSubCustomerId As Integer) As CALNENIX.API.OrderInfo.IOrderDetails Implements IOrderMaster.AddProduct
            Throw New NotImplementedException(" AddProduct is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Two String parameters. Swapping QualificationType and FreeShippingIdToFetch compiles
        ''' silently.
        ''' </summary>
        Public Overridable Function SetFreeShippingQualifications(QualificationType As String, FreeShippingIdToFetch As String) As Boolean Implements IOrderMaster.SetFreeShippingQualifications
            Throw New NotImplementedException(" SetFreeShippingQualifications is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Sub ApplyOrRemoveFreeManualShipping(ApplyFreeShipping As Boolean) Implements IOrderMaster.ApplyOrRemoveFreeManualShipping
            Throw New NotImplementedException(" ApplyOrRemoveFreeManualShipping is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' Shared, so a grid or form can get its column order without an order instance. The
        ''' descriptors describe the type that App.GetAPITypeForInterface returns for IOrderMaster,
        ''' not GetType(OrderMaster). The BindableAttribute(True) array is passed to GetProperties
        ''' as the filter. The name list follows the stored, Getter-backed properties in the order
        ''' they are declared above. Field-backed totals and flags are not named. Code properties
        ''' appear only under their ICode name, not their ...String name. Any of those that come
        ''' back bindable sort alphabetically after the listed ones. A new stored property needs its
        ''' name added here to take a place among the others.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection and leaves the
            ' one it was called on unchanged. The listed names come first, in exactly this order.
            ' Every other property that GetProperties returned follows in the collection's default
            ' alphabetical order. A name that GetProperties did not return is skipped without
            ' error. A misspelled or stale entry therefore does not fail; it moves that property
            ' from its listed place to the alphabetical tail.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderMaster)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"OrderNumber",  _
            "OrderDate",  _
            "Batch",  _
            "Application",  _
            "OrganizationId",  _
            "OrganizationUnitId",  _
            "BillMasterCustomerId",  _
            "BillSubCustomerId",  _
            "BillAddressId",  _
            "BillAddressTypeCode",  _
            "BillCustomerClassCode",  _
            "BillCustomerStatusCode",  _
            "ShipMasterCustomerId",  _
            "ShipSubCustomerId",  _
            "ShipAddressId",  _
            "ShipAddressTypeCode",  _
            "ShipCustomerClassCode",  _
            "ShipCustomerStatusCode",  _
            "OrderStatusCode",  _
            "OrdstsReasonCode",  _
            "OrderStatusDate",  _
            "OriginalOrderNumber",  _
            "HoldBillingFlag",  _
            "PONumber",  _
            "ShipperAccountReference",  _
            "Comments",  _
            "ConfirmationNumber",  _
            "OrderMethodCode",  _
            "Xrate",  _
            "XrateDate",  _
            "AckLetterMethodCode",  _
            "AckLetterPrintDate",  _
            "PosFlag",  _
            "PosCountryCode",  _
            "PosState",  _
            "PosPostalCode",  _
            "OriginalBillAddressId",  _
            "OriginalBillAddressTypeCode",  _
            "AddedBy",  _
            "AddedOn",  _
            "ChangedBy",  _
            "ChangedOn",  _
            "ConcurrencyId",  _
            "ConfirmationDate",  _
            "OrderCompleteFlag",  _
            "AdvertisingContractId",  _
            "AdvertisingAgencyMasterCustomerId",  _
            "AdvertisingAgencySubCustomerId",  _
            "RateStructure",  _
            "CurrencyCode",  _
            "KeyCode",  _
            "ListCode",  _
            "MarketCode",  _
            "CouponCode",  _
            "POSWarehouseId",  _
            "AdvertisingRateCardYearCode",  _
            "FundraisingGiveEmployerCreditFlag",  _
            "ShipSalesTerritory",  _
            "BillSalesTerritory",  _
            "PosCounty",  _
            "PosCity",  _
            "QualifiedForFreeShipping",  _
            "FreeShippingID",  _
            "FreeShippingQualificationType",  _
            "ManualFreeShippingFlag",  _
            "EmployerMasterCustomerId",  _
            "EmployerSubCustomerId"})
        End Function

#End Region

    End Class

End Namespace
