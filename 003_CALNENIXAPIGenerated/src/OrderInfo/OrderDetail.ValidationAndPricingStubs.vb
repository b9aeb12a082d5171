Imports System.ComponentModel
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderDetail

    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function RemoveProductAndServiceFromInsertionOrder(ByVal DetAdvertisingProductService As CALNENIX.API.OrderInfo.IOrderDetAdvertisingProductService) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RemoveProductAndServiceFromInsertionOrder
        ' Every stub in this class throws unconditionally and never returns, so a caller holding
        ' an IOrderDetail gets working behavior only when the instance's class overrides the
        ' member. Each member is Overridable for that reason. Without Overridable, a derived class
        ' could only shadow the member, and calls made through IOrderDetail would still reach this
        ' throwing body.
        Throw New System.NotImplementedException(" RemoveProductAndServiceFromInsertionOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ValidateTransfer() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ValidateTransfer
        ' The Boolean members here never return True or False. A caller that treats False as a
        ' failed validation gets an exception instead, so the call has to go to an overriding
        ' class for a result to exist at all.
        Throw New System.NotImplementedException(" ValidateTransfer is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnAdvertisingRateCardYearChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnAdvertisingRateCardYearChange
        Throw New System.NotImplementedException(" OnAdvertisingRateCardYearChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ValidateRefundTXN() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ValidateRefundTXN
        ' As with the other stubs, the exception is raised before any state of the line is read.
        ' Calling this on an instance of this class alone has no side effect beyond the throw.
        Throw New System.NotImplementedException(" ValidateRefundTXN is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function AddFundraisingCredit(ByVal IsSoftCredit As Boolean) As CALNENIX.API.FundRaisingInfo.IFundRaisingCredit Implements CALNENIX.API.OrderInfo.IOrderDetail.AddFundraisingCredit
        ' The IsSoftCredit argument is never read. True, False and the return type make no
        ' difference to the outcome here.
        Throw New System.NotImplementedException(" AddFundraisingCredit is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function RemoveFundraisingCredit(ByVal FundRaisingCreditId As Long) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RemoveFundraisingCredit
        Throw New System.NotImplementedException(" RemoveFundraisingCredit is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub SetConfirmationDateForMeetingLine(ByVal NewDate As Date) Implements CALNENIX.API.OrderInfo.IOrderDetail.SetConfirmationDateForMeetingLine
        ' Sub stubs have no return value, so the throw is the only observable effect. NewDate is
        ' not checked, and a default or out-of-range date produces the same exception as any
        ' other.
        Throw New System.NotImplementedException(" SetConfirmationDateForMeetingLine is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetDefaultRateCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.GetDefaultRateCode
        Throw New System.NotImplementedException(" GetDefaultRateCode is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ValidateCancellationDate() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ValidateCancellationDate
        Throw New System.NotImplementedException(" ValidateCancellationDate is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetCustomerBasisHistory() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory Implements CALNENIX.API.OrderInfo.IOrderDetail.GetCustomerBasisHistory
        Throw New System.NotImplementedException(" GetCustomerBasisHistory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetScheduleDetailForBasisValue(ByVal BasisValue As Decimal) As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail Implements CALNENIX.API.OrderInfo.IOrderDetail.GetScheduleDetailForBasisValue
        Throw New System.NotImplementedException(" GetScheduleDetailForBasisValue is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function AddDCDFiles(ByVal FileIDs() As Long) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.AddDCDFiles
        ' FileIDs is never read. Nothing, an empty array and an array with duplicate IDs all lead
        ' to the same NotImplementedException, so no argument validation happens in this layer.
        Throw New System.NotImplementedException(" AddDCDFiles is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsOrderLineAdjustable() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsOrderLineAdjustable
        Throw New System.NotImplementedException(" IsOrderLineAdjustable is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function RecalculateAssociateOrderLines() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RecalculateAssociateOrderLines
        Throw New System.NotImplementedException(" RecalculateAssociateOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ComputePricingForCACProduct(ByVal oCACDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ComputePricingForCACProduct
        Throw New System.NotImplementedException(" ComputePricingForCACProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function HasLinkedAssociateProduct() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.HasLinkedAssociateProduct
        Throw New System.NotImplementedException(" HasLinkedAssociateProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetScheduleDetailForCustomer() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail Implements CALNENIX.API.OrderInfo.IOrderDetail.GetScheduleDetailForCustomer
        Throw New System.NotImplementedException(" GetScheduleDetailForCustomer is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ReGenerateCACProductLines() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ReGenerateCACProductLines
        Throw New System.NotImplementedException(" ReGenerateCACProductLines is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function RecalculateDuesSchedulePrice() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.RecalculateDuesSchedulePrice
        Throw New System.NotImplementedException(" RecalculateDuesSchedulePrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnAgencyDiscountPercentChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnAgencyDiscountPercentChange
        Throw New System.NotImplementedException(" OnAgencyDiscountPercentChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnSalesCommissionPercentChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnSalesCommissionPercentChange
        Throw New System.NotImplementedException(" OnSalesCommissionPercentChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnAgencyCommissionPercentChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnAgencyCommissionPercentChange
        Throw New System.NotImplementedException(" OnAgencyCommissionPercentChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnManualAgencyCommissionFlagChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnManualAgencyCommissionFlagChange
        Throw New System.NotImplementedException(" OnManualAgencyCommissionFlagChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetSpaceCreditHistory() As System.Data.DataSet Implements CALNENIX.API.OrderInfo.IOrderDetail.GetSpaceCreditHistory
        Throw New System.NotImplementedException(" GetSpaceCreditHistory is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetProductCurrency() As String Implements CALNENIX.API.OrderInfo.IOrderDetail.GetProductCurrency
        Throw New System.NotImplementedException(" GetProductCurrency is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetPricingRecord() As CALNENIX.API.ProductInfo.IProductPricing Implements CALNENIX.API.OrderInfo.IOrderDetail.GetPricingRecord
        Throw New System.NotImplementedException(" GetPricingRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function SetPricing() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.SetPricing
        Throw New System.NotImplementedException(" SetPricing is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub SetBaseAmount(ByVal PropertyName As String, ByVal Value As Decimal) Implements CALNENIX.API.OrderInfo.IOrderDetail.SetBaseAmount
        ' PropertyName and Value are not read. An unknown property name or a zero amount behaves
        ' exactly like a valid one, because the throw comes first.
        Throw New System.NotImplementedException(" SetBaseAmount is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub SetInvoiceAmount(ByVal PropertyName As String, ByVal Value As Decimal) Implements CALNENIX.API.OrderInfo.IOrderDetail.SetInvoiceAmount
        Throw New System.NotImplementedException(" SetInvoiceAmount is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function SetCurrencyUnitPrice(ByVal Price As Decimal, ByVal FairMarketPrice As Decimal) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.SetCurrencyUnitPrice
        Throw New System.NotImplementedException(" SetCurrencyUnitPrice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub SetDisplayAmountValues(ByVal DisplayMode As CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay) Implements CALNENIX.API.OrderInfo.IOrderDetail.SetDisplayAmountValues
        Throw New System.NotImplementedException(" SetDisplayAmountValues is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub CreatePaymentSchedule(ByVal Frequency As String, ByVal ScheduleStartDate As Date) Implements CALNENIX.API.OrderInfo.IOrderDetail.CreatePaymentSchedule
        Throw New System.NotImplementedException(" CreatePaymentSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsBoothValid() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsBoothValid
        Throw New System.NotImplementedException(" IsBoothValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function CreateHotelReservationBridgeForShipCustomer() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.CreateHotelReservationBridgeForShipCustomer
        Throw New System.NotImplementedException(" CreateHotelReservationBridgeForShipCustomer is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function FetchInventoryDetails(ByVal ProductId As Long, ByVal IsPosFlag As Boolean) As CALNENIX.API.InventoriedProductInfo.IInventoryProductDetails Implements CALNENIX.API.OrderInfo.IOrderDetail.FetchInventoryDetails
        Throw New System.NotImplementedException(" FetchInventoryDetails is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function TransferSpaceCreditsFrom(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ShowCodeFrom As String, ByVal OrderNoFrom As String, ByVal OrderLineNoFrom As Integer, ByVal ShowCodeTo As String, ByVal TxnDate As Date, ByVal FarTxnFlag As Boolean, ByVal CreditAmount As Decimal, ByVal Comments As String) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferSpaceCreditsFrom
        ' For the Implements clause to compile, the type at each parameter position must match the
        ' IOrderDetail declaration. Swapping two parameters of the same type, such as the String
        ' ones, still compiles here, so the order has to be kept in step with the interface by
        ' hand.
        Throw New System.NotImplementedException(" TransferSpaceCreditsFrom is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsAssociatesWithinDefinedLimit() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsAssociatesWithinDefinedLimit
        Throw New System.NotImplementedException(" IsAssociatesWithinDefinedLimit is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function TerminatePledge() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.TerminatePledge
        Throw New System.NotImplementedException(" TerminatePledge is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function TransferToAlternateEdition() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.TransferToAlternateEdition
        Throw New System.NotImplementedException(" TransferToAlternateEdition is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ResetDownloadPermission(ByVal FileId As Long) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.ResetDownloadPermission
        Throw New System.NotImplementedException(" ResetDownloadPermission is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsBadgeAddAllowed() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsBadgeAddAllowed
        Throw New System.NotImplementedException(" IsBadgeAddAllowed is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function SplitCurrentOrderDetail(ByVal NewQuantity As Integer, ByVal NewLineStatusCode As String) As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.OrderInfo.IOrderDetail.SplitCurrentOrderDetail
        Throw New System.NotImplementedException(" SplitCurrentOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsIssueAlreadyFulfilled(ByVal SubProductId As Long) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsIssueAlreadyFulfilled
        Throw New System.NotImplementedException(" IsIssueAlreadyFulfilled is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsAlternateEditionProductValid(ByVal ProductIdToValidate As Long) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsAlternateEditionProductValid
        Throw New System.NotImplementedException(" IsAlternateEditionProductValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnBaseUnitPriceChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnBaseUnitPriceChange
        Throw New System.NotImplementedException(" OnBaseUnitPriceChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub AddRemovePremiums(ByVal ProductTuples() As System.Tuple(Of Long, Boolean, Long)) Implements CALNENIX.API.IPremiumCapable.AddRemovePremiums
        ' This member and IsExistingPremium implement IPremiumCapable rather than IOrderDetail.
        ' That compiles only while IPremiumCapable is among the interfaces this type implements,
        ' either through IOrderDetail or another part of this partial class. Removing it breaks
        ' both Implements clauses.
        Throw New System.NotImplementedException(" AddRemovePremiums is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsExistingPremium(ByVal ProductId As Long, ByVal Quantity As Long) As Boolean Implements CALNENIX.API.IPremiumCapable.IsExistingPremium
        ' ProductId and Quantity are not read. Zero, negative or unknown values reach the same
        ' throw.
        Throw New System.NotImplementedException(" IsExistingPremium is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetPeriodsForSchedule(ByVal PayFreqCode As String) As Integer Implements CALNENIX.API.OrderInfo.IOrderDetail.GetPeriodsForSchedule
        Throw New System.NotImplementedException(" GetPeriodsForSchedule is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub SetMKTFieldsReadonly(ByVal boolReadonly As Boolean) Implements CALNENIX.API.OrderInfo.IOrderDetail.SetMKTFieldsReadonly
        Throw New System.NotImplementedException(" SetMKTFieldsReadonly is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function GetDefaultLineStatus(ByVal Subsystem As String) As String Implements CALNENIX.API.OrderInfo.IOrderDetail.GetDefaultLineStatus
        Throw New System.NotImplementedException(" GetDefaultLineStatus is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsPriceAndRevenueDistributionAvailable(ByVal ProposedDate As Date) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsPriceAndRevenueDistributionAvailable
        Throw New System.NotImplementedException(" IsPriceAndRevenueDistributionAvailable is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub CreateWriteoffReversal() Implements CALNENIX.API.OrderInfo.IOrderDetail.CreateWriteoffReversal
        Throw New System.NotImplementedException(" CreateWriteoffReversal is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function ComputeMembershipEndDate() As Date Implements CALNENIX.API.OrderInfo.IOrderDetail.ComputeMembershipEndDate
        Throw New System.NotImplementedException(" ComputeMembershipEndDate is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsDiscountForSubsystemRequired(ByVal Subsystem As String) As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsDiscountForSubsystemRequired
        Throw New System.NotImplementedException(" IsDiscountForSubsystemRequired is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function IsFreeShipViaCode() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.IsFreeShipViaCode
        Throw New System.NotImplementedException(" IsFreeShipViaCode is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub AddDefaultQuestions() Implements CALNENIX.API.OrderInfo.IOrderDetail.AddDefaultQuestions
        Throw New System.NotImplementedException(" AddDefaultQuestions is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function SyncQuestionnaire() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.SyncQuestionnaire
        Throw New System.NotImplementedException(" SyncQuestionnaire is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub RemoveCCInfo() Implements CALNENIX.API.OrderInfo.IOrderDetail.RemoveCCInfo
        Throw New System.NotImplementedException(" RemoveCCInfo is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Sub RemoveDDInfo() Implements CALNENIX.API.OrderInfo.IOrderDetail.RemoveDDInfo
        Throw New System.NotImplementedException(" RemoveDDInfo is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Generated method stub to throw an exception if called
    ''' </summary>
    ''' <exception cref="System.NotImplementedException"></exception>
    Public Overridable Function OnAutoPayMethodCodeChange() As Boolean Implements CALNENIX.API.OrderInfo.IOrderDetail.OnAutoPayMethodCodeChange
        Throw New System.NotImplementedException(" OnAutoPayMethodCodeChange is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' Shared, so no instance or loaded row is needed. The result lists the properties of the API
    ''' type mapped to IOrderDetail, with the names set below placed first in the order they are
    ''' given.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As  _
           System.ComponentModel.PropertyDescriptorCollection
        Dim pdc As PropertyDescriptorCollection
        ' VB array bounds are the last index, not the count. str(187) holds 188 names, at indexes
        ' 0 to 187. To add a property, raise this bound and fill the new index; assigning past the
        ' bound throws IndexOutOfRangeException, and raising the bound without filling the slot
        ' leaves a Nothing entry in the sort list.
        Dim str(187) As String
        ' attributes(0) is a one-element array; its single slot receives the filter set just
        ' before the lookup.
        Dim attributes(0) As Attribute

        ' Create an array of property names so that the collection
        '  can be sorted.
        str(0) = "OrderNumber"
        ' Positions are column order, so OrderNumber and OrderLineNumber lead. Inserting a name in
        ' the middle shifts every later property one position further along. Each string must
        ' match a property name on the API type, because the sort places properties by name.
        str(1) = "OrderLineNumber"
        str(2) = "OrderDate"
        str(3) = "ProductId"
        str(4) = "OrganizationId"
        str(5) = "OrganizationUnitId"
        str(6) = "ParentProduct"
        str(7) = "ProductCode"
        str(8) = "Subsystem"
        str(9) = "ProductTypeCode"
        str(10) = "RelatedLineNumber"
        str(11) = "OriginalOrderLineNumber"
        str(12) = "LineLevel"
        str(13) = "InvoiceNumber"
        str(14) = "InvoiceDate"
        str(15) = "Batch"
        str(16) = "DueDate"
        str(17) = "PackageFlag"
        str(18) = "PackageProductId"
        str(19) = "PricingCurrencyCode"
        str(20) = "PriceBeginDate"
        str(21) = "LineStatusCode"
        str(22) = "LineStatusDate"
        str(23) = "LineStatusReasonCode"
        str(24) = "PayPriority"
        str(25) = "ShipMasterCustomerId"
        str(26) = "ShipSubCustomerId"
        str(27) = "ShipAddressId"
        str(28) = "ShipAddressTypeCode"
        str(29) = "AgencyReference"
        str(30) = "FulfillStatusCode"
        str(31) = "FulfillDate"
        str(32) = "RequestedQuantity"
        str(33) = "OrderQuantity"
        ' The Base and Actual amount pairs are listed as separate entries. Each half of a pair
        ' keeps its own position, so moving one does not move its partner.
        str(34) = "BaseUnitPrice"
        str(35) = "BaseUnitPriceTaxable"
        str(36) = "BaseUnitDiscount"
        str(37) = "BaseExtendedAmount"
        str(38) = "BaseAdjustment"
        str(39) = "TaxableFlag"
        str(40) = "BaseTaxAmount"
        str(41) = "ActualTaxAmount"
        str(42) = "TaxCategoryCode"
        str(43) = "VATCategoryCode"
        str(44) = "VATPct"
        str(45) = "ProductDiscountId"
        str(46) = "ShipViaCode"
        str(47) = "TrackingNumber"
        str(48) = "BaseShipAmount"
        str(49) = "ActualShipAmount"
        str(50) = "BaseTotalAmount"
        str(51) = "ActualTotalAmount"
        str(52) = "BaseCancellationAmount"
        str(53) = "Xrate"
        str(54) = "XrateDate"
        str(55) = "Comments"
        str(56) = "CommentsOnInvoiceFlag"
        str(57) = "Description"
        str(58) = "InitialBeginDate"
        str(59) = "CycleBeginDate"
        str(60) = "CycleEndDate"
        str(61) = "RenewalCreatedFlag"
        str(62) = "RenewalNoticeCount"
        str(63) = "ARAccount"
        str(64) = "PplAccount"
        str(65) = "StartIssue"
        str(66) = "EndIssue"
        str(67) = "StartSupplement"
        str(68) = "EndSupplement"
        str(69) = "BackIssuesFlag"
        str(70) = "RecognitionStatusCode"
        str(71) = "GraceDate"
        str(72) = "InvoiceMethodCode"
        str(73) = "InvoicePrintDate"
        str(74) = "InvoicePostedFlag"
        str(75) = "ManualDiscountFlag"
        str(76) = "ShippingProcessId"
        str(77) = "AlwaysRenewFlag"
        str(78) = "RMANumber"
        str(79) = "ShipDate"
        str(80) = "ProrateFlag"
        str(81) = "DuesScheduleId"
        str(82) = "Campaign"
        str(83) = "Fund"
        str(84) = "Appeal"
        str(85) = "SolicitorTeam"
        str(86) = "SolicitorMasterCustomer"
        str(87) = "SolicitorSubCustomer"
        str(88) = "AppealActivityCode"
        str(89) = "OriginalShipAddressId"
        str(90) = "OriginalShipAddressTypeCode"
        str(91) = "AllowPaymentFlag"
        str(92) = "ReturnedQuantity"
        str(93) = "RenewToCCFlag"
        str(94) = "ManualShipFlag"
        str(95) = "PayFrequencyCode"
        str(96) = "AutoPayMethodCode"
        str(97) = "AddedBy"
        str(98) = "AddedOn"
        str(99) = "ChangedBy"
        str(100) = "ChangedOn"
        ' ConcurrencyId sits among the audit columns AddedBy through ChangedOn. Its position only
        ' affects ordering, not how concurrency is handled.
        str(101) = "ConcurrencyId"
        str(102) = "LineTypeCode"
        str(103) = "RenewalDateNextOrder"
        str(104) = "RenewalDateThisOrder"
        str(105) = "OriginalOrderNumber"
        str(106) = "DeferredReceiptNumber"
        str(107) = "DeferredCCAuthorization"
        str(108) = "DeferredCCAuthExpDate"
        str(109) = "ConfirmationDate"
        str(110) = "RecurringCode"
        str(111) = "AttendanceFlag"
        str(112) = "GradeCode"
        str(113) = "ExamId"
        ' This entry only places the Password property in the column order; it does not add, hide
        ' or change the property.
        str(114) = "Password"
        str(115) = "RevenueDistributionBeginDate"
        str(116) = "AgencyUnitDiscount"
        str(117) = "BlockSalesTaxFlag"
        str(118) = "LineCompleteFlag"
        str(119) = "AdvertisingMediaCode"
        str(120) = "AdvertisingScheduleId"
        str(121) = "SalesCommissionPercent"
        str(122) = "CurrencyCode"
        str(123) = "BinLocation"
        str(124) = "AgencyDiscountPercent"
        str(125) = "BaseShipTaxAmount"
        str(126) = "ActualShipTaxAmount"
        str(127) = "ManualRateOverrideFlag"
        str(128) = "CouponCode"
        str(129) = "BaseCouponAmount"
        str(130) = "ActualCouponAmount"
        str(131) = "BaseSalesTaxAmount"
        str(132) = "ActualSalesTaxAmount"
        str(133) = "BaseVatTaxAmount"
        str(134) = "ActualVatTaxAmount"
        str(135) = "BaseSpaceCreditAmount"
        str(136) = "ActualSpaceCreditAmount"
        str(137) = "BaseTradeForServiceAmount"
        str(138) = "ActualTradeForServiceAmount"
        str(139) = "AccountBeginDate"
        str(140) = "RateStructure"
        str(141) = "RateCode"
        str(142) = "MarketCode"
        str(143) = "ListCode"
        str(144) = "KeyCode"
        str(145) = "WarehouseId"
        str(146) = "ShippingVatCategoryCode"
        str(147) = "ShippingVatPercentage"
        str(148) = "TransferFromOrderLineNumber"
        str(149) = "TransferFromOrder"
        str(150) = "TransferToOrder"
        str(151) = "TransferToOrderLineNumber"
        str(152) = "ActualUnitPrice"
        str(153) = "ActualUnitPriceTaxable"
        str(154) = "ActualUnitDiscount"
        str(155) = "ActualExtendedAmount"
        str(156) = "ActualAdjustment"
        str(157) = "ActualCancellationAmount"
        str(158) = "ActualAgencyUnitDiscount"
        str(159) = "ManualAgencyDiscountFlag"
        str(160) = "CourseCode"
        str(161) = "ExamCode"
        str(162) = "TransferDate"
        str(163) = "TranscriptCreatedFlag"
        str(164) = "DuesScheduleBasisFrom"
        str(165) = "ConsolidatedAssociateClassAutoCreatedFlag"
        str(166) = "ShipSalesTerritory"
        str(167) = "ManualSalesCommissionFlag"
        str(168) = "ManualAgencyCommissionFlag"
        str(169) = "AgencyCommissionPercent"
        str(170) = "IssuesArchivedFlag"
        str(171) = "MeetingRoomScheduleMasterId"
        str(172) = "ManualWarehouseFlag"
        str(173) = "EmailNotificationForDigitalSubscriptionFlag"
        str(174) = "TransferPrintDigitalCode"
        str(175) = "RequiresDiscountCalculation"
        str(176) = "ManualDiscountOverrideFlag"
        str(177) = "QualifiedForFreeShipping"
        str(178) = "FreeShippingId"
        str(179) = "BaseCalculatedShipAmount"
        str(180) = "ActualCalculatedShipAmount"
        str(181) = "BaseFreeShipAmount"
        str(182) = "ActualFreeShipAmount"
        str(183) = "BaseShipSurchargeAmount"
        str(184) = "ActualShipSurchargeAmount"
        str(185) = "PendingPaymentJobId"
        str(186) = "PendingPaymentJobCount"
        ' 187 is the last index and equals the array bound, giving 188 names in all. Any new name
        ' belongs after this one, with the bound raised to match.
        str(187) = "AuthorizationRecyclingEndDate"

        ' BindableAttribute(True) is the only attribute handed to the lookup below, as its filter
        ' argument. Changing or adding attributes here changes the argument passed to the cache.
        attributes(0) = New BindableAttribute(True)

        'Use the cache so we only do the build once, then any subsequent
        ' calls to PropertyDescriptors are very quick since we just retreive 
        ' the PDC from the cache. 
        pdc = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderDetail)), attributes)
        ' Sort returns a new collection ordered by the names in str, followed by the remaining
        ' properties in alphabetical order. The collection from the cache is not reordered, so the
        ' cached lookup is reused while the sort itself runs again on every call.
        Return pdc.Sort(str)
    End Function


End Class
End Namespace
