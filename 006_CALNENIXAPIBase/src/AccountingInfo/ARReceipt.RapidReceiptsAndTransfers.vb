' Builds and adjusts accounts-receivable receipts. It copies card billing descriptors from receipt
' details, parses swiped card track data into card number, cardholder name, expiry and
' point-of-sale settings, spreads available payment across receipt lines, fills a receipt from an
' order's or an invoice's payable lines, and schedules receipt transfers between orders. Track
' parsing runs GetTestTrackData before splitting and then SetCardPresentProperties, whose
' merchant-level parameters can replace the entry mode chosen during parsing. Amount allocation
' goes through SetReceiptAmount, which updates a detail's receipt and balance amounts and returns
' the payment left, so callers chain it with a running remainder. Every transfer overload builds a
' request with CommandForReceiptTransfer, runs it with ExecuteReceiptTransfer, and reads
' currencies and the amount from the receipt's Xfer properties, so those must be set first.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports CALNENIX.API.Core
Imports CALNENIX.API.Invoicing
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.Client.Implementation
Imports Milerel.DataServices.Common
Imports CALNENIX.API.OrderInfo

Namespace AccountingInfo
  Partial Public Class ARReceipt
    Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region "Fields"
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Reviews credit card transaction in the receipt's transactions and determines from one of
    ''' the transactions which credit card billing description should be applied to this receipt.
    ''' This is used for when a credit card transaction has been reviewed for fraud and the CC Billing
    ''' description has been changed by customer service.
    ''' </summary>
    ''' <remarks></remarks>

    Public Overrides Sub FillCCBillingDescription()
      ' Looks up the receipt type for the current organization, unit and receipt type code to
      ' learn which payment handler processes this receipt.
      Dim oHandlerInfo As IARReceiptType = CachedApplicationData.ApplicationDataCache.ARReceiptType(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.ReceiptTypeCodeString)

      'This should only be done if the billing description is available.  Currently, only VANTIV has these values at the 
      'detail level.
      If oHandlerInfo.PaymentHandlerString <> "VANTIV" Then
        Return
      End If
      ' Scanning stops at the first qualifying detail, so later details never override it; when no
      ' detail qualifies, the header's billing fields keep their earlier values.
      For Each creditDetail As IReceiptDetail In Me.ReceiptDetails
        With creditDetail
          If .ReceiptAmount > 0 Then
            'For now, this will fill in the billing description using the first line item that has a payment greater > 0
            'and has a billing description.  This should probably filter down to just the selected credit card if there 
            'is more than one.
            If Not String.IsNullOrEmpty(.CCBillingDescription) Then
              ' All four descriptors come from the same detail, so phone, URL and city stay
              ' consistent with the description even when they are empty on that detail.
              Me.CCBillingDescription = .CCBillingDescription
              Me.CCPhoneBillingDescription = .CCPhoneBillingDescription
              Me.CCURLBillingDescription = .CCURLBillingDescription
              Me.CCCityBillingDescription = .CCCityBillingDescription
              Exit For

            End If
          End If
        End With


      Next
    End Sub
    ''' <summary>
    ''' To Apply the FND Transaction amount if the amount is zero for MCC Behavior. 
    ''' </summary>
    ''' <param name="remdecPaymentAvailable">decimal value from PaymentAvailable.</param>
    ''' <param name="boolZeroBalance">Flag For Zerobalance.</param>
    ''' <returns>Remaining Decimal Value.</returns>
    ''' <remarks>Only For MCC Behavior.</remarks>
    Private Function ApplyFNDCashAmount(ByRef remdecPaymentAvailable As Decimal, boolZeroBalance As Boolean) As Decimal
      Dim oTransaction As ARTransaction = Nothing
      Dim oOBV As IOrderBalanceView = Nothing
      ' The first eligible line receives all of the remaining payment, because the amount to set
      ' equals the amount available, so SetReceiptAmount returns zero and the loop ends. Example:
      ' with 75 available, the first open FND cash line has its ReceiptAmount raised by 75,
      ' leaving 0.
      For Each receiptd As IReceiptDetail In Me.ReceiptDetails
        Dim FilterProperty As Collections.Specialized.ListDictionary
        FilterProperty = New Specialized.ListDictionary()
        FilterProperty.Add("OrderNumber", receiptd.OrderNumber)
        FilterProperty.Add("OrderLineNumber", receiptd.OrderLineNumber)
        ' A line is considered only when exactly one balance record matches its order and line;
        ' zero or several matches reset oOBV to Nothing and the line is skipped.
        Dim oOrderList = Me.OrderBalanceListForOrderLine(receiptd.OrderNumber, receiptd.OrderLineNumber)
        If oOrderList.Count = 1 Then
          oOBV = oOrderList(0)
        Else
          oOBV = Nothing
        End If
        If oOBV IsNot Nothing AndAlso StringsEqual(oOBV.Subsystem, "FND") Then

          ' The transaction is matched on order number and line number through the filter built
          ' above; without a match the line gets nothing.
          oTransaction = Transactions.FindObject(FilterProperty)

          ' With boolZeroBalance the line must also have a base total of zero; otherwise any
          ' cash-product line whose status is not C qualifies.
          If boolZeroBalance Then
            If oTransaction IsNot Nothing AndAlso oOBV.LineStatusCodeString <> "C" AndAlso StringsEqual(oTransaction.ProductInfo.ProductTypeCodeString, "CASH") AndAlso oOBV.BaseTotalAmount = 0 Then
              remdecPaymentAvailable = SetReceiptAmount(receiptd, remdecPaymentAvailable, remdecPaymentAvailable)
            End If
          Else
            If oTransaction IsNot Nothing AndAlso oOBV.LineStatusCodeString <> "C" AndAlso StringsEqual(oTransaction.ProductInfo.ProductTypeCodeString, "CASH") Then
              remdecPaymentAvailable = SetReceiptAmount(receiptd, remdecPaymentAvailable, remdecPaymentAvailable)
            End If
          End If

        End If


        ' If the caller passes zero or less, SetReceiptAmount leaves the first detail untouched
        ' and the loop ends after it.
        If remdecPaymentAvailable <= 0 Then
          Exit For
        End If

      Next
      ' The remainder is both written back through the ByRef parameter and returned.
      Return remdecPaymentAvailable
    End Function

