' Holds one order line's money amounts, codes, flags and linked objects, and serves them through
' the IOrderDetail interface using three storage styles. Display amounts, most flags, counts and
' sub-product totals live in backing fields that are read or written directly. Base and Actual
' amounts, codes and similar values are passed by key name to the inherited Setter and read back
' with Getter. Linked objects such as Coupon, the marketing Info objects and the GL collections
' are read-only and come from Getter alone. Each ICode property has a String companion that reads
' the same key and writes by converting the string into a code object; no property in this file
' does any arithmetic.
Imports CALNENIX.API.Core

#Region " OrderDetail "
Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderDetail

    ''' <summary>
    ''' Display amounts sit in plain backing fields and never pass through Setter, unlike the keyed
    ''' Base and Actual amounts further down. A Display value and its Actual counterpart, such as
    ''' ActualAdjustment, are separate stores, and nothing in this file keeps them in step.
    ''' </summary>
    Public Overridable Property DisplayAdjustment() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayAdjustment
        Set(ByVal Value As Decimal)
            _DisplayAdjustment = Value
        End Set
        Get
            Return _DisplayAdjustment
        End Get
    End Property

    ''' <summary>
    ''' The setter writes only this field, so the keyed ActualCancellationAmount keeps its own value
    ''' after an assignment here.
    ''' </summary>
    Public Overridable Property DisplayCancellationAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayCancellationAmount
        Set(ByVal Value As Decimal)
            _DisplayCancellationAmount = Value
        End Set
        Get
            Return _DisplayCancellationAmount
        End Get
    End Property


    ''' <summary>
    ''' Only a display form of the ship amount is exposed here, while ship tax has display, Base and
    ''' Actual forms.
    ''' </summary>
    Public Overridable Property DisplayShipAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayShipAmount
        Set(ByVal Value As Decimal)
            _DisplayShipAmount = Value
        End Set
        Get
            Return _DisplayShipAmount
        End Get
    End Property


    ''' <summary>
    ''' Stored apart from AgencyDiscountPercent and ActualAgencyUnitDiscount, both of which are
    ''' keyed, so this file never converts the percent into a displayed unit discount.
    ''' </summary>
    Public Overridable Property DisplayAgencyUnitDiscount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayAgencyUnitDiscount
        Set(ByVal Value As Decimal)
            _DisplayAgencyUnitDiscount = Value
        End Set
        Get
            Return _DisplayAgencyUnitDiscount
        End Get
    End Property

    ''' <summary>
    ''' One of three ship-tax values: this field, plus BaseShipTaxAmount and ActualShipTaxAmount
    ''' under their own Setter keys.
    ''' </summary>
    Public Overridable Property DisplayShipTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayShipTaxAmount
        Set(ByVal Value As Decimal)
            _DisplayShipTaxAmount = Value
        End Set
        Get
            Return _DisplayShipTaxAmount
        End Get
    End Property

    ''' <summary>
    ''' Display counterpart of the keyed BaseSalesTaxAmount and ActualSalesTaxAmount, and held
    ''' separately from both.
    ''' </summary>
    Public Overridable Property DisplaySalesTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplaySalesTaxAmount
        Set(ByVal Value As Decimal)
            _DisplaySalesTaxAmount = Value
        End Set
        Get
            Return _DisplaySalesTaxAmount
        End Get
    End Property

    ''' <summary>
    ''' No Base or Actual partner exists for this total display tax. It is not summed from the
    ''' sales, VAT and ship-tax displays, so it returns only what was last assigned.
    ''' </summary>
    Public Overridable Property DisplayTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayTaxAmount
        Set(ByVal Value As Decimal)
            _DisplayTaxAmount = Value
        End Set
        Get
            Return _DisplayTaxAmount
        End Get
    End Property

    ''' <summary>
    ''' Display counterpart of the keyed BaseVatTaxAmount and ActualVatTaxAmount.
    ''' </summary>
    Public Overridable Property DisplayVatTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayVatTaxAmount
        Set(ByVal Value As Decimal)
            _DisplayVatTaxAmount = Value
        End Set
        Get
            Return _DisplayVatTaxAmount
        End Get
    End Property

    ''' <summary>
    ''' Display counterpart of BaseCouponAmount and ActualCouponAmount, and not derived from the
    ''' Coupon object or CouponCode.
    ''' </summary>
    Public Overridable Property DisplayCouponAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayCouponAmount
        Set(ByVal Value As Decimal)
            _DisplayCouponAmount = Value
        End Set
        Get
            Return _DisplayCouponAmount
        End Get
    End Property

    ''' <summary>
    ''' The keyed partners of this field are named BaseSpaceCreditAmount and
    ''' ActualSpaceCreditAmount, with the Amount suffix this name lacks, so a search by name must
    ''' allow for the difference.
    ''' </summary>
    Public Overridable Property DisplaySpaceCredit() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplaySpaceCredit
        Set(ByVal Value As Decimal)
            _DisplaySpaceCredit = Value
        End Set
        Get
            Return _DisplaySpaceCredit
        End Get
    End Property

    ''' <summary>
    ''' As with space credit, the keyed partners of this field carry an Amount suffix:
    ''' BaseTradeForServiceAmount and ActualTradeForServiceAmount.
    ''' </summary>
    Public Overridable Property DisplayTradeForService() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.DisplayTradeForService
        Set(ByVal Value As Decimal)
            _DisplayTradeForService = Value
        End Set
        Get
            Return _DisplayTradeForService
        End Get
    End Property

    ''' <summary>
    ''' First of the keyed properties. Set passes the value to Setter under a key spelled like the
    ''' property, and Get reads it back with Getter under that same key. If the string is changed in
    ''' only one of the two blocks, reads and writes stop meeting, so each pair must keep identical
    ''' keys.
    ''' </summary>
    Public Overridable Property AgencyDiscountPercent() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.AgencyDiscountPercent
        Set(ByVal Value As Decimal)
            Setter("AgencyDiscountPercent", Value)
        End Set
        Get
            Return Getter("AgencyDiscountPercent")
        End Get
    End Property

    ''' <summary>
    ''' Base and Actual ship tax use separate keys, so assigning one leaves the other as it was.
    ''' </summary>
    Public Overridable Property BaseShipTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseShipTaxAmount
        Set(ByVal Value As Decimal)
            Setter("BaseShipTaxAmount", Value)
        End Set
        Get
            Return Getter("BaseShipTaxAmount")
        End Get
    End Property

    Public Overridable Property ActualShipTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualShipTaxAmount
        Set(ByVal Value As Decimal)
            Setter("ActualShipTaxAmount", Value)
        End Set
        Get
            Return Getter("ActualShipTaxAmount")
        End Get
    End Property

    ''' <summary>
    ''' Kept on the keyed path alongside RateCode and RateStructure. Setting it changes neither code
    ''' in this file.
    ''' </summary>
    Public Overridable Property ManualRateOverrideFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ManualRateOverrideFlag
        Set(ByVal Value As Boolean)
            Setter("ManualRateOverrideFlag", Value)
        End Set
        Get
            Return Getter("ManualRateOverrideFlag")
        End Get
    End Property

    ''' <summary>
    ''' CouponCode is the writable key "CouponCode", while Coupon below is read-only under its own
    ''' key and IsCouponValid is a separate field. Changing the code here therefore does not, in
    ''' this file, assign a Coupon or touch the validity flag.
    ''' </summary>
    Public Overridable Property CouponCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.CouponCode
        Set(ByVal Value As String)
            Setter("CouponCode", Value)
        End Set
        Get
            Return Getter("CouponCode")
        End Get
    End Property

    ''' <summary>
    ''' Base and Actual coupon amounts each have their own key and are assigned independently of
    ''' DisplayCouponAmount.
    ''' </summary>
    Public Overridable Property BaseCouponAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseCouponAmount
        Set(ByVal Value As Decimal)
            Setter("BaseCouponAmount", Value)
        End Set
        Get
            Return Getter("BaseCouponAmount")
        End Get
    End Property

    Public Overridable Property ActualCouponAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualCouponAmount
        Set(ByVal Value As Decimal)
            Setter("ActualCouponAmount", Value)
        End Set
        Get
            Return Getter("ActualCouponAmount")
        End Get
    End Property

    ''' <summary>
    ''' Read-only with no Set block, so callers can only observe this field. It holds whatever value
    ''' the class last stored.
    ''' </summary>
    Public Overridable ReadOnly Property IsFulfilledStandingOrderComponentAvailable As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsFulfilledStandingOrderComponentAvailable
        Get
            Return _IsFulfilledStandingOrderComponentAvailable
        End Get
    End Property

    ''' <summary>
    ''' Has no setter; the object is reachable only through what Getter yields for the key "Coupon",
    ''' which differs from the "CouponCode" key.
    ''' </summary>
    Public Overridable ReadOnly Property Coupon() As CALNENIX.API.OrderInfo.IOrderCoupon Implements CALNENIX.API.OrderInfo.IOrderDetail.Coupon
        Get
            Return Getter("Coupon")
        End Get
    End Property

    ''' <summary>
    ''' The validity flag is a field of its own and is not recomputed when CouponCode is set through
    ''' this file.
    ''' </summary>
    Public Overridable ReadOnly Property IsCouponValid() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsCouponValid
        Get
            Return _IsCouponValid
        End Get
    End Property

    ''' <summary>
    ''' Sales tax and VAT each have a keyed Base property, a keyed Actual property and a Display
    ''' field, three stores with no link between them here.
    ''' </summary>
    Public Overridable Property BaseSalesTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseSalesTaxAmount
        Set(ByVal Value As Decimal)
            Setter("BaseSalesTaxAmount", Value)
        End Set
        Get
            Return Getter("BaseSalesTaxAmount")
        End Get
    End Property

    Public Overridable Property ActualSalesTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualSalesTaxAmount
        Set(ByVal Value As Decimal)
            Setter("ActualSalesTaxAmount", Value)
        End Set
        Get
            Return Getter("ActualSalesTaxAmount")
        End Get
    End Property

    Public Overridable Property BaseVatTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseVatTaxAmount
        Set(ByVal Value As Decimal)
            Setter("BaseVatTaxAmount", Value)
        End Set
        Get
            Return Getter("BaseVatTaxAmount")
        End Get
    End Property

    Public Overridable Property ActualVatTaxAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualVatTaxAmount
        Set(ByVal Value As Decimal)
            Setter("ActualVatTaxAmount", Value)
        End Set
        Get
            Return Getter("ActualVatTaxAmount")
        End Get
    End Property

    ''' <summary>
    ''' Space credit follows the same Base and Actual keyed pattern as the tax amounts.
    ''' </summary>
    Public Overridable Property BaseSpaceCreditAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseSpaceCreditAmount
        Set(ByVal Value As Decimal)
            Setter("BaseSpaceCreditAmount", Value)
        End Set
        Get
            Return Getter("BaseSpaceCreditAmount")
        End Get
    End Property

    Public Overridable Property ActualSpaceCreditAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualSpaceCreditAmount
        Set(ByVal Value As Decimal)
            Setter("ActualSpaceCreditAmount", Value)
        End Set
        Get
            Return Getter("ActualSpaceCreditAmount")
        End Get
    End Property

    ''' <summary>
    ''' Trade-for-service amounts follow the same Base and Actual keyed pattern.
    ''' </summary>
    Public Overridable Property BaseTradeForServiceAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.BaseTradeForServiceAmount
        Set(ByVal Value As Decimal)
            Setter("BaseTradeForServiceAmount", Value)
        End Set
        Get
            Return Getter("BaseTradeForServiceAmount")
        End Get
    End Property

    Public Overridable Property ActualTradeForServiceAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualTradeForServiceAmount
        Set(ByVal Value As Decimal)
            Setter("ActualTradeForServiceAmount", Value)
        End Set
        Get
            Return Getter("ActualTradeForServiceAmount")
        End Get
    End Property

    ''' <summary>
    ''' Read-only field; no coupon or discount property in this file reads it before storing a
    ''' value.
    ''' </summary>
    Public Overridable ReadOnly Property IsSkipDiscountWhenCouponApplied As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsSkipDiscountWhenCouponApplied
        Get
            Return _IsSkipDiscountWhenCouponApplied
        End Get
    End Property

    ''' <summary>
    ''' Field-backed and writable, unlike the keyed amounts. It does not require IsAdjustment to be
    ''' True before a comment is stored.
    ''' </summary>
    Public Overridable Property CommentsForAdjustment As String Implements CALNENIX.API.OrderInfo.IOrderDetail.CommentsForAdjustment
        Get
            Return _CommentsForAdjustment
        End Get
        Set(Value As String)
            _CommentsForAdjustment = Value
        End Set
    End Property

    ''' <summary>
    ''' A Date passed through the keyed path like the amounts.
    ''' </summary>
    Public Overridable Property AccountBeginDate() As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.AccountBeginDate
        Set(ByVal Value As Date)
            Setter("AccountBeginDate", Value)
        End Set
        Get
            Return Getter("AccountBeginDate")
        End Get
    End Property

    ''' <summary>
    ''' The ICode form of the rate structure. RateStructureString reads and writes the same
    ''' "RateStructure" key, so the two are views of one stored value.
    ''' </summary>
    Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.RateStructure
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RateStructure", Value)
        End Set
        Get
            Return Getter("RateStructure")
        End Get
    End Property

    ''' <summary>
    ''' Not Overridable, unlike the ICode property it wraps, and its setter assigns through
    ''' Me.RateStructure. Any override of RateStructure's setter therefore still runs when a string
    ''' is assigned here.
    ''' </summary>
    Public Property RateStructureString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.RateStructureString

        Get
            ' Same key as the ICode getter, with True passed as an extra argument to Getter.
            Return Getter("RateStructure", True)
        End Get

        Set(ByVal Value As String)
            ' The right-hand RateStructure is read first, and List(Value) is called on that
            ' current code object; ToCodeObject on the result becomes the new value. Assigning a
            ' string thus fetches the stored code under "RateStructure", resolves the string
            ' against that code's List, and writes the resulting ICode back with Setter under the
            ' same key. The string setter needs a non-Nothing RateStructure to call List on.
            Me.RateStructure = RateStructure.List(Value).ToCodeObject
        End Set

    End Property

    ''' <summary>
    ''' Keyed ICode with a string companion, in the same pattern as RateStructure.
    ''' </summary>
    Public Overridable Property RateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.RateCode
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("RateCode", Value)
        End Set
        Get
            Return Getter("RateCode")
        End Get
    End Property

    Public Property RateCodeString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.RateCodeString

        Get
            ' Reads key "RateCode" with the extra True argument, matching RateStructureString.
            Return Getter("RateCode", True)
        End Get

        Set(ByVal Value As String)
            ' Resolves the string through List on the current RateCode, then assigns through the
            ' RateCode property, so a current code object must already be present.
            Me.RateCode = RateCode.List(Value).ToCodeObject
        End Set

    End Property

    ''' <summary>
    ''' The three marketing codes are plain keyed strings.
    ''' </summary>
    Public Overridable Property MarketCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.MarketCode
        Set(ByVal Value As String)
            Setter("MarketCode", Value)
        End Set
        Get
            Return Getter("MarketCode")
        End Get
    End Property

    Public Overridable Property ListCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ListCode
        Set(ByVal Value As String)
            Setter("ListCode", Value)
        End Set
        Get
            Return Getter("ListCode")
        End Get
    End Property

    Public Overridable Property KeyCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.KeyCode
        Set(ByVal Value As String)
            Setter("KeyCode", Value)
        End Set
        Get
            Return Getter("KeyCode")
        End Get
    End Property

    ''' <summary>
    ''' MarketCodeInfo, ListCodeInfo and KeyCodeInfo are read-only and use keys separate from
    ''' MarketCode, ListCode and KeyCode. Setting a code string does not assign the matching Info
    ''' object in this file.
    ''' </summary>
    Public Overridable ReadOnly Property MarketCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster Implements CALNENIX.API.OrderInfo.IOrderDetail.MarketCodeInfo
        Get
            Return Getter("MarketCodeInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster Implements CALNENIX.API.OrderInfo.IOrderDetail.ListCodeInfo
        Get
            Return Getter("ListCodeInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property KeyCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster Implements CALNENIX.API.OrderInfo.IOrderDetail.KeyCodeInfo
        Get
            Return Getter("KeyCodeInfo")
        End Get
    End Property


    ''' <summary>
    ''' Read-only field; returned exactly as stored, with no indentation applied in this getter.
    ''' </summary>
    Public Overridable ReadOnly Property IndentedProductCode As String Implements CALNENIX.API.OrderInfo.IOrderDetail.IndentedProductCode
        Get
            Return _IndentedProductCode
        End Get
    End Property

    ''' <summary>
    ''' Field-backed and read-only; this getter builds no analysis and returns the field's current
    ''' object.
    ''' </summary>
    Public Overridable ReadOnly Property OrderFinancialAnalysis As CALNENIX.API.Core.IOrderFinancialAnalysis Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderFinancialAnalysis
        Get
            Return _OrderFinancialAnalysis
        End Get
    End Property

    ''' <summary>
    ''' Read-only list reached only through Getter under its own key.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetailDistributionSummaryInfo() As CALNENIX.API.OrderInfo.IOrderDetailDistributionSummaryViewList Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderDetailDistributionSummaryInfo
        Get
            Return Getter("OrderDetailDistributionSummaryInfo")
        End Get
    End Property


    ''' <summary>
    ''' Read-only field that is separate from ActualUnitPrice, which is keyed and writable.
    ''' </summary>
    Public Overridable ReadOnly Property UnitAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.UnitAmount
        Get
            Return _UnitAmount
        End Get
    End Property

    ''' <summary>
    ''' WriteOffAmount and the variant below are two separate fields. Neither is derived from the
    ''' other here, so the difference between them is whatever was stored.
    ''' </summary>
    Public Overridable ReadOnly Property WriteOffAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.WriteOffAmount
        Get
            Return _WriteOffAmount
        End Get
    End Property

    Public Overridable ReadOnly Property WriteOffAmountExcludingAdvanceWriteOff() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.WriteOffAmountExcludingAdvanceWriteOff
        Get
            Return _WriteOffAmountExcludingAdvanceWriteOff
        End Get
    End Property


    ''' <summary>
    ''' The sub-product totals down to TotalSubProductCouponAmount are read-only fields with no
    ''' arithmetic in their getters. They agree with one another only if whatever assigns them keeps
    ''' them in step.
    ''' </summary>
    Public Overridable ReadOnly Property TotalSubProductPrice As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductPrice
        Get
            Return _TotalSubProductPrice
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductDiscount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductDiscount
        Get
            Return _TotalSubProductDiscount
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductAgencyDiscount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductAgencyDiscount
        Get
            Return _TotalSubProductAgencyDiscount
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductExtendedPrice As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductExtendedPrice
        Get
            Return _TotalSubProductExtendedPrice
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductAdjustment As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductAdjustment
        Get
            Return _TotalSubProductAdjustment
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductTax As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductTax
        Get
            Return _TotalSubProductTax
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductShipping As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductShipping
        Get
            Return _TotalSubProductShipping
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductCancellationFee As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductCancellationFee
        Get
            Return _TotalSubProductCancellationFee
        End Get
    End Property

    ''' <summary>
    ''' Not summed here from the TotalSubProduct values above; it returns its own field.
    ''' </summary>
    Public Overridable ReadOnly Property SubProductTotalAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.SubProductTotalAmount
        Get
            Return _SubProductTotalAmount
        End Get
    End Property

    ''' <summary>
    ''' Named without the Total prefix of its neighbours, yet it is just as read-only and
    ''' field-backed.
    ''' </summary>
    Public Overridable ReadOnly Property SubProductWriteOff As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.SubProductWriteOff
        Get
            Return _SubProductWriteOff
        End Get
    End Property

    Public Overridable ReadOnly Property TotalSubProductCouponAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalSubProductCouponAmount
        Get
            Return _TotalSubProductCouponAmount
        End Get
    End Property

    ''' <summary>
    ''' Payments and balance are independent fields. The balance getter does not subtract payments
    ''' from any total.
    ''' </summary>
    Public Overridable ReadOnly Property LinePaymentsAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.LinePaymentsAmount
        Get
            Return _LinePaymentsAmount
        End Get
    End Property

    Public Overridable ReadOnly Property LineBalanceAmount As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.LineBalanceAmount
        Get
            Return _LineBalanceAmount
        End Get
    End Property

    ''' <summary>
    ''' Writable field; setting it does not alter ActualAdjustment or DisplayAdjustment.
    ''' </summary>
    Public Overridable Property IsAdjustment As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsAdjustment
        Get
            Return _IsAdjustment
        End Get
        Set(Value As Boolean)
            _IsAdjustment = Value
        End Set
    End Property

    ''' <summary>
    ''' Keyed ICode with a string companion, in the same pattern as RateStructure.
    ''' </summary>
    Public Overridable Property WarehouseId() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.WarehouseId
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("WarehouseId", Value)
        End Set
        Get
            Return Getter("WarehouseId")
        End Get
    End Property

    Public Property WarehouseIdString As String Implements CALNENIX.API.OrderInfo.IOrderDetail.WarehouseIdString

        Get
            ' Reads key "WarehouseId" with the extra True argument.
            Return Getter("WarehouseId", True)
        End Get

        Set(ByVal Value As String)
            ' Resolves the string against the current WarehouseId's List, so a code object must
            ' already be stored before a string is assigned.
            Me.WarehouseId = WarehouseId.List(Value).ToCodeObject
        End Set

    End Property

    ''' <summary>
    ''' Read-only and keyed; the collection comes only from Getter.
    ''' </summary>
    Public Overridable ReadOnly Property BoothRequests As CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests Implements CALNENIX.API.OrderInfo.IOrderDetail.BoothRequests
        Get
            Return Getter("BoothRequests")
        End Get
    End Property

    ''' <summary>
    ''' Read-only string field, kept apart from RateStructure and from the writable
    ''' RateStructureQualificationMode.
    ''' </summary>
    Public Overridable ReadOnly Property QualifiedStructure As String Implements CALNENIX.API.OrderInfo.IOrderDetail.QualifiedStructure
        Get
            Return _QualifiedStructure
        End Get
    End Property

    ''' <summary>
    ''' Read-only field holding the write-off object; it is not tied to the WriteOffAmount values
    ''' above in this file.
    ''' </summary>
    Public Overridable ReadOnly Property OrderBalanceWriteoff As CALNENIX.API.Core.IOrderBalanceWriteoff Implements CALNENIX.API.OrderInfo.IOrderDetail.OrderBalanceWriteoff
        Get
            Return _OrderBalanceWriteoff
        End Get
    End Property

    ''' <summary>
    ''' Unlike most descriptive strings here, it is field-backed rather than keyed, so it never
    ''' reaches Setter.
    ''' </summary>
    Public Overridable Property ProductDescription() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductDescription
        Set(ByVal Value As String)
            _ProductDescription = Value
        End Set
        Get
            Return _ProductDescription
        End Get
    End Property

    ''' <summary>
    ''' Keyed ICode with the same string-companion pattern as RateStructure.
    ''' </summary>
    Public Overridable Property ShippingVatCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetail.ShippingVatCategoryCode
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("ShippingVatCategoryCode", Value)
        End Set
        Get
            Return Getter("ShippingVatCategoryCode")
        End Get
    End Property

    ''' <summary>
    ''' Carries no Implements clause and is not Overridable, so code holding only an IOrderDetail
    ''' cannot reach it and must use the OrderDetail type.
    ''' </summary>
    Public Property ShippingVatCategoryCodeString As String

        Get
            Return Getter("ShippingVatCategoryCode", True)
        End Get

        Set(ByVal Value As String)
            ' Looks up the string through the current ShippingVatCategoryCode's List, so that
            ' property must already hold a code object.
            Me.ShippingVatCategoryCode = ShippingVatCategoryCode.List(Value).ToCodeObject
        End Set

    End Property

    ''' <summary>
    ''' The percentage is keyed separately from the category code, and setting the category does not
    ''' fill in the percentage here.
    ''' </summary>
    Public Overridable Property ShippingVatPercentage() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ShippingVatPercentage
        Set(ByVal Value As Decimal)
            Setter("ShippingVatPercentage", Value)
        End Set
        Get
            Return Getter("ShippingVatPercentage")
        End Get
    End Property

    ''' <summary>
    ''' Writable field; its setter performs no qualification check.
    ''' </summary>
    Public Overridable Property IsProductQualifiedForBetterPrice As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsProductQualifiedForBetterPrice
        Get
            Return _IsProductQualifiedForBetterPrice
        End Get
        Set(Value As Boolean)
            _IsProductQualifiedForBetterPrice = Value
        End Set
    End Property

    ''' <summary>
    ''' Writable string field, separate from the read-only QualifiedStructure.
    ''' </summary>
    Public Overridable Property RateStructureQualificationMode As String Implements CALNENIX.API.OrderInfo.IOrderDetail.RateStructureQualificationMode
        Get
            Return _RateStructureQualificationMode
        End Get
        Set(Value As String)
            _RateStructureQualificationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' The badge counts here and further down are independent Integer fields. Nothing in these
    ''' getters makes remaining equal total minus used, so each returns its own stored count.
    ''' </summary>
    Public Overridable ReadOnly Property TotalPaidBadge As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalPaidBadge
        Get
            Return _TotalPaidBadge
        End Get
    End Property

    Public Overridable ReadOnly Property IsAmbiguousProduct As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsAmbiguousProduct
        Get
            Return _IsAmbiguousProduct
        End Get
    End Property

    ''' <summary>
    ''' This flag and IsUnitDiscountReadOnly only report a state. The ActualUnitPrice and
    ''' ActualUnitDiscount setters below do not consult them, so callers must honour them
    ''' themselves.
    ''' </summary>
    Public Overridable ReadOnly Property IsUnitPriceReadOnly As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsUnitPriceReadOnly
        Get
            Return _IsUnitPriceReadOnly
        End Get
    End Property

    Public Overridable ReadOnly Property IsUnitDiscountReadOnly As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsUnitDiscountReadOnly
        Get
            Return _IsUnitDiscountReadOnly
        End Get
    End Property

    ''' <summary>
    ''' The digital and print transfer flags are read-only fields set independently of each other.
    ''' </summary>
    Public Overridable ReadOnly Property CanTransferSubscriptionToDigital As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.CanTransferSubscriptionToDigital
        Get
            Return _CanTransferSubscriptionToDigital
        End Get
    End Property

    Public Overridable ReadOnly Property CanTransferSubscriptionToPrint As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.CanTransferSubscriptionToPrint
        Get
            Return _CanTransferSubscriptionToPrint
        End Get
    End Property

    ''' <summary>
    ''' Read-only and keyed; the property returns one IProductDiscount value from Getter.
    ''' </summary>
    Public Overridable ReadOnly Property ProductDiscountList As CALNENIX.API.ProductInfo.IProductDiscount Implements CALNENIX.API.OrderInfo.IOrderDetail.ProductDiscountList
        Get
            Return Getter("ProductDiscountList")
        End Get
    End Property

    ''' <summary>
    ''' Read-only GL collection taken from Getter under its own key.
    ''' </summary>
    Public Overridable ReadOnly Property GLShippingAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts Implements CALNENIX.API.OrderInfo.IOrderDetail.GLShippingAccounts
        Get
            Return Getter("GLShippingAccounts")
        End Get
    End Property

    ''' <summary>
    ''' Each prerequisite or required-product flag is a separate read-only field, and none is
    ''' derived from another here.
    ''' </summary>
    Public Overridable ReadOnly Property IsPrerequisiteProductFulfilled As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsPrerequisiteProductFulfilled
        Get
            Return _IsPrerequisiteProductFulfilled
        End Get
    End Property

    Public Overridable ReadOnly Property IsPrerequisiteORProductFulfilled As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsPrerequisiteORProductFulfilled
        Get
            Return _IsPrerequisiteORProductFulfilled
        End Get
    End Property

    Public Overridable ReadOnly Property IsRequiredProductFulfilled As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsRequiredProductFulfilled
        Get
            Return _IsRequiredProductFulfilled
        End Get
    End Property

    ''' <summary>
    ''' Read-only code list held in a field, separate from the Integer badge counts.
    ''' </summary>
    Public Overridable ReadOnly Property PaidBadgeList As Core.ICodeList Implements CALNENIX.API.OrderInfo.IOrderDetail.PaidBadgeList
        Get
            Return _PaidBadgeList
        End Get
    End Property

    ''' <summary>
    ''' The transfer-from and transfer-to references each use an order key and a line-number key,
    ''' four keys in all, each set independently. A reference is complete only when both its order
    ''' and its line number are assigned.
    ''' </summary>
    Public Overridable Property TransferFromOrderLineNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferFromOrderLineNumber
        Set(ByVal Value As Integer)
            Setter("TransferFromOrderLineNumber", Value)
        End Set
        Get
            Return Getter("TransferFromOrderLineNumber")
        End Get
    End Property

    Public Overridable Property TransferFromOrder() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferFromOrder
        Set(ByVal Value As String)
            Setter("TransferFromOrder", Value)
        End Set
        Get
            Return Getter("TransferFromOrder")
        End Get
    End Property

    Public Overridable Property TransferToOrder() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferToOrder
        Set(ByVal Value As String)
            Setter("TransferToOrder", Value)
        End Set
        Get
            Return Getter("TransferToOrder")
        End Get
    End Property


    Public Overridable Property TransferToOrderLineNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferToOrderLineNumber
        Set(ByVal Value As Integer)
            Setter("TransferToOrderLineNumber", Value)
        End Set
        Get
            Return Getter("TransferToOrderLineNumber")
        End Get
    End Property

    ''' <summary>
    ''' The Actual unit values each go through their own key.
    ''' </summary>
    Public Overridable Property ActualUnitPrice() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualUnitPrice
        Set(ByVal Value As Decimal)
            Setter("ActualUnitPrice", Value)
        End Set
        Get
            Return Getter("ActualUnitPrice")
        End Get
    End Property

    ''' <summary>
    ''' Kept under a key separate from ActualUnitPrice, so updating the price does not update this
    ''' taxable figure.
    ''' </summary>
    Public Overridable Property ActualUnitPriceTaxable() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualUnitPriceTaxable
        Set(ByVal Value As Decimal)
            Setter("ActualUnitPriceTaxable", Value)
        End Set
        Get
            Return Getter("ActualUnitPriceTaxable")
        End Get
    End Property

    Public Overridable Property ActualUnitDiscount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualUnitDiscount
        Set(ByVal Value As Decimal)
            Setter("ActualUnitDiscount", Value)
        End Set
        Get
            Return Getter("ActualUnitDiscount")
        End Get
    End Property

    ''' <summary>
    ''' Stored as given, not computed here from unit price, unit discount or any quantity.
    ''' </summary>
    Public Overridable Property ActualExtendedAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualExtendedAmount
        Set(ByVal Value As Decimal)
            Setter("ActualExtendedAmount", Value)
        End Set
        Get
            Return Getter("ActualExtendedAmount")
        End Get
    End Property

    Public Overridable Property ActualAdjustment() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualAdjustment
        Set(ByVal Value As Decimal)
            Setter("ActualAdjustment", Value)
        End Set
        Get
            Return Getter("ActualAdjustment")
        End Get
    End Property

    Public Overridable Property ActualCancellationAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualCancellationAmount
        Set(ByVal Value As Decimal)
            Setter("ActualCancellationAmount", Value)
        End Set
        Get
            Return Getter("ActualCancellationAmount")
        End Get
    End Property

    ''' <summary>
    ''' Keyed independently of AgencyDiscountPercent and DisplayAgencyUnitDiscount.
    ''' </summary>
    Public Overridable Property ActualAgencyUnitDiscount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetail.ActualAgencyUnitDiscount
        Set(ByVal Value As Decimal)
            Setter("ActualAgencyUnitDiscount", Value)
        End Set
        Get
            Return Getter("ActualAgencyUnitDiscount")
        End Get
    End Property

    ''' <summary>
    ''' Keyed Boolean; setting it does not recalculate any agency discount in this file.
    ''' </summary>
    Public Overridable Property ManualAgencyDiscountFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ManualAgencyDiscountFlag
        Set(ByVal Value As Boolean)
            Setter("ManualAgencyDiscountFlag", Value)
        End Set
        Get
            Return Getter("ManualAgencyDiscountFlag")
        End Get
    End Property

    ''' <summary>
    ''' The two BillMe eligibility flags are read-only fields.
    ''' </summary>
    Public Overridable ReadOnly Property IsProductAndCustomerQualifyForBillMe() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsProductAndCustomerQualifyForBillMe
        Get
            Return _IsProductAndCustomerQualifyForBillMe
        End Get
    End Property

    Public Overridable ReadOnly Property IsPORequiredForBillMeProduct() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsPORequiredForBillMeProduct
        Get
            Return _IsPORequiredForBillMeProduct
        End Get
    End Property

    ''' <summary>
    ''' Writable field. Its setter does not check IsProductAndCustomerQualifyForBillMe or
    ''' IsPORequiredForBillMeProduct, so a line can be marked BillMe even when those report False.
    ''' </summary>
    Public Overridable Property IsBillMe() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsBillMe
        Get
            Return _IsBillMe
        End Get
        Set(Value As Boolean)
            _IsBillMe = Value
        End Set
    End Property


    Public Overridable ReadOnly Property TotalPaidBadgeUsed As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalPaidBadgeUsed
        Get
            Return _TotalPaidBadgeUsed
        End Get
    End Property

    Public Overridable ReadOnly Property TotalPaidBadgesRemaining As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalPaidBadgesRemaining
        Get
            Return _TotalPaidBadgesRemaining
        End Get
    End Property

    ''' <summary>
    ''' Free-badge counts mirror the paid-badge counts as separate fields, with no relation between
    ''' them enforced here.
    ''' </summary>
    Public Overridable ReadOnly Property TotalFreeBadge As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalFreeBadge
        Get
            Return _TotalFreeBadge
        End Get
    End Property

    Public Overridable ReadOnly Property TotalFreeBadgeUsed As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalFreeBadgeUsed
        Get
            Return _TotalFreeBadgeUsed
        End Get
    End Property


    Public Overridable ReadOnly Property TotalFreeBadgeRemaining As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.TotalFreeBadgeRemaining
        Get
            Return _TotalFreeBadgeRemaining
        End Get
    End Property

    ''' <summary>
    ''' Read-only GL collection taken from Getter, separate from GLShippingAccounts.
    ''' </summary>
    Public Overridable ReadOnly Property GLAccountMasters() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters Implements CALNENIX.API.OrderInfo.IOrderDetail.GLAccountMasters
        Get
            Return Getter("GLAccountMasters")
        End Get
    End Property

End Class
End Namespace
#End Region
