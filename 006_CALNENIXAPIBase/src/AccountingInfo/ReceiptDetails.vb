' Keeps a bindable list of receipt detail rows, each tying one receivable transaction on a receipt
' to an order line and holding its billed, receipt and balance amounts. FillInformation clears the
' list, and for each transaction it looks up the order line balance and builds a row.
' CreateNewReceiptDetail builds one row from an order detail or an order balance record that the
' caller already holds. Both paths write the rounded totals back onto the parent receipt's
' PaymentAmount and sometimes its UnappliedAmount. Both also add to the running
' _TotalBilledAmount, which only Reset sets back to zero.
Imports System.ComponentModel

Imports Milerel.DIWS.Applications.Configuration
Imports Milerel.DataServices.Common

Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports Common = CALNENIX.Common
Imports CEnums = CALNENIX.Enumerations
Imports CExceptions = CALNENIX.Exceptions
Imports CIntegration = CALNENIX.CommunicationLayer.Integration
Imports CALNENIX.Client.Implementation

Namespace AccountingInfo
  ''' <summary>
  ''' A BindingList of IReceiptDetail that sets each added row's Container to this list and adds its
  ''' own deletion rules, which check the receipt's transactions before a row can be removed.
  ''' </summary>
  <Serializable>
  <Bindable(True)>
  <ListBindable(True)>
  Public Class ReceiptDetails
    Inherits BindingList(Of IReceiptDetail)
    Implements IReceiptDetails

#Region "Private Variables"
    ''' <summary>
    ''' Running sum of billed amounts that the fill paths add to; the parent receipt's PaymentAmount
    ''' is set from it in the non-negative branches.
    ''' </summary>
    Private _TotalBilledAmount As Decimal
    ''' <summary>
    ''' Holds the organisation ids given to the constructor; FillInformation passes them to
    ''' Global.GetCollection for each order balance lookup.
    ''' </summary>
    Private _BusinessContext As BusinessContext

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Opens the protected OnListChanged so that code outside the list, such as a row whose values
    ''' changed, can make bound controls refresh.
    ''' </summary>
    Public Sub RaiseListChangedEvenet(e As ListChangedEventArgs)
      MyBase.OnListChanged(e)
    End Sub

    ''' <summary>
    ''' Each item is cast to the concrete ReceiptDetail, so an item of any other IReceiptDetail type
    ''' throws.
    ''' </summary>
    Public Shadows Sub Dispose() Implements IDisposable.Dispose
      ' Dispose goes through Items directly, so the rows are disposed before Clear empties the
      ' list.
      For Each oReceiptDetail As ReceiptDetail In Items
        If Not oReceiptDetail Is Nothing Then
          oReceiptDetail.Dispose()
        End If
      Next

      ' Clear empties the list but leaves _TotalBilledAmount as it was; only Reset sets it to
      ' zero.
      Clear()
    End Sub

#End Region