#Region "Credit Card Processing"
    ''' <summary>
    ''' Parses swiped magnetic-stripe data. Track 1 fields are separated by '^' (account number,
    ''' 'LAST/FIRST' name, then expiry as YYMM), and track 2 fields by '=' (account number, then
    ''' YYMM). Input without either separator, or track 1 with fewer than three fields, is returned
    ''' unchanged as the card number, and no POS properties are set.
    ''' </summary>
    Public Overrides Function GetCardNumberFromTrackData(ByVal TrackData As String) As String
      Dim ccNum As String = TrackData
      Dim expDate As String = String.Empty
      If Not String.IsNullOrEmpty(TrackData) Then
        ' Substitution runs before parsing, so on a test payment server both the returned card
        ' number and the stored track data are the substituted ones.
        TrackData = GetTestTrackData(TrackData)

        If TrackData.Contains("^"c) Then
          Dim parts As String() = TrackData.Split("^"c)
          If parts.Length > 2 Then
            ' Keeps digits only, so a leading format code such as '%B' is dropped.
            ccNum = Regex.Replace(parts(0), "[^\d]", String.Empty)

            If parts(1).Contains("/"c) Then
              Dim nameParts As String() = parts(1).Split("/"c)
              ' The name is rebuilt as first then last, so 'LAST/FIRST' becomes 'FIRST LAST'; if
              ' either half is blank, CCName keeps its earlier value.
              If nameParts.Length > 1 AndAlso (Not String.IsNullOrEmpty(nameParts(0).Trim())) AndAlso (Not String.IsNullOrEmpty(nameParts(1).Trim())) Then
                Me.CCName = String.Format("{0} {1}", nameParts(1).Trim, nameParts(0).Trim())
              End If
            End If
            ' The first four characters of the third field are taken as the YYMM expiry.
            expDate = parts(2).Substring(0, 4)
            Me.POSTrackData = TrackData
            ' A track 1 string that also holds a '=' carries both tracks, hence 'completeread'.
            If (TrackData.Contains("="c)) Then
              Me.POSEntryMode = "completeread"
            Else
              Me.POSEntryMode = "track1"
            End If

          End If

        ElseIf TrackData.Contains("="c)
          Dim parts As String() = TrackData.Split("="c)
          If parts.Length > 1 Then
            ccNum = Regex.Replace(parts(0), "[^\d]", String.Empty)
            expDate = parts(1).Substring(0, 4)

          End If
          Me.POSTrackData = TrackData
          ' Track-2-only data has no name field, so CCName is not touched on this path.
          Me.POSEntryMode = "track2"
        End If

        If Not String.IsNullOrEmpty(expDate)
          ' Reorders YYMM into '01-MM-YY' so the parse yields the first day of the expiry month;
          ' digits 'aabb' become '01-bb-aa'.
          Dim strDate As String = [String].Format("01-{0}-{1}", expDate.Substring(2, 2), expDate.Substring(0, 2))
          Dim formats = {"dd-MM-yy"}
          ' When parsing fails, TryParseExact writes DateTime.MinValue into CCExpirationDate.
          DateTime.TryParseExact(strDate, formats, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Me.CCExpirationDate)
          ' Card-present settings are applied only when an expiry was found, and they may replace
          ' the POSEntryMode chosen above.
          Me.SetCardPresentProperties()
        End If
      End If

      Return ccNum
    End Function

    ''' <summary>
    ''' Acts only when the data has a track separator, batch detail exists, and the handler's
    ''' 'PAYMENT HANDLER SERVER' parameter equals 'TEST'; otherwise the input comes back unchanged.
    ''' </summary>
    Private Function GetTestTrackData(ByVal ProductionTrackData As String) As String
      Dim ccTrack1 As String = ProductionTrackData
      If Not String.IsNullOrEmpty(ProductionTrackData) Then

        If (ProductionTrackData.Contains("^"c) OrElse ProductionTrackData.Contains("="c)) AndAlso Me.BatchDetailInfo IsNot Nothing Then
          Dim serverType As String = [Global].InterfaceParameters.GetParamValue(Me.BatchDetailInfo.PaymentHandlerString, "PAYMENT HANDLER SERVER")

          If Not String.IsNullOrEmpty(serverType) AndAlso serverType = "TEST" Then
            Dim parts As String() = Nothing

            ' '^' is checked first, so combined track 1 and track 2 data is split as track 1.
            If ProductionTrackData.Contains("^"c) Then
              parts = ProductionTrackData.Split("^"c)
            ElseIf ProductionTrackData.Contains("="c) Then
              parts = ProductionTrackData.Split("="c)
            End If

            If parts IsNot Nothing AndAlso parts.Length > 0 Then
              Dim ccNum As String = Regex.Replace(parts(0), "[^\d]", String.Empty)

              If Not String.IsNullOrEmpty(ccNum) Then
                ' The substitute number is picked by the first digit alone, and numbers starting
                ' with any other digit are left unchanged. Replace swaps every occurrence of the
                ' digit string, so the same account number in a track 2 part of the string is
                ' swapped too.
                Dim ccType = ccNum.Substring(0, 1)
                If ccType = "2"c Then
                  ccTrack1 = ProductionTrackData.Replace(ccNum, "2223000048400011")
                ElseIf ccType = "3"c Then
                  ccTrack1 = ProductionTrackData.Replace(ccNum, "371449635398431")
                ElseIf ccType = "4"c Then
                  ccTrack1 = ProductionTrackData.Replace(ccNum, "4111111111111111")
                ElseIf ccType = "5"c Then
                  ccTrack1 = ProductionTrackData.Replace(ccNum, "5555555555554444")
                ElseIf ccType = "6"c Then
                  ccTrack1 = ProductionTrackData.Replace(ccNum, "6011000000000004")
                End If
              End If
            End If

          End If
        End If
      End If

      Return ccTrack1
    End Function

    ''' <summary>
    ''' Clears POSTrackData unless the merchant's 'POINT OF SALE ENABLED' parameter is 'Y'. Without
    ''' batch detail the flag stays False, so the data is cleared.
    ''' </summary>
    Private Sub CheckPOSData()
      Dim deviceEnabled As Boolean
      If Me.BatchDetailInfo IsNot Nothing Then
        Dim enableValue As String
        enableValue = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POINT OF SALE ENABLED")
        deviceEnabled = Not String.IsNullOrEmpty(enableValue) AndAlso StringsEqual(enableValue, "Y", True)
      End If

      If Not deviceEnabled Then
        Me.POSTrackData = String.Empty
      End If
    End Sub

    ''' <summary>
    ''' Sets card-present defaults ('magstripe', 'nopin', and a terminal ID from the machine name
    ''' hash), then lets merchant-level interface parameters for the batch's payment handler and
    ''' merchant replace them. Without batch detail only the defaults apply and POSIsKiosk is not
    ''' touched.
    ''' </summary>
    Private Sub SetCardPresentProperties()

      Me.POSCapability = "magstripe"
      Me.POSCardholderID = "nopin"
      ' Abs drops the sign of the hash, giving a per-machine default that is replaced whenever a
      ' terminal ID or device value is configured.
      Me.POSTerminalID = Math.Abs(System.Environment.MachineName.GetHashCode())

      If Me.BatchDetailInfo IsNot Nothing Then

        Dim value As String

        ''dependent on merchant setting
        value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS CAPABILITY")
        If Not String.IsNullOrEmpty(value) Then
          Me.POSCapability = value
        End If

        ''dependent on source of the transaction.
        value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS ENTRY MODE")
        ' An empty setting keeps the entry mode set by GetCardNumberFromTrackData.
        If Not String.IsNullOrEmpty(value) Then
          Me.POSEntryMode = value
        End If

        'dependent on merchant setting
        value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS IS KIOSK")
        ' Only 'Y' in either letter case turns the kiosk flag on; an empty or any other value
        ' turns it off.
        Me.POSIsKiosk = (Not String.IsNullOrEmpty(value)) AndAlso value.ToUpper = "Y"

        ''dependent on merchant setting
        value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS TERMINAL ID")
        ' 'POS DEVICE VALUE' is the fallback when no terminal ID is configured.
        If String.IsNullOrEmpty(value) Then
          value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS DEVICE VALUE")
        End If
        If Not String.IsNullOrEmpty(value) Then
          Me.POSTerminalID = value
        End If

        'dependent on merchant setting
        value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS CARDHOLDER ID")
        ' 'POS DEVICE VERSION' is the fallback for the cardholder ID.
        If String.IsNullOrEmpty(value) Then
          value = [Global].InterfaceParameters.GetParamDetailValue(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, "POS DEVICE VERSION")
        End If
        If Not String.IsNullOrEmpty(value) Then
          Me.POSCardholderID = value
        End If

      End If
    End Sub

#End Region

#End Region

#Region "Private Methods"

    Private Property WriteOffExists() As Boolean
      Get
        Return _WriteOffExists
      End Get
      Set(ByVal value As Boolean)
        _WriteOffExists = value
      End Set
    End Property

    ''' <summary>
    ''' Adds AmountToSet to the detail's ReceiptAmount, capped at PaymentAvailaible, recomputes
    ''' BalanceAmount as billed minus received, and returns the payment left. Example: with 100
    ''' available, an amount of 30, a receipt of 10 and 50 billed, the receipt becomes 40, the
    ''' balance 10, and 70 is returned. An amount of 150 instead adds only 100 and returns 0.
    ''' </summary>
    Private Function SetReceiptAmount(ByVal oReceiptDetail As IReceiptDetail, ByVal PaymentAvailaible As Decimal, AmountToSet As Decimal, Optional ByVal IsReceiptReversal As Boolean = False) As Decimal
      Dim ReturnValue As Decimal
      ReturnValue = PaymentAvailaible
      ' Zero amounts, and negative ones unless flagged as a reversal, leave the detail alone and
      ' return the available amount unchanged.
      If AmountToSet > 0 OrElse (IsReceiptReversal = True AndAlso AmountToSet < 0) Then
        With oReceiptDetail
          Dim strReceiptAmount As Decimal
          ' A reversal lands here while payment is still available. An amount of -20 with 100
          ' available lowers the receipt by 20 and returns 120, so the reversed money becomes
          ' available again. With nothing available, a negative amount matches neither branch and
          ' is ignored.
          If AmountToSet <= PaymentAvailaible AndAlso PaymentAvailaible > 0 Then
            strReceiptAmount = .ReceiptAmount
            .ReceiptAmount += AmountToSet
            .BalanceAmount = .BilledAmount - .ReceiptAmount
            ReturnValue = PaymentAvailaible - (.ReceiptAmount - strReceiptAmount)
          ElseIf AmountToSet > PaymentAvailaible AndAlso AmountToSet > 0 Then
            .ReceiptAmount += PaymentAvailaible
            .BalanceAmount = .BilledAmount - .ReceiptAmount
            ReturnValue = Decimal.Zero
          End If
        End With
      End If
      Return ReturnValue
    End Function

#End Region

#Region "Not OrderBalanceView methods"

    ''' <summary>
    ''' Reverses a write-off on a receipt detail by applying the negated write-off amount through
    ''' SetReceiptAmount in reversal mode, so the detail's receipt drops and the available payment
    ''' grows. LineNumber indexes the write-off list directly. With no list or an empty list, the
    ''' available amount is returned untouched.
    ''' </summary>
    Private Function AllocateWriteOffAmountsToReverse(oReceiptDetail As IReceiptDetail, decPaymentAvailable As Decimal, LineNumber As Integer, ReceiptCurrencyCode As String) As Decimal
      Dim DRRecord As DataRow
      DRRecord = Nothing
      If _WriteOffForOrderList Is Nothing OrElse _WriteOffForOrderList.Count <= 0 Then
        'No write off record for reversal So do nothing
      Else
        DRRecord = CType(_WriteOffForOrderList(LineNumber), DataRow)
        If DRRecord IsNot Nothing Then
          ' When the receipt currency matches this receipt's CurrencyCode, the actual write-off
          ' amount is used; otherwise the base-currency amount is used. Example: an
          ' ActualWriteOffAmount of 5 becomes -5, lowering ReceiptAmount by 5 and raising the
          ' returned amount by 5 when payment is available.
          If ReceiptCurrencyCode = Me.CurrencyCode Then
            decPaymentAvailable = SetReceiptAmount(oReceiptDetail, decPaymentAvailable, CType(DRRecord("ActualWriteOffAmount") * -1, Decimal), True)
          Else
            decPaymentAvailable = SetReceiptAmount(oReceiptDetail, decPaymentAvailable, CType(DRRecord("BaseWriteOffAmount") * -1, Decimal), True)
          End If
        End If
      End If
      Return decPaymentAvailable
    End Function

#End Region

#Region "Create Receipts Based on IOrderBalanceView"

    ''' <summary>
    ''' Rapid Receipting
    ''' Searchs order details based on OrderBalanceView_api
    ''' </summary>
    ''' <param name="OrderNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateRapidReceiptForOrder(ByVal OrderNumber As String) As Boolean
      Dim oOrder As IOrderMasters = Nothing
      Dim oOBVList As IOrderBalanceViewList = Nothing
      Dim oOBV As IOrderBalanceView = Nothing
      Dim oDetail As IOrderDetail
      Dim defaultCurrencyCode As String

      ' Any validation issue, including ones already on the receipt before this call, makes the
      ' method return False before anything is loaded.
      InvalidOrderNumberIssue.Assert(OrderNumber, Me)
      If Me.ValidationIssues.Count > 0 Then
        Return False
      End If
      ' Existing transactions are cleared so the receipt is rebuilt from this order only.
      If Me.Transactions.Count > 0 Then
        Me.Transactions.ClearAll()
      End If
      With Me.Transactions
        ' The order master is read to copy its PO number into an empty POReference and to serve as
        ' a fallback source of lines.
        oOrder = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
        oOrder.Fill(OrderNumber)
        If oOrder.Count > 0 Then
          If oOrder(0).PONumber.Length > 0 Then
            If POReference.Length = 0 Then
              POReference = oOrder(0).PONumber
            End If
          End If
        End If

        ' Only lines flagged as payable are loaded, ordered by pay priority and then line number,
        ' which is also the order in which lines are added to the receipt.
        oOBVList = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
        With oOBVList
          .Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
          .Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
          .Filter.Add("OrderNumber", OrderNumber)
          .Filter.Add("AllowPaymentFlag", "Y")
          .SortProperties.Add("PayPriority", SortDirection.AscendingOrder)
          .SortProperties.Add("OrderLineNumber", SortDirection.AscendingOrder)
          .Fill()
        End With
        ' Missing balance lines raise the 'not currently open' issue, but the method continues
        ' with the order master's own details when that order exists.
        If oOBVList Is Nothing OrElse oOBVList.Count = 0 Then
          OrderIsNotCurrentlyOpen.Assert(oOBVList.Count = 0, Me)
          OrderIsNotCurrentlyOpen.Assert(False, Me)
          ' If, for some reason, there are no OrderBalanceView records for the order, look for the OrderMaster
          If oOrder.Count = 0 Then
            Return False
          End If
        End If

        ' CurrencyCode is blanked so DefaultReceiptCurrencyCode can set it from the first line;
        ' the previous code is restored only if that leaves it empty.
        defaultCurrencyCode = Me.CurrencyCode
        Me.CurrencyCode = ""
        If oOBVList.Count > 0 Then

          Me.DefaultReceiptCurrencyCode(oOBVList.Item(0).CurrencyCodeString)

          If Me.CurrencyCode.Length = 0 Then
            Me.CurrencyCode = defaultCurrencyCode
          End If

          ' A fresh details collection replaces any previous lines on the receipt.
          _IReceiptDetails = New ReceiptDetails(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)

          For Each oOBV In oOBVList
            ' Lines of type 'PK' are never added.
            If oOBV.LineTypeCodeString <> "PK" Then
              AddOrderLineToPayWithReceipt_OB(oOBV)
            End If
          Next
          ' Both the payer and the customer come from the first balance line's bill-to customer.
          Me.BillMasterCustomerId = oOBVList(0).BillMasterCustomerId
          Me.BillSubCustomerId = oOBVList(0).BillSubCustomerId

          Me.MasterCustomerId = oOBVList(0).BillMasterCustomerId
          Me.SubCustomerId = oOBVList(0).BillSubCustomerId

        Else
          ' Reaching this branch means the order master was found, because an order with neither
          ' balance lines nor a master has already returned False.
          If oOrder.Count > 0 Then

            DefaultReceiptCurrencyCode(oOrder.Item(0).CurrencyCodeString)

            If Me.CurrencyCode.Length = 0 Then
              Me.CurrencyCode = defaultCurrencyCode
            End If

            For Each oDetail In oOrder.Item(0).Details
              If oDetail.LineTypeCodeString <> "PK" Then
                AddOrderLineToPayWithReceipt(oDetail)
              End If
            Next
            Me.BillMasterCustomerId = oOrder.Item(0).BillMasterCustomerId
            Me.BillSubCustomerId = oOrder.Item(0).BillSubCustomerId
            ' The ship-to customer is used only when no customer is set yet.
            If Me.MasterCustomerId = "" Then
              Me.MasterCustomerId = oOrder.Item(0).ShipMasterCustomerId
              Me.SubCustomerId = oOrder.Item(0).ShipSubCustomerId
            End If
          End If
        End If

        ' Set the ActualAmount equals to sum of receipt details
        Me.ActualAmount = Common.Currency.Round(Me.ReceiptDetails.TotalBilledAmount, Me.CurrencyCode)
        ' set Unapplied amount to totalbilled amount - deposit amount
        Me.UnappliedAmount = Common.Currency.Round(Me.ReceiptDetails.TotalBilledAmount - Me.ActualDepositAmount, Me.CurrencyCode)
        ' The amount is clamped at zero: 120 billed with a deposit of 150 gives -30, which is
        ' stored as 0.
        If Me.UnappliedAmount < Decimal.Zero Then
          Me.UnappliedAmount = Decimal.Zero
        End If

        ' Set MasterCustomerId to readonly to avoid the default the EstimatedPayoutDate
        MyBase.[ReadOnly]("BillMasterCustomerId") = True
        MyBase.[ReadOnly]("BillSubCustomerId") = True
      End With

      Return True
    End Function

    ''' <summary>
    ''' Follows the same flow as CreateRapidReceiptForOrder but selects payable lines by invoice, so
    ''' they may span several orders; lines are ordered by order number, pay priority and line
    ''' number. It has no order-master fallback, so an invoice with no payable lines returns False.
    ''' </summary>
    Public Overrides Function CreateRapidReceiptForInvoice(ByVal InvoiceNumber As String) As Boolean
      Dim oOBV As IOrderBalanceView
      Dim oOBVList As IOrderBalanceViewList
      Dim oOrder As IOrderMasters = Nothing

      InvalidInvoiceNumberIssue.Assert(InvoiceNumber, Me)

      If Me.ValidationIssues.Count > 0 Then
        Return False
      End If

      If Me.Transactions.Count > 0 Then
        Me.Transactions.ClearAll()
      End If
      With Me.Transactions
        oOBVList = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)

        With oOBVList
          .Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
          .Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
          .Filter.Add("InvoiceNumber", InvoiceNumber)
          .Filter.Add("AllowPaymentFlag", "Y")
          .SortProperties.Add("OrderNumber", SortDirection.AscendingOrder)
          .SortProperties.Add("PayPriority", SortDirection.AscendingOrder)
          .SortProperties.Add("OrderLineNumber", SortDirection.AscendingOrder)
          .Fill()
        End With

        If oOBVList Is Nothing OrElse oOBVList.Count = 0 Then
          OrderIsNotCurrentlyOpen.Assert(oOBVList.Count = 0, Me)
          OrderIsNotCurrentlyOpen.Assert(False, Me)
          Return False

        End If

        ' oOrder is still Nothing here, so the lookup runs whenever POReference is empty and uses
        ' the first line's order.
        If Me.POReference.Length = 0 AndAlso oOrder Is Nothing Then
          oOrder = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
          oOrder.Fill(oOBVList.Item(0).OrderNumber)
          If oOrder.Count > 0 Then
            If oOrder(0).PONumber.Length > 0 Then
              If Me.POReference.Length = 0 Then
                Me.POReference = oOrder(0).PONumber
              End If
            End If
          End If
        End If

        ' The currency comes from the first line only, with no fallback to the previous code.
        Me.CurrencyCode = ""
        Me.DefaultReceiptCurrencyCode(oOBVList.Item(0).CurrencyCodeString)

        _IReceiptDetails = New ReceiptDetails(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)

        For Each oOBV In oOBVList
          If oOBV.LineTypeCodeString <> "PK" Then
            AddOrderLineToPayWithReceipt_OB(oOBV)
          End If
        Next
        Me.BillMasterCustomerId = oOBVList(0).BillMasterCustomerId
        Me.BillSubCustomerId = oOBVList(0).BillSubCustomerId

        Me.MasterCustomerId = oOBVList(0).BillMasterCustomerId
        Me.SubCustomerId = oOBVList(0).BillSubCustomerId

        ' Set the ActualAmount equals to sum of receipt details
        Me.ActualAmount = Common.Currency.Round(Me.ReceiptDetails.TotalBilledAmount, Me.CurrencyCode)
        ' set Unapplied amount to totalbilled amount - deposit amount
        Me.UnappliedAmount = Common.Currency.Round(Me.ReceiptDetails.TotalBilledAmount - Me.ActualDepositAmount, Me.CurrencyCode)
        If Me.UnappliedAmount < Decimal.Zero Then
          Me.UnappliedAmount = Decimal.Zero
        End If
      End With

      Return True
    End Function

