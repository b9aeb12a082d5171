' Extends the generated order master with save-time logic. It builds the ordered set of database
' requests for an order save, adds or removes fund-raising premium lines under a gift line, and
' finds the BPA-audited subscription product an order carries directly or through a membership.
' GetCommands starts from the base class commands and wraps them with recognition reversals,
' advertising agency creation, capacity, sales summary, receipt bill-to, return comment,
' cancellation shipping, renewal, payment-method cleanup and benefit opt-out requests. Some
' one-shot flags and collections on the instance are cleared once their requests are built, so a
' later GetCommands call does not build them again. Premium lines are created through
' AddFundPremium, which recomputes pricing, order amounts and the payment schedule for each line
' it adds.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.FulfillmentInfo
Imports CALNENIX.API.MiscInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Base.AdvertisingInfo

Namespace OrderInfo
  Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

    ''' <summary>
    ''' Scans order lines in order and returns the first subscription product whose audit agency is
    ''' BPA, or Nothing when no line yields one. SUB lines are checked on their own product. MBR
    ''' lines are checked through the subscriptions bundled with the membership, and which list is
    ''' read depends on the line's state. A new line matches the membership product's rate
    ''' subscriptions by rate and date. An unchanged line reads its recorded membership
    ''' subscriptions. An updated line whose rate changed reads the new rate code's subscriptions.
    ''' </summary>
    Public Overrides Function GetAuditedSubscriptionOrMemberBenefitProduct() As CALNENIX.API.SubscriptionInfo.ISubscriptionProduct
      Dim oSubProduct As ISubscriptionProduct = Nothing
      For i = 0 To Details.Count - 1
        If StringsEqual(Details(i).Subsystem, "SUB") Then
          If Details(i).Product IsNot Nothing _
            AndAlso Details(i).Product.SubscriptionProduct IsNot Nothing _
            AndAlso StringsEqual(Details(i).Product.SubscriptionProduct.AuditAgencyCodeString, "BPA") Then
            oSubProduct = Details(i).Product.SubscriptionProduct
            ' This Exit For sits directly in the line loop, so a BPA-audited SUB line ends the
            ' whole scan at once.
            Exit For
          End If
          'Below statement is added for fs #1017311 since the membership benefit product  is audited through the subscription benefit product , if it is audited
          'The membership Benefit is derived from the membership subscription schedules of the subscriptions  that failed to audit in the fulfullment system and the ITEMs are billed instead of the subscription products
          'the membership benefits are identified from the schedules of the subscriptions sold in combination with membership.
        ElseIf StringsEqual(Details(i).Subsystem, "MBR") _
          AndAlso Details(i).Product IsNot Nothing _
          AndAlso Details(i).Product.MembershipProduct IsNot Nothing _
          AndAlso Details(i).Product.MembershipProduct.Subscriptions IsNot Nothing Then

          ' New membership lines have no recorded subscription rows yet, so the candidates come
          ' from the membership product's rate subscription table.
          If CType(Details(i), IBusinessObject).ObjectState = BusinessObjectState.Add Then

            For Each oMembershipRateSubscription As IMembershipRateSubscription In Details(i).Product.MembershipProduct.Subscriptions
              ' A rate subscription applies only when it shares the line's rate structure and rate
              ' code and its effective period starts on or before the line's cycle begin date.
              If StringsEqual(Details(i).RateStructureString, oMembershipRateSubscription.RateStructureString) _
                AndAlso StringsEqual(Details(i).RateCodeString, oMembershipRateSubscription.RateCodeString) _
                AndAlso Details(i).CycleBeginDate >= oMembershipRateSubscription.EffectiveBeginDate Then
                ' An unset end date (the Date default) counts as open-ended. Example: a rate
                ' subscription effective from the first of a month with no end date matches any
                ' cycle beginning on or after that day.
                If oMembershipRateSubscription.EffectiveEndDate = Nothing OrElse _
                Details(i).CycleBeginDate <= oMembershipRateSubscription.EffectiveEndDate Then
                  If oMembershipRateSubscription.SubscriptionProduct IsNot Nothing AndAlso oMembershipRateSubscription.SubscriptionProduct.SubscriptionProduct IsNot Nothing _
                    AndAlso StringsEqual(oMembershipRateSubscription.SubscriptionProduct.SubscriptionProduct.AuditAgencyCodeString, "BPA") Then
                    oSubProduct = oMembershipRateSubscription.SubscriptionProduct.SubscriptionProduct
                    ' Exit For here leaves only the rate-subscription loop. The scan of order
                    ' lines then stops at the end of this line, so the first match is kept.
                    Exit For
                  End If
                End If

              End If
            Next

          ElseIf CType(Details(i), IBusinessObject).ObjectState <> BusinessObjectState.Update OrElse (Details(i).RateStructureString.Equals(CType(Details(i), IBusinessObject).GetOriginalPropertyValue("RateStructure").ToString) AndAlso Details(i).RateCodeString.Equals(CType(Details(i), IBusinessObject).GetOriginalPropertyValue("RateCode").ToString)) Then

            ' Check for membership subscription info
            For Each oSub As IOrderMembershipSubscription In Details(i).MembershipSubscriptions
              ' Reached for lines that are not new and, if updated, still have their original rate
              ' structure and rate code, so the subscriptions already recorded on the line apply;
              ' entries without a product are skipped.
              If oSub.Product Is Nothing Then Continue For
              If oSub.Product.SubscriptionProduct IsNot Nothing AndAlso StringsEqual(oSub.Product.SubscriptionProduct.AuditAgencyCodeString, "BPA") Then
                oSubProduct = oSub.Product.SubscriptionProduct
                Exit For
              End If
            Next

          Else
            ' Get the subscription info from the rate code record
            For Each oRateCodeSub As IMembershipRateSubscription In Details(i).RateCodeItem.MembershipRateSubscriptions
              ' Reached for updated lines whose rate structure or rate code differs from the
              ' original value; the recorded subscriptions no longer match, so the new rate code's
              ' subscription list is read instead.
              If oRateCodeSub.Product Is Nothing Then Continue For
              If oRateCodeSub.Product.SubscriptionProduct IsNot Nothing AndAlso StringsEqual(oRateCodeSub.Product.SubscriptionProduct.AuditAgencyCodeString, "BPA") Then
                oSubProduct = oRateCodeSub.Product.SubscriptionProduct
                Exit For
              End If
            Next
          End If
        End If
        ' The MBR branches only leave their own inner loop; this check ends the line scan for them
        ' as well as for SUB lines.
        If oSubProduct IsNot Nothing Then Exit For
      Next
      Return oSubProduct
    End Function

    ''' <summary>
    ''' Brings the premium item lines under a fund-raising gift line in line with a list of (product
    ''' id, include flag, quantity) tuples. Only FND lines of the listed gift product types, with an
    ''' appeal that has premiums, are handled; anything else returns unchanged. Tuples flagged False
    ''' remove their existing premium line. Tuples flagged True add a line only when none exists yet
    ''' and the appeal offers that premium.
    ''' </summary>
    Public Overrides Sub AddRemovePremiums(oParentDetail As CALNENIX.API.OrderInfo.IOrderDetail, ProductTuples() As Tuple(Of Long, Boolean, Long))

      Dim oFoundDetail As IOrderDetail = Nothing
      Dim oFoundPremium As IFundRaisingAppealPremium = Nothing
      Dim oPremiums As IFundRaisingAppealPremiums = Nothing

      If oParentDetail.Subsystem <> "FND" Then Exit Sub

      If StringInArr(oParentDetail.ProductTypeCodeString, {"CASH", "PLEDGE", "MATCHING_GIFT", "INKIND", "STOCK", "ASSET"}) Then

        If oParentDetail.Appeal.Length > 0 AndAlso
            oParentDetail.FundRaisingAppeal IsNot Nothing AndAlso
            oParentDetail.FundRaisingAppeal.Premiums.Count > 0 Then

          oPremiums = oParentDetail.FundRaisingAppeal.Premiums

          'Remove free premiums not in fund level appeal premiums
          If ProductTuples IsNot Nothing AndAlso ProductTuples.Length > 0 Then
            ' The removal pass covers every tuple before any additions are made; Nothing entries
            ' are ignored in both passes.
            For Each Premium In ProductTuples
              If Premium Is Nothing Then Continue For
              If Premium.Item2 = False Then
                ' The lookup uses the product id, the parent's related line number and the tuple's
                ' quantity.
                oFoundDetail = GetExistingPremium(Premium.Item1, oParentDetail.RelatedLineNumber, Premium.Item3)
                If oFoundDetail IsNot Nothing Then Delete(oFoundDetail.OrderLineNumber)
              End If
            Next
            For Each oPremium In ProductTuples
              If oPremium Is Nothing Then Continue For
              If oPremium.Item2 = True Then
                oFoundDetail = GetExistingPremium(oPremium.Item1, oParentDetail.RelatedLineNumber, oPremium.Item3)

                'Add Free Premiums in fund appeal
                oFoundPremium = oPremiums.FindObject("UniqueKey", String.Format("{0}|{1}|{2}", CType(oParentDetail.FundRaisingAppeal, IBusinessObject).UniqueKey, oPremium.Item1, oPremium.Item3))
                If oFoundDetail Is Nothing AndAlso oFoundPremium IsNot Nothing Then
                  ' The premium product must be valid, and the gift's base unit price must reach
                  ' the qualifying amount. Example: a qualifying amount of 50 with a base unit
                  ' price of 100 adds the premium, while a price of 40 skips it.
                  If oFoundPremium.ProductInfo.ValidFlag AndAlso oFoundPremium.QualifyingAmount <= oParentDetail.BaseUnitPrice Then
                    AddFundPremium(oParentDetail, oPremium.Item1, oPremium.Item3, oFoundPremium.RateStructureString, oFoundPremium.RateCodeString)
                  End If
                End If
              End If
            Next
          End If

        End If

      End If

    End Sub


    ''' <summary>
    ''' Appends a new item line of type IC for a premium under the given gift line and fills it from
    ''' the parent: order number, ship-to, exchange rate, status and a line level one deeper.
    ''' Product, order date and order master are set first because IsProductValid is checked before
    ''' anything else is filled.
    ''' </summary>
    Private Sub AddFundPremium(oParentOrderDetail As IOrderDetail, PremiumProductId As Long, PremiumQuantity As Long, PremiumRateStructure As String, PremiumRateCode As String)
      Dim oPremiumDetail As OrderDetail = Nothing

      oPremiumDetail = Details.AddNew

      With oPremiumDetail
        .PreventRecursion = True

        .ProductId = PremiumProductId
        .LineTypeCode.Code = "IC"
        .OrderDate = oParentOrderDetail.OrderDate
        .OrderMaster = oParentOrderDetail.OrderMaster
        ' Only a valid product gets the remaining fields. With an invalid product the new detail
        ' keeps just the values set above.
        If .IsProductValid Then
          .SetPropertyAccess(False)

          .OrderNumber = oParentOrderDetail.OrderNumber
          .OrderLineNumber = GetMaxmimumOrderLineNumber() + 1
          .RelatedLineNumber = oParentOrderDetail.OrderLineNumber
          .LineLevel = oParentOrderDetail.LineLevel + 1
          .LineTypeCode.Code = "IC"
          ' A premium rate code is applied only together with a premium rate structure. Without
          ' one, the parent's rate structure is used and no rate code is set here.
          If Not String.IsNullOrEmpty(PremiumRateStructure) Then
            oPremiumDetail.RateStructure.Code = PremiumRateStructure
            If Not String.IsNullOrEmpty(PremiumRateCode) Then
              oPremiumDetail.RateCode.Code = PremiumRateCode
            End If
          Else
            .RateStructure.Code = oParentOrderDetail.RateStructure.Code
          End If
          .OrderQuantity = PremiumQuantity


          .ShipMasterCustomerId = oParentOrderDetail.ShipMasterCustomerId
          .ShipSubCustomerId = oParentOrderDetail.ShipSubCustomerId
          .ShipAddressId = oParentOrderDetail.ShipAddressId
          .ShipAddressTypeCode.Code = oParentOrderDetail.ShipAddressTypeCode.Code

          ' PackageProductId records the gift line's product on the premium line.
          .PackageProductId = oParentOrderDetail.ProductId

          ' A failed default fill marks the order as having a detail error, but the line is still
          ' priced and completed.
          If Not .SetDefaultValues() Then
            IsDetailErrorExists = True
          End If

          .ComputePricing()

          ' Exchange rate, payment flag and status are set after ComputePricing. Premium lines are
          ' marked as not allowing payment.
          .Xrate = oParentOrderDetail.Xrate
          .XrateDate = oParentOrderDetail.XrateDate
          .AllowPaymentFlag = False
          .LineStatusCode = oParentOrderDetail.LineStatusCode
          SetSubSystemValues(oPremiumDetail)
          ' Order amounts and the payment schedule are recomputed once the line is complete, so
          ' the totals include the premium.
          ComputeAmountForDetails(True)
          RecalculatePaymentSchedule()
        End If
      End With
    End Sub

    Public Overrides Sub UseOnlyNewLinesForWebBillMeNow(Value As Boolean)
      _useOnlyNewLinesForWebBillMeNow = Value
    End Sub

    ''' <summary>
    ''' Builds one usp_CreateReversalForRecognition call from order number, line number, current
    ''' user, line organization, batch id and batch date. Example shape when no adjustment batch is
    ''' open: usp_CreateReversalForRecognition 'ORD',3,'USER','ORG',NULL,'&lt;server date&gt;'. A
    ''' request is always returned.
    ''' </summary>
    Private Function CommandToMoveAmountFromRealToDeferred(oOrderDetail As IOrderDetail) As IRequest

      Dim oRequest As SimpleRequest = Nothing
      Dim oParams As New System.Text.StringBuilder
      Dim oBatch As OpenBatchInformation = Nothing

      With oParams

        .Append("usp_CreateReversalForRecognition ")
        .AppendFormat("{0},", QuoteString(OrderNumber))
        .AppendFormat("{0},", oOrderDetail.OrderLineNumber)
        .AppendFormat("{0},", QuoteString(App.Context.UserId))
        .AppendFormat("{0},", QuoteString(oOrderDetail.OrganizationId))

        ' check for open batch

        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) _
          AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
          ' A batch is used only when the open financial batch for the current org and org unit
          ' has type ADJUSTMENT, compared case-insensitively; any other batch type is handled as
          ' if none were open.
          oBatch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId)
        End If


        ' add batch ID parameter

        If oBatch IsNot Nothing Then
          .AppendFormat("{0},", QuoteString(CStr(oBatch.BatchId)))
        Else
          ' Without a batch, the id is passed as SQL NULL and the date falls back to the server's
          ' current date.
          .Append("NULL,")
        End If


        ' add batch date parameter

        If oBatch IsNot Nothing Then
          .AppendFormat("'{0}'", InvariantDateFormat(oBatch.BatchDate))
        Else
          .AppendFormat("'{0}'", InvariantDateFormat(App.ServerDateTime.Date))
        End If

      End With

      ' Every request built here carries the same name, MoveFromRealToDeferred.
      oRequest = New SimpleRequest("MoveFromRealToDeferred", oParams.ToString, Nothing)

      Return oRequest

    End Function


    ''' <summary>
    ''' Assembles the full request set for saving the order. The base commands are nested in a
    ''' component set after any recognition reversal and advertising requests. When capacity
    ''' requests exist, they become the outermost set and come first. Everything else is appended
    ''' afterwards in the order written below.
    ''' </summary>
    Public Overrides Function GetCommands() As IRequestSet
      Dim oComponentRequestSet As IRequestSet = New RequestSet
      Dim oSalesSummaryActualAmountRequestSet As IRequestSet = New RequestSet
      Dim oRequestSet As IRequestSet
      Dim oNewComponntRequestSet As IRequestSet
      Dim oUpdateFarTxnOnShippingChargesRedistributionRequest As IRequestSet = New RequestSet

      oRequestSet = MyBase.GetCommands()

      ' The delete requests for lines dropped during renewal replace the first base result, and a
      ' second base command set is appended after them, so the deletes come first.
      If Not String.IsNullOrWhiteSpace(LinesRemovedDuringRenewal) Then
        oRequestSet = GetRequestToDeleteLinesDuringRenewal()
        oRequestSet.Add(MyBase.GetCommands)
      End If

      Dim oOrderDetail As IOrderDetail
      Dim oRequestToMoveAmountFromRealToDeffered As IRequest = Nothing

      For Each oOrderDetail In Details
        ' Only saved lines qualify. An invoiced MBR or SUB line whose recognition status goes from
        ' C to A gets a request that moves its amount from real to deferred.
        If Not oOrderDetail.IsNewObjectFlag Then
          If oOrderDetail.InvoiceNumber.Length > 0 AndAlso StringsEqual(oOrderDetail.RecognitionStatusCodeString, "A") Then
            If StringInArr(oOrderDetail.Subsystem, {"MBR", "SUB"}) AndAlso StringsEqual(CStr(CType(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("RecognitionStatusCode")), "C") Then
              oRequestToMoveAmountFromRealToDeffered = CommandToMoveAmountFromRealToDeferred(oOrderDetail)
              If oRequestToMoveAmountFromRealToDeffered IsNot Nothing Then
                oComponentRequestSet.Add(oRequestToMoveAmountFromRealToDeffered)
              End If
            End If
          End If
        End If
      Next

      ' Sales transaction requests are added into the base set, after its own commands.
      AddSalesTransactionRequests(oRequestSet)

      ' Creates the advertising agency customer and its Advertiser/Agency relationship only when
      ' an agency id is set and no agency customer record exists. The flag is then cleared so a
      ' later save does not repeat the work.
      If _CreateAdvertisingAgencyCustomer Then
        If AdvertisingAgencyMasterCustomerId.Length > 0 AndAlso AdvertisingAgencyCustomer.AdvertisingAgencyCustomer Is Nothing Then
          oComponentRequestSet.Add(AdvertisingCommon.GetCommandForCreateAdvAgencyCustomer(AdvertisingAgencyCustomer))
          oComponentRequestSet.Add(AdvertisingCommon.GetCommandForCreateRelationship(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, ShipToCustomer, AdvertisingAgencyMasterCustomerId, AdvertisingAgencySubCustomerId, "Advertising", "Advertiser", "Agency", Date.MinValue))
          _CreateAdvertisingAgencyCustomer = False
        End If
      End If

      ' The base commands are placed after the reversal and advertising requests already in the
      ' component set.
      oComponentRequestSet.Add(oRequestSet)

      ' When capacity requests exist, their set becomes the container and all requests assembled
      ' so far are nested after them.
      oNewComponntRequestSet = UpdateCommandForMeetingCapaciaty()

      If oNewComponntRequestSet IsNot Nothing Then
        oNewComponntRequestSet.Add(oComponentRequestSet)
        oComponentRequestSet = oNewComponntRequestSet
      End If

      oSalesSummaryActualAmountRequestSet = UpdateSalesTransactionActualAmount()
      If oSalesSummaryActualAmountRequestSet IsNot Nothing Then
        oComponentRequestSet.Add(oSalesSummaryActualAmountRequestSet)
      End If

      If AdditionalRequests IsNot Nothing Then
        oComponentRequestSet.Add(AdditionalRequests)
      End If

      ' For an existing order, each receipt whose bill-to customer differs from the order's gets a
      ' change request, but only when UpdateReceiptBillTo reports that it updated the receipt.
      If ObjectState = BusinessObjectState.Update Then
        For Each oTxn As IARTransaction In Transactions
          If oTxn.ReceiptInfo IsNot Nothing Then
            If BillMasterCustomerId <> oTxn.ReceiptInfo.BillMasterCustomerId OrElse BillSubCustomerId <> oTxn.ReceiptInfo.BillSubCustomerId Then
              'Populate BillTo on receipt
              If UpdateReceiptBillTo(oTxn.ReceiptInfo) Then
                oComponentRequestSet.Add(AddBillCustomerChangeRequest(oTxn.ReceiptInfo))
              End If

            End If
          End If
        Next
      End If

      Add_usp_TransferAmountToSplitLine_Requests(oComponentRequestSet)

      ' One builder is cleared and reused for each line. Each request is named after its line
      ' number, so the names stay distinct per line.
      Dim oCommentRequestSet As New System.Text.StringBuilder()
      Dim oCommentUpdateRequest As IRequest = Nothing
      Dim oDetail As IOrderDetail
      For Each oCommentDetail As IOrderDetail In Details

        If oCommentDetail.IsCommentsUpdateRequired Then
          If oCommentDetail.ReturnComments.Length > 0 Then
            oCommentRequestSet.Clear()
            ' Only the highest-numbered FAR_TXN row of type '6' for this order line receives the
            ' comments and the return adjustment flag.
            oCommentRequestSet.Append(String.Format("UPDATE FAR_TXN SET COMMENTS={0}, PRODUCT_RETURN_ADJUSTMENT_FLAG='Y' ", QuoteString(oCommentDetail.ReturnComments)))
            oCommentRequestSet.Append(String.Format(" WHERE FAR_TXN_NO=(SELECT MAX(FAR_TXN_NO) FROM FAR_TXN WHERE TXN_TYPE_CODE='6' AND ORDER_NO={0} AND ORDER_LINE_NO={1})", QuoteString(oCommentDetail.OrderNumber), oCommentDetail.OrderLineNumber))

            oCommentUpdateRequest = New SimpleRequest("CommentUpdate" & oCommentDetail.OrderLineNumber, oCommentRequestSet.ToString, Nothing)

            oComponentRequestSet.Add(oCommentUpdateRequest)
          End If

        End If
      Next

      If Me.Cancellations IsNot Nothing AndAlso Me.Cancellations.Count > 0 Then
        For Each oCancellation As ICancellation In Me.Cancellations
          'proforma cancellation and non refund cancellation should be executed, for actual refund, cancellation details are not needed for update
          If Not (oCancellation.RefundCancelMode = RefundCancelMode.ProformaCancel Or oCancellation.RefundCancelMode = RefundCancelMode.CancelNoRefund) Then
            ' Only proforma cancellations and cancellations without refund are handled here; other
            ' modes are skipped.
            Continue For
          End If
          ' A non-proforma cancellation with details moves shipping for each cancelled line onto
          ' the lines left uncancelled, and tells the helper whether several lines were cancelled
          ' together. Otherwise only the single LineToBeCancelled gets a FAR_TXN update.
          If Not oCancellation.IsCancellationProforma AndAlso oCancellation.Details IsNot Nothing AndAlso oCancellation.Details.Count > 0 Then
            For Each oCancellationDetail As ICancellationDetail In oCancellation.Details
              oDetail = Details.FindObject("OrderLineNumber", oCancellationDetail.OrderLineNo)
              If oDetail.IsDistributedShipChargesNeedProcessing Then
                ProcessShippingAmountTransferToNonCancelledLines(oComponentRequestSet, oDetail.OrderLineNumber, oCancellation.Details.Count > 1)
              End If
            Next
          Else
            oDetail = CType(Details.FindObject("OrderLineNumber", oCancellation.LineToBeCancelled), IOrderDetail)

            If oDetail IsNot Nothing Then
              If oDetail.IsDistributedShipChargesNeedProcessing Then
                oUpdateFarTxnOnShippingChargesRedistributionRequest = UpdateFarTxnForShippingChargesDistributionOnCancellation(oDetail)
                If oUpdateFarTxnOnShippingChargesRedistributionRequest IsNot Nothing Then oComponentRequestSet.Add(oUpdateFarTxnOnShippingChargesRedistributionRequest)
              End If
            End If

          End If
        Next
        ' Cleared so the same cancellations are not turned into requests again on the next save.
        _Cancellations = Nothing
      End If
      ' When a proforma INV line was deleted, the latest cancelled line gets the shipping
      ' redistribution update and the flag is reset.
      If _IsProformaINVLineDeletedAndNeedsFarTxnUpdate Then
        oDetail = GetLastCancelledLine()
        If oDetail IsNot Nothing Then
          oUpdateFarTxnOnShippingChargesRedistributionRequest = UpdateFarTxnForShippingChargesDistributionOnCancellation(oDetail)
          If oUpdateFarTxnOnShippingChargesRedistributionRequest IsNot Nothing Then oComponentRequestSet.Add(oUpdateFarTxnOnShippingChargesRedistributionRequest)
        End If

        _IsProformaINVLineDeletedAndNeedsFarTxnUpdate = False
      End If

      ' Unlike the other flags in this method, _AddRenewalDateRequest is left set after its
      ' request is added.
      If _AddRenewalDateRequest Then
        Dim oRequest As SimpleRequest = GetRenewalDateRequest()
        If oRequest IsNot Nothing Then
          oComponentRequestSet.Add(oRequest)
        End If
      End If

      If _BillCustomerChagneResponse Then
        ' Runs only for an already saved order with no validation errors whose bill master or sub
        ' customer id differs from its original value.
        If ValidationIssues.ErrorCount = 0 AndAlso Not IsNewObjectFlag AndAlso
          (Not StringsEqual(CStr(CType(Me, IBusinessObject).GetOriginalPropertyValue("BillMasterCustomerId")), BillMasterCustomerId) OrElse
            CType(Me, IBusinessObject).GetOriginalPropertyValue("BillSubCustomerId") <> BillSubCustomerId) Then
          ' Stored card and EFT rows are deleted for lines paying by CC or DD, and then those
          ' lines' auto pay method is set to NONE. The in-memory code is still CC or DD while
          ' these requests are built, so each helper selects the same lines.
          AddOrderDetailCCInfoDeleteRequest(oComponentRequestSet)
          AddOrderDetailEFTInfoDeleteRequest(oComponentRequestSet)
          AddAutoPayMethodCodeUpdateRequest(oComponentRequestSet)
        End If

      End If


      ' Benefit opt-out updates are the last requests added.
      AddRequestToUpdateBenefits(oComponentRequestSet)

      Return oComponentRequestSet
    End Function

    ''' <summary>
    ''' Turns the comma-separated LinesRemovedDuringRenewal into one DELETE per entry. Example: "3,
    ''' 5" gives deletes for line '3' and line '5'. Request names use the untrimmed entry, so the
    ''' second one is named "Delete_line_ 5". A blank list returns an empty set.
    ''' </summary>
    Private Function GetRequestToDeleteLinesDuringRenewal() As RequestSet
      Dim oRequestSet As New RequestSet
      If Not String.IsNullOrWhiteSpace(LinesRemovedDuringRenewal) Then

        Dim oLines As String() = LinesRemovedDuringRenewal.Split(","c)

        If oLines.Length > 0 Then
          Dim oDeleteFromOrderDetailRequest As SimpleRequest
          For Each oLine As String In oLines
            oDeleteFromOrderDetailRequest = New SimpleRequest("Delete_line_" & oLine, String.Format("DELETE FROM ORDER_DETAIL WHERE ORDER_NO = {0} AND ORDER_LINE_NO = {1}", QuoteString(OrderNumber), QuoteString(oLine.Trim)), Nothing)
            oRequestSet.Add(oDeleteFromOrderDetailRequest)
          Next

        End If

      End If
      Return oRequestSet
    End Function

    ''' <summary>
    ''' For each line, every benefit tuple whose second item is True produces an update that marks
    ''' the matching ORDER_MBR_SUBSCRIPTION row as opted out today. The row is matched by order,
    ''' line, ship-to customer and the subscription product in the first item. The third item is not
    ''' read. UpdateableBenefitsOnSave must not be Nothing, since its Count is read directly.
    ''' </summary>
    Private Sub AddRequestToUpdateBenefits(oRequestSet As RequestSet)
      For Each oDetail As IOrderDetail In Details
        Dim oUpdateableBenefits As List(Of Tuple(Of Long, Boolean, Boolean)) = oDetail.UpdateableBenefitsOnSave

        'Membership benefit
        If oUpdateableBenefits.Count > 0 Then
          'Cancelling subscriptions if the SubProductAuditOption is removed from Rate Structure Sub Included Info, also setting the Opted Out fields
          For Each oBenefit As Tuple(Of Long, Boolean, Boolean) In oUpdateableBenefits
            If oBenefit.Item2 = True Then 'Only cancel if required to leave the group
              Dim oUpdateRequest As New UpdateRequest("ORDER_MBR_SUBSCRIPTION", Nothing)
              ' Column values are raw SQL expressions, so the flag carries its own quotes and the
              ' dates are GETDATE() calls; OPTED_OUT_DATE keeps only the date part.
              oUpdateRequest.AddColumn("MODDATE", "Getdate()")
              oUpdateRequest.AddColumn("OPTED_OUT_DATE", "CAST(GETDATE() AS DATE)")
              oUpdateRequest.AddColumn("MODOPER", QuoteString(oDetail.ChangedBy))
              oUpdateRequest.AddColumn("OPTED_OUT_FLAG", "'Y'")
              oUpdateRequest.AddCondition(String.Format("ORDER_NO={0}", QuoteString(oDetail.OrderNumber)))
              oUpdateRequest.AddCondition(String.Format("ORDER_LINE_NO={0}", oDetail.OrderLineNumber))
              oUpdateRequest.AddCondition(String.Format("MASTER_CUSTOMER_ID={0}", QuoteString(oDetail.ShipMasterCustomerId)))
              oUpdateRequest.AddCondition(String.Format("SUB_CUSTOMER_ID={0}", oDetail.ShipSubCustomerId))
              oUpdateRequest.AddCondition(String.Format("SUB_PRODUCT_ID={0}", oBenefit.Item1))
              oRequestSet.Add(oUpdateRequest)
            End If
          Next
        End If
      Next
    End Sub

    ''' <summary>
    ''' Adds one auto pay reset for each line whose method is CC or DD; other lines are left alone.
    ''' </summary>
    Private Sub AddAutoPayMethodCodeUpdateRequest(oRequestSet As RequestSet)
      For Each oDetail As IOrderDetail In Details
        If StringInArr(oDetail.AutoPayMethodCodeString, {"CC", "DD"}) Then
          'Update Auto Pay Method Code on order detail lines
          Dim oUpdateRequest As UpdateRequest = GetAutoPayMethodCodeUpdateRequest(oDetail)
          oRequestSet.Add(oUpdateRequest)
        End If
      Next
    End Sub

    ''' <summary>
    ''' Sets AUTO_PAY_METHOD_CODE to NONE on the single order line keyed by order number and line
    ''' number.
    ''' </summary>
    Private Function GetAutoPayMethodCodeUpdateRequest(oDetail As IOrderDetail) As UpdateRequest
      Dim oUpdateRequest As New UpdateRequest
      With oUpdateRequest
        .TableName = "ORDER_DETAIL"
        .AddColumn("AUTO_PAY_METHOD_CODE", QuoteString("NONE"))
        .AddCondition(String.Format("ORDER_NO={0}", QuoteString(oDetail.OrderNumber)))
        .AddCondition(String.Format("ORDER_LINE_NO={0}", oDetail.OrderLineNumber))
      End With

      Return oUpdateRequest
    End Function

    ''' <summary>
    ''' Only lines paying by DD have their EFT info rows removed.
    ''' </summary>
    Private Sub AddOrderDetailEFTInfoDeleteRequest(oRequestSet As RequestSet)
      For Each oDetail As IOrderDetail In Details
        If StringsEqual(oDetail.AutoPayMethodCodeString, "DD") Then
          Dim oDeleteRequest As DeleteRequest = GetOrderDetailEFTInfoDeleteRequest(oDetail)
          If oDeleteRequest IsNot Nothing Then
            oRequestSet.Add(oDeleteRequest)
          End If
        End If
      Next
    End Sub

    ''' <summary>
    ''' Builds a delete of the EFT info rows for one order line, keyed by order number and line
    ''' number.
    ''' </summary>
    Private Function GetOrderDetailEFTInfoDeleteRequest(oDetail As IOrderDetail) As DeleteRequest
      Dim oDeleteRequest As New DeleteRequest(Nothing)
      With oDeleteRequest
        .TableName = "Order_Detail_Eft_Info"
        .AddCondition(String.Format("ORDER_NO={0}", QuoteString(oDetail.OrderNumber)))
        .AddCondition(String.Format("ORDER_LINE_NO={0}", oDetail.OrderLineNumber))
      End With
      Return oDeleteRequest
    End Function

    ''' <summary>
    ''' Only lines paying by CC have their stored card rows removed.
    ''' </summary>
    Private Sub AddOrderDetailCCInfoDeleteRequest(oRequestSet As RequestSet)
      For Each oDetail As IOrderDetail In Details
        If StringsEqual(oDetail.AutoPayMethodCodeString, "CC") Then
          Dim oDeleteRequest As DeleteRequest = GetOrderDetailCCInfoDeleteRequest(oDetail)
          If oDeleteRequest IsNot Nothing Then
            oRequestSet.Add(oDeleteRequest)
          End If
        End If
      Next
    End Sub

    ''' <summary>
    ''' Builds a delete of the card info rows for one order line, keyed by order number and line
    ''' number.
    ''' </summary>
    Private Function GetOrderDetailCCInfoDeleteRequest(oDetail As IOrderDetail) As DeleteRequest

      Dim oDeleteRequest As New DeleteRequest(Nothing)

      With oDeleteRequest
        .TableName = "ORDER_DETAIL_CC_INFO"
        .AddCondition(String.Format("ORDER_NO={0}", QuoteString(oDetail.OrderNumber)))
        .AddCondition(String.Format("ORDER_LINE_NO={0}", oDetail.OrderLineNumber))
      End With

      Return oDeleteRequest

    End Function
  End Class

End Namespace