#Region "IReceiptDetails"

    ''' <summary>
    ''' An out-of-range index throws CalnenixException, not the base list's exception.
    ''' </summary>
    Public Shadows ReadOnly Property Item(Index As Integer) As IReceiptDetail Implements IReceiptDetails.Item
      Get
        ' The valid range is 0 to Count - 1, so on an empty list every index throws.
        If Index >= 0 AndAlso Index < Count Then
          Return Items(Index)
        Else
          Throw New CExceptions.CalnenixException("Invalid Index Specified.")
        End If
      End Get
    End Property

    ''' <summary>
    ''' FillInformation calls this first, so a refill starts from no rows and a zero total instead
    ''' of adding to the old ones.
    ''' </summary>
    Public Shadows Sub Reset() Implements IReceiptDetails.Reset
      Clear()
      _TotalBilledAmount = 0
    End Sub

    ''' <summary>
    ''' The row can be deleted unless its receipt holds a transaction with the same number that has
    ''' at least one detail. A Nothing argument throws when FarReceipt is read.
    ''' </summary>
    Public ReadOnly Property CanDelete(oReceiptDetail As IReceiptDetail) As Boolean Implements IReceiptDetails.CanDelete
      Get
        Dim oARReceipt As IARReceipt = oReceiptDetail.FarReceipt

        For Each oARTransaction As IARTransaction In oARReceipt.Transactions
          If oARTransaction.ARTransactionNumber = oReceiptDetail.FarTxnNumber AndAlso oARTransaction.Details.Count > 0 Then
            ' The issue is added to the receipt's ValidationIssues and then removed again by its
            ' Key before False is returned, so the collection ends the call as it started.
            Dim oValidationIssue As New DetailsExistCannotDeleteIssue(Nothing)

            oReceiptDetail.FarReceipt.ValidationIssues.Add(oValidationIssue)
            oReceiptDetail.FarReceipt.ValidationIssues.Remove(oValidationIssue.Key)

            Return False
          End If
        Next

        Return True
      End Get

    End Property

    ''' <summary>
    ''' Only the first row whose FarTxnNumber matches is used. If no row matches, the call does
    ''' nothing.
    ''' </summary>
    Public Shadows Sub Remove(FarTxnNumber As Integer) Implements IReceiptDetails.Remove
      Dim oReceiptDetail As IReceiptDetail = Nothing

      For Each item As IReceiptDetail In Items
        If item.FarTxnNumber = FarTxnNumber Then
          oReceiptDetail = item
          Exit For
        End If
      Next

      ' A row that is blocked by CanDelete stays in place, and so does its transaction on the
      ' receipt.
      If oReceiptDetail IsNot Nothing AndAlso CanDelete(oReceiptDetail) = False Then
        Return
      End If

      If Not oReceiptDetail Is Nothing Then
        If Items.Contains(oReceiptDetail) Then
          MyBase.Remove(oReceiptDetail)
        End If
      End If

      '/ Remove the linked Far Txn object from receipt transactions 
      If Not oReceiptDetail Is Nothing Then
        ' After the row is removed, the transaction with the same number is also taken out of the
        ' parent receipt's Transactions, so the receipt and this list stay matched.
        Dim oARTransaction As IARTransaction = Nothing

        For Each oARTransactions As API.AccountingInfo.IARTransaction In CType(oReceiptDetail.FarReceipt, IARReceipt).Transactions
          If oARTransactions.ARTransactionNumber = FarTxnNumber Then
            oARTransaction = oARTransactions
            Exit For
          End If
        Next

        If Not oARTransaction Is Nothing AndAlso CType(oReceiptDetail.FarReceipt, IARReceipt).Transactions.Contains(oARTransaction) Then
          CType(oReceiptDetail.FarReceipt, IARReceipt).Transactions.Remove(oARTransaction)
        End If

      End If

    End Sub

#End Region

#Region "BindingList"

    ''' <summary>
    ''' The return value is the new row's index, because BindingList appends at the end. Adding to
    ''' an empty list returns 0, and adding to a list of 3 returns 3.
    ''' </summary>
    Public Shadows Function Add(Item As IReceiptDetail) As Integer Implements IReceiptDetails.Add
      Item.Container = Me
      MyBase.Add(Item)
      Return Count - 1
    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Sets Container but does not put the row in the list; the caller must still call Add. Both
    ''' fill paths do this as their last step.
    ''' </summary>
    Public Function CreateNew() As IReceiptDetail Implements IReceiptDetails.CreateNew
      Dim oReceiptDetail As New ReceiptDetail
      oReceiptDetail.Container = Me

      Return oReceiptDetail
    End Function

    ''' <summary>
    ''' The argument is passed on to FillInformation, which takes the concrete
    ''' BusinessObjectCollection, so under VB's implicit conversion any other implementation of the
    ''' interface throws InvalidCastException here.
    ''' </summary>
    Public Sub Fill(oTransactions As IBusinessObjectCollection) Implements IReceiptDetails.Fill
      FillInformation(oTransactions)
    End Sub

    ''' <summary>
    ''' Builds one row for each transaction that passes the filters below. The branches depend on
    ''' the PaymentApplication placeholder, which is upper-cased so the comparisons ignore case.
    ''' </summary>
    Private Sub FillInformation(oTransactions As BusinessObjectCollection)
      Dim oOrderBalanceView As IOrderBalanceViewList = Nothing
      Dim oReceiptDetail As ReceiptDetail = Nothing
      Dim decActualAmount As Decimal = Decimal.Zero

      '/ Initialize the IReceiptDetails to it's empty state
      Reset()
      ' Each element is cast to IARTransaction as the loop runs, so the collection must hold only
      ' receivable transactions.
      For Each oARTransaction As IARTransaction In oTransactions

        '/ According to the implementation in OrderJobResultDetail, RE_Orders generated through 'Payment in advance' will not have the writeoff. 
        '/ Since the implementation doesn't have a means to identify a writeoff at this stage, performs another lookup using Fill on the OrderBalanceViewList
        oOrderBalanceView = [Global].GetCollection(BusinessContext.OrgId,
                                       BusinessContext.OrgUnitId, CEnums.NamespaceEnum.OrderInfo, "OrderBalanceViewList")

        ' A new list is fetched for each transaction and filtered to that transaction's order
        ' number and line. Item(0) is used only when Count is greater than 0.
        With oOrderBalanceView
          .Filter.Add("OrderNumber", oARTransaction.OrderNumber)
          .Filter.Add("OrderLineNumber", oARTransaction.OrderLineNumber.ToString())
          .Fill()
        End With

        '/Added Order check to resolve display of Receipt status in Payment Information Page
        If ((oOrderBalanceView IsNot Nothing AndAlso oOrderBalanceView.Count > 0) OrElse ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002" OrElse [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B") AndAlso (oARTransaction.Subsystem = "UAR" OrElse oARTransaction.OrderNumber.StartsWith("0"))) Then
          ' In FAR002 mode, transactions whose Application is "FAR003B" are skipped, even when
          ' they passed the test above.
          If Not (([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002") AndAlso (oARTransaction.Application = "FAR003B")) Then
            oReceiptDetail = CreateNew()

            If (oOrderBalanceView IsNot Nothing) AndAlso (oOrderBalanceView.Count > 0) Then
              oReceiptDetail.CCBillingDescription = oOrderBalanceView.Item(0).CCBillingDescription
              oReceiptDetail.CCPhoneBillingDescription = oOrderBalanceView.Item(0).CCPhoneBillingDescription
              oReceiptDetail.CCURLBillingDescription = oOrderBalanceView.Item(0).CCURLBillingDescription
              oReceiptDetail.CCCityBillingDescription = oOrderBalanceView.Item(0).CCCityBillingDescription
            End If

            ' Same test as the second half of the outer condition. Such rows take their ship-to
            ' name and status from the transaction and get the fixed description "UAR". All other
            ' rows take these fields from the balance row, if one was found.
            If ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002" OrElse [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B") _
                AndAlso (oARTransaction.Subsystem = "UAR" OrElse oARTransaction.OrderNumber.StartsWith("0")) Then
              oReceiptDetail.ShipToName = oARTransaction.ShipCustomerInfo.LabelName
              oReceiptDetail.ProductDescription = "UAR"
              oReceiptDetail.LineStatus = oARTransaction.ReceiptInfo.ReceiptStatusCodeString
            Else
              If (oOrderBalanceView IsNot Nothing) AndAlso (oOrderBalanceView.Count > 0) Then
                oReceiptDetail.ShipToName = oOrderBalanceView.Item(0).ShipLabelName
                oReceiptDetail.ProductDescription = oOrderBalanceView.Item(0).Description
                oReceiptDetail.ProductId = oOrderBalanceView.Item(0).ProductId
                oReceiptDetail.LineStatus = oOrderBalanceView.Item(0).LineStatusCodeString
              End If
            End If

            oReceiptDetail.OrderNumber = oARTransaction.OrderNumber
            oReceiptDetail.OrderLineNumber = oARTransaction.OrderLineNumber

            oReceiptDetail.FarTxnNumber = oARTransaction.ARTransactionNumber
            oReceiptDetail.FarTxn = oARTransaction
            ' FarReceipt is the transaction's ParentObject. Every amount step below casts it to
            ' IARReceipt to read its currency and to write its totals.
            oReceiptDetail.FarReceipt = oARTransaction.ParentObject

            '/Added Invoce number
            oReceiptDetail.InvoiceNumber = oARTransaction.InvoiceNumber

            ' A VoucherNumber of zero or less is not copied, so the row keeps its default.
            If oARTransaction.VoucherNumber > 0 Then
              oReceiptDetail.VoucherNumber = oARTransaction.VoucherNumber
            End If


            ' The sign is flipped, so a transaction ActualAmount of -50.00 gives 50.00.
            ' ReceiptPaymentInfo flips PaymentAmount the same way.
            decActualAmount = Decimal.Multiply(oARTransaction.ActualAmount, -1)
            Dim ReceiptPaymentInfo As Decimal = Decimal.Multiply(oARTransaction.PaymentAmount, -1)

            ' First branch, for rows from the UAR test: billed is always zero, so the receipt's
            ' PaymentAmount is also set to 0.00 and the running total is not changed.
            If ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002" OrElse [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B") _
                AndAlso (oARTransaction.Subsystem = "UAR" OrElse oARTransaction.OrderNumber.StartsWith("0")) Then
              ' Currency.Round is applied and the result is passed through Format "#,###0.00" and
              ' CDec, which leaves two decimals. For example, 1234.5 becomes "1,234.50" and then
              ' 1234.50.
              oReceiptDetail.BilledAmount = Decimal.Zero
              'DEF023299
              oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              'DEF023299
              CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))

            ElseIf ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR010" _
                  OrElse ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002" AndAlso oReceiptDetail.FarReceipt.ObjectState = CEnums.BusinessObjectState.Add)) _
                  AndAlso oARTransaction.ActualAmount < 0 Then

              ' Second branch, for mode FAR010, or FAR002 with the receipt in Add state, when
              ' ActualAmount is negative. Billed is the order balance plus the flipped amount.
              ' With a different currency the balance is first divided by the order's ExchangeRate
              ' and multiplied by the receipt's Xrate: a balance of 100 at rate 2 and Xrate 1.5
              ' gives 75, plus 50 makes 125.
              If (oOrderBalanceView IsNot Nothing) AndAlso (oOrderBalanceView.Count > 0) Then
                If CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode = oOrderBalanceView.Item(0).CurrencyCodeString Then
                  oReceiptDetail.BilledAmount = oOrderBalanceView.Item(0).ActualBalanceAmount + decActualAmount
                Else
                  oReceiptDetail.BilledAmount = ((oOrderBalanceView.Item(0).ActualBalanceAmount) / (oOrderBalanceView.Item(0).ExchangeRate)) * (CType(oReceiptDetail.FarReceipt, IARReceipt).Xrate) + decActualAmount
                End If

              End If
              'DEF023299
              oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              '!DEF023299
              CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              ' In this branch the receipt's PaymentAmount is this row's billed amount alone, not
              ' the running total, and UnappliedAmount is set to zero. TotalBilledAmount is not
              ' changed.
              CType(oReceiptDetail.FarReceipt, IARReceipt).UnappliedAmount = Decimal.Zero

            Else

              ' Third branch: billed is the order balance, converted the same way for a different
              ' currency, with no receipt amount added. If no balance row was found, billed stays
              ' at the new row's default.
              If (oOrderBalanceView IsNot Nothing) AndAlso (oOrderBalanceView.Count > 0) Then
                If CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode = oOrderBalanceView.Item(0).CurrencyCodeString Then
                  oReceiptDetail.BilledAmount = oOrderBalanceView.Item(0).ActualBalanceAmount
                Else
                  oReceiptDetail.BilledAmount = ((oOrderBalanceView.Item(0).ActualBalanceAmount) / (oOrderBalanceView.Item(0).ExchangeRate)) * (CType(oReceiptDetail.FarReceipt, IARReceipt).Xrate)
                End If
              End If

              'DEF023299 Order line binding is not displayed on the saved order
              oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              '!DEF023299
              TotalBilledAmount += oReceiptDetail.BilledAmount

              '/ Assign the billed amount to the receipt
              'DEF023299
              CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(_TotalBilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              '!DEF023299
            End If

            ' For FAR002B, or FAR002 with the receipt in Add state, a positive ReceiptAmount is
            ' first zeroed and then SetReceiptInfo is given the flipped PaymentAmount. In every
            ' other case ReceiptAmount is the flipped ActualAmount.
            If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B" OrElse ([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002" AndAlso oReceiptDetail.FarReceipt.ObjectState = CEnums.BusinessObjectState.Add) Then

              If oReceiptDetail.ReceiptAmount > 0 Then
                oReceiptDetail.ReceiptAmount = Decimal.Zero
              End If

              '/ Populate the receipt information
              oReceiptDetail.SetReceiptInfo(ReceiptPaymentInfo)
            Else
              oReceiptDetail.ReceiptAmount = decActualAmount
            End If


            ' Balance is set only when billed is positive. Billed 125.00 with a receipt amount of
            ' 50.00 gives 75.00. Rows with zero billed, such as every row from the first branch,
            ' keep their default BalanceAmount.
            If oReceiptDetail.BilledAmount > 0 Then
              oReceiptDetail.BalanceAmount = oReceiptDetail.BilledAmount - oReceiptDetail.ReceiptAmount
              'DEF023299
              oReceiptDetail.BalanceAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BalanceAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
              '!DEF023299
            End If

            oReceiptDetail.Application = oARTransaction.Application

            ' Add sets Container again and appends the row, so bound controls see it only after
            ' all of its amounts are set.
            Add(oReceiptDetail)
          End If
        End If

      Next

    End Sub

    ''' <summary>
    ''' Create an ReceiptDetail entry in the collection and fill anything from the oOrderBalanceViewRecord passed in
    ''' </summary>
    ''' <param name="oLinetransaction">if oOrderBalanceViewRecord is null, this must have the ARTransaction info</param>
    ''' <param name="oOrderBalanceViewRecord">can be IOrderBalanceView or IOrderDetail</param>
    Public Sub CreateNewReceiptDetail(oLinetransaction As IBusinessObject, oOrderBalanceViewRecord As IBusinessObject) Implements IReceiptDetails.CreateNewReceiptDetail
      ' Builds a single row from a record the caller already holds, without a lookup. If the
      ' record is Nothing or neither type, TypeOf is False in both tests and nothing is added.
      Dim decActualAmount As Decimal = Decimal.Zero
      'DEF023299
      Dim ReceiptPaymentInfo As Decimal
      '!DEF023299
      Dim oARTransaction As IARTransaction = oLinetransaction
      Dim oOrderBalanceView As IOrderBalanceView

      ' Order detail path: most fields come from the order detail and its ShipCustomer, the CC
      ' descriptions come from its Product, and Writeoff comes from WriteOffAmount.
      If TypeOf (oOrderBalanceViewRecord) Is IOrderDetail Then
        Dim oorderDetail As IOrderDetail = oOrderBalanceViewRecord
        If oorderDetail Is Nothing = False Then

          Dim oReceiptDetail As ReceiptDetail = CreateNew()

          oReceiptDetail.ShipToName = oorderDetail.ShipCustomer.LabelName
          oReceiptDetail.ProductDescription = oorderDetail.Description
          oReceiptDetail.ProductId = oorderDetail.ProductId
          oReceiptDetail.LineStatus = oorderDetail.LineStatusCodeString
          oReceiptDetail.Writeoff = oorderDetail.WriteOffAmount
          oReceiptDetail.OrderNumber = oorderDetail.OrderNumber
          oReceiptDetail.OrderLineNumber = oorderDetail.OrderLineNumber

          oReceiptDetail.FarTxnNumber = oARTransaction.ARTransactionNumber
          oReceiptDetail.FarTxn = oARTransaction
          oReceiptDetail.FarReceipt = oARTransaction.ParentObject

          With oorderDetail.Product
            oReceiptDetail.CCBillingDescription = .CCBillingDescription
            oReceiptDetail.CCPhoneBillingDescription = .CCPhoneBillingDescription
            oReceiptDetail.CCURLBillingDescription = .CCURLBillingDescription
            oReceiptDetail.CCCityBillingDescription = .CCCityBillingDescription
          End With

          decActualAmount = Decimal.Multiply(oARTransaction.ActualAmount, -1)
          ReceiptPaymentInfo = oARTransaction.ActualAmount

          ' Only FAR010 with a negative ActualAmount takes this branch. Billed is the flipped
          ' amount alone, with no order balance, and both PaymentAmount and UnappliedAmount on the
          ' receipt are set to it. For example, -40.00 gives 40.00 for all three.
          If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR010" AndAlso oARTransaction.ActualAmount < 0 Then
            oReceiptDetail.BilledAmount = decActualAmount
            'DEF023299
            oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
            CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            CType(oReceiptDetail.FarReceipt, IARReceipt).UnappliedAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
          Else

            ' Otherwise billed is zero, so the running total is unchanged, but the receipt's
            ' PaymentAmount is still rewritten from the total kept so far.
            oReceiptDetail.BilledAmount = Decimal.Zero
            'DEF023299
            oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
            TotalBilledAmount = TotalBilledAmount + oReceiptDetail.BilledAmount
            'DEF023299
            CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(_TotalBilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
          End If

          ' Unlike FillInformation, only FAR002B takes the SetReceiptInfo route here, and it is
          ' given the flipped ActualAmount rather than a flipped PaymentAmount.
          If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B" Then

            If oReceiptDetail.ReceiptAmount > 0 Then
              oReceiptDetail.ReceiptAmount = Decimal.Zero
            End If

            '/ Populate the receipt information
            oReceiptDetail.SetReceiptInfo(decActualAmount)
          Else
            oReceiptDetail.ReceiptAmount = decActualAmount
          End If

          If oReceiptDetail.BilledAmount > 0 Then
            oReceiptDetail.BalanceAmount = oReceiptDetail.BilledAmount - oReceiptDetail.ReceiptAmount
            'DEF023299
            oReceiptDetail.BalanceAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BalanceAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
          End If


          '/Added Invoce number
          oReceiptDetail.InvoiceNumber = oARTransaction.InvoiceNumber

          Add(oReceiptDetail)
        End If
      ElseIf TypeOf (oOrderBalanceViewRecord) Is IOrderBalanceView Then

        ' Order balance path: the fields come straight from the balance record, including its
        ' Writeoff.
        oOrderBalanceView = oOrderBalanceViewRecord

        If oOrderBalanceView Is Nothing = False Then

          Dim oReceiptDetail As ReceiptDetail = CreateNew()

          oReceiptDetail.ShipToName = oOrderBalanceView.ShipLabelName
          oReceiptDetail.Writeoff = oOrderBalanceView.Writeoff
          oReceiptDetail.ProductDescription = oOrderBalanceView.Description
          oReceiptDetail.ProductId = oOrderBalanceView.ProductId
          oReceiptDetail.LineStatus = oOrderBalanceView.LineStatusCodeString
          oReceiptDetail.OrderNumber = oOrderBalanceView.OrderNumber
          oReceiptDetail.OrderLineNumber = oOrderBalanceView.OrderLineNumber
          oReceiptDetail.CCBillingDescription = oOrderBalanceView.CCBillingDescription
          oReceiptDetail.CCPhoneBillingDescription = oOrderBalanceView.CCPhoneBillingDescription
          oReceiptDetail.CCURLBillingDescription = oOrderBalanceView.CCURLBillingDescription
          oReceiptDetail.CCCityBillingDescription = oOrderBalanceView.CCCityBillingDescription

          oReceiptDetail.FarTxnNumber = oARTransaction.ARTransactionNumber
          oReceiptDetail.FarTxn = oARTransaction
          oReceiptDetail.FarReceipt = oARTransaction.ParentObject

          decActualAmount = Decimal.Multiply(oARTransaction.ActualAmount, -1)

          ' Billed is added onto the new row's starting value with += rather than replaced. For a
          ' different currency this path uses BaseBalanceAmount times the receipt's Xrate, not
          ' ActualBalanceAmount divided by ExchangeRate: a base of 80 at Xrate 1.25 gives 100.
          If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR010" AndAlso oARTransaction.ActualAmount < 0 Then

            If oOrderBalanceView.CurrencyCodeString = CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode Then
              oReceiptDetail.BilledAmount += oOrderBalanceView.ActualBalanceAmount + decActualAmount
            Else
              oReceiptDetail.BilledAmount += (oOrderBalanceView.BaseBalanceAmount * CType(oReceiptDetail.FarReceipt, IARReceipt).Xrate) + decActualAmount
            End If
            'DEF023299
            oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
            CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            ' As in the order detail path, PaymentAmount and UnappliedAmount both take this row's
            ' rounded billed amount, and the running total is not changed.
            CType(oReceiptDetail.FarReceipt, IARReceipt).UnappliedAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))

          Else

            ' Non-FAR010 or non-negative case: the converted balance is billed and added to the
            ' running total, and the receipt's PaymentAmount becomes that total.
            If oOrderBalanceView.CurrencyCodeString = CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode Then
              oReceiptDetail.BilledAmount += oOrderBalanceView.ActualBalanceAmount
            Else
              oReceiptDetail.BilledAmount += (oOrderBalanceView.BaseBalanceAmount * CType(oReceiptDetail.FarReceipt, IARReceipt).Xrate)
            End If

            'DEF023299
            oReceiptDetail.BilledAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
            TotalBilledAmount = TotalBilledAmount + oReceiptDetail.BilledAmount
            'DEF023299
            CType(oReceiptDetail.FarReceipt, IARReceipt).PaymentAmount = CDec(Format(Common.Currency.Round(_TotalBilledAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
          End If

          If [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper() = "FAR002B" Then

            If oReceiptDetail.ReceiptAmount > 0 Then
              oReceiptDetail.ReceiptAmount = Decimal.Zero
            End If

            '/ Populate the receipt information
            oReceiptDetail.SetReceiptInfo(decActualAmount)
          Else
            oReceiptDetail.ReceiptAmount = decActualAmount
          End If

          ' The same positive-only balance rule as in FillInformation: billed minus receipt
          ' amount, rounded to two decimals.
          If oReceiptDetail.BilledAmount > 0 Then
            oReceiptDetail.BalanceAmount = oReceiptDetail.BilledAmount - oReceiptDetail.ReceiptAmount
            'DEF023299
            oReceiptDetail.BalanceAmount = CDec(Format(Common.Currency.Round(oReceiptDetail.BalanceAmount, CType(oReceiptDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00"))
            '!DEF023299
          End If

          oReceiptDetail.InvoiceNumber = oARTransaction.InvoiceNumber
          Add(oReceiptDetail)
        End If

      End If

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Public setter: a caller that changes this value also changes what the next row's fill writes
    ''' to the receipt's PaymentAmount.
    ''' </summary>
    Public Property TotalBilledAmount() As Decimal Implements IReceiptDetails.TotalBilledAmount
      Get
        Return _TotalBilledAmount
      End Get
      Set(Value As Decimal)
        _TotalBilledAmount = Value
      End Set
    End Property
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The ids are held only in BusinessContext. FillInformation reads them for every lookup, so
    ''' they must name the organisation whose orders the transactions refer to.
    ''' </summary>
    Public Sub New(OrgId As String, _
                   OrgUnitId As String)

      _BusinessContext = New BusinessContext(OrgId, _
                                                OrgUnitId)

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the context created in the constructor; no other code shown here replaces it.
    ''' </summary>
    Public ReadOnly Property BusinessContext() As BusinessContext Implements IReceiptDetails.BusinessContext
      Get
        Return _BusinessContext
      End Get
    End Property

#End Region

  End Class
End Namespace