#End Region

#Region "Receipt Transfer"


    ''' <summary>
    ''' Create a receipt transfer transaction and schedules it for processing.
    ''' This method assumed a separate receipt has already been created where
    ''' the PaymentMedium is 'ORDER' and the receipt text contains the
    ''' order no/order line for the order being paid.
    ''' </summary>
    ''' <param name="FromOrderNumber"></param>
    ''' <param name="ToOrderNumber"></param>
    ''' <returns>
    ''' Returns True if the transfer process has been scheduled (not necessarily 
    ''' successful transfer of receipt amount), False if processing could not be scheduled.
    ''' </returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateReceiptTransferOrderToOrder(ByVal FromOrderNumber As String,
                                                                ByVal ToOrderNumber As String) As Boolean
      ' Line numbers of 0 make this an order-level transfer. 'null' and 0 fill the payor arguments
      ' that the change-payor methods fill with a real payor, and True is passed where the
      ' UseAdjustmentBatch overload passes its flag.
      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, 0, _
                                                                             Me.XferFromOrderCurrencyCode, ToOrderNumber, 0, _
                                                                             Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt, "null", 0, True)

      ' A Nothing request means the transfer could not be built, so False is returned and nothing
      ' is executed.
      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If

      Return False
    End Function

    Public Overrides Function CreateReceiptTransferLineLevel(FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer, Optional ByVal Amount As Decimal = 0) As Boolean
      ' A positive Amount overwrites XferFromTransferAmt and stays on the receipt for later calls;
      ' zero or a negative value keeps the amount already set.
      If Amount > 0 Then
        Me.XferFromTransferAmt = Amount
      End If
      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, FromOrderLineNumber, _
                                                                             Me.XferFromOrderCurrencyCode, ToOrderNumber, ToOrderLineNumber, _
                                                                             Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt, "null", 0, True)

      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If

      Return False
    End Function

    ''' <summary>
    ''' Works like the other line-level overload, except the caller chooses UseAdjustmentBatch
    ''' instead of it being fixed at True.
    ''' </summary>
    Public Overrides Function CreateReceiptTransferLineLevel(ByVal FromOrderNumber As String, ByVal FromOrderLineNumber As Integer, ByVal ToOrderNumber As String, ByVal ToOrderLineNumber As Integer, ByVal UseAdjustmentBatch As Boolean, Optional ByVal Amount As Decimal = 0) As Boolean
      If Amount > 0 Then
        Me.XferFromTransferAmt = Amount
      End If
      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, FromOrderLineNumber, _
      Me.XferFromOrderCurrencyCode, ToOrderNumber, ToOrderLineNumber, _
      Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt, "null", 0, UseAdjustmentBatch)

      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If

      Return False
    End Function

    Public Overrides Function CreateLineReceiptTransferChangePayor(ByVal PayorMasterCustomer As String, ByVal PayorSubCustomer As Integer,
                                                                   ByVal FromOrderNumber As String,
                                                                   ByVal FromOrderLineNumber As Integer, ByVal ToOrderNumber As String,
                                                                   ByVal ToOrderLineNumber As Integer) As Boolean


      ' A line-level transfer that also names the payor; the amount comes only from
      ' XferFromTransferAmt.
      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, FromOrderLineNumber,
                                                                             Me.XferFromOrderCurrencyCode, ToOrderNumber, ToOrderLineNumber,
                                                                             Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt, PayorMasterCustomer, PayorSubCustomer, True)

      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If


      Return False
    End Function

    ''' <summary>
    ''' Creates and schedules a receipt transfer for processing.  This method demands that a Payor be defined
    ''' </summary>
    ''' <param name="PayorMasterCustomer">The Master Customer for the Payor.</param>
    ''' <param name="PayorSubCustomer">The Sub Customer for the Payor.</param>
    ''' <param name="FromOrderNumber">The non-cancelled order from which the receipt will be transferred.</param>
    ''' <param name="ToOrderNumber">The non-cancelled order to which the receipt will be transferred.</param>
    ''' <returns>
    ''' Returns True if the transfer process has been scheduled (not necessarily 
    ''' successful transfer of receipt amount), False if processing could not be scheduled.
    ''' </returns>
    ''' <remarks></remarks>
    ''' Note: The Receipt Header MUST have a valid Payor defined for this to work.
    Public Overrides Function CreateReceiptTransferChangePayor(ByVal PayorMasterCustomer As String, ByVal PayorSubCustomer As Integer,
                                                               ByVal FromOrderNumber As String, ByVal ToOrderNumber As String) As Boolean

      ' The order-level counterpart, with both line numbers set to 0.
      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, 0, _
                                                                             Me.XferFromOrderCurrencyCode, ToOrderNumber, 0, _
                                                                             Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt,
                                                                             PayorMasterCustomer, PayorSubCustomer, True)

      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If


      Return False
    End Function

    ''' <summary>
    ''' Create a receipt transfer transaction and schedules it for processing.
    ''' This method assumed a separate receipt has already been created where
    ''' the PaymentMedium is 'ORDER' and the receipt text contains the
    ''' order no/order line for the order being paid.
    ''' </summary>
    ''' <param name="FromOrderNumber"></param>
    ''' <param name="FromOrderLineNumber"></param>
    ''' <returns>
    ''' Returns True if the transfer process has been scheduled (not necessarily 
    ''' successful transfer of receipt amount), False if processing could not be scheduled.
    ''' </returns>
    ''' <remarks></remarks>
    Public Overrides Function CreateReceiptTransferUnappliedReceipt(ByVal FromOrderNumber As String, Optional ByVal FromOrderLineNumber As Integer = 0) As Boolean
      ' Draws the next value of the 'far_txn' 'order_no' counter as a new target order number, so
      ' each call consumes a number even when no request is built.
      Dim ToOrderNumber As String = [Global].App.NextNumber("far_txn", "order_no").ToString()
      ' Pads to 10 characters and forces the first to '0': 12345 becomes '0000012345', a 10-digit
      ' value such as '1000000005' becomes '0000000005', and longer values keep their length with
      ' their first digit replaced.
      ToOrderNumber = "0" & (ToOrderNumber.PadLeft(10, "0"c)).Remove(0, 1)
      Dim ToOrderLineNumber As Integer = 0

      Dim request As CALNENIX.DataAccess.RequestSet = CommandForReceiptTransfer("ORDER", FromOrderNumber, FromOrderLineNumber, _
                                                                             Me.XferFromOrderCurrencyCode, ToOrderNumber, ToOrderLineNumber, _
                                                                             Me.XferToOrderCurrencyCode, Me.XferFromTransferAmt, "null", 0, True)
      If request IsNot Nothing Then
        Return Me.ExecuteReceiptTransfer(request)
      End If

      Return False
    End Function

#End Region

  End Class
End Namespace
