' Builds the receipt-reversal listing for one receipt as a bindable list of ReceiptReversal rows.
' Fill takes the receipt number and its AR transactions. For each transaction it queries every AR
' row on the same order and line, sorts those rows by transaction type code into billed, applied
' by this receipt and applied by other receipts, and adds one row with the rounded amounts. Fill
' starts with Reset, so each call replaces earlier rows and totals, while the two totals add up
' across the rows of one fill. Queries use the org and org unit given to the constructor.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AccountingInfo
Namespace AccountingInfo
    <Serializable()> _
    <Bindable(True)> _
    <ListBindable(True)> _
    Public Class ReceiptReversals
        Inherits BindingList(Of IReceiptReversal)
        Implements IReceiptReversals


        ''' <summary>
        ''' ReceiptReversal setters raise no notification, so code that edits a row in place can
        ''' call this to make bound lists refresh.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)
            MyBase.OnListChanged(e)
        End Sub

        Public Overloads Sub Dispose() Implements Core.IReceiptReversals.Dispose
            ' A reversal row holds no resources of its own, so the rows are only cleared.
            Me.Clear()
        End Sub

        ''' <summary>
        ''' Only indexes 0 to Count - 1 return a row.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal Index As Integer) As IReceiptReversal Implements Core.IReceiptReversals.Item
            Get
                If Index >= 0 AndAlso Index < Count Then
                    Return Items(Index)
                Else
                    ' Out-of-range indexes throw CalnenixException rather than
                    ' ArgumentOutOfRangeException.
                    Throw New Exceptions.CalnenixException("Invalid Index Specified.")
                End If
            End Get
        End Property
        ''' <summary>
        ''' Unlike Dispose, this also zeroes both totals.
        ''' </summary>
        Public Overloads Sub Reset() Implements Core.IReceiptReversals.Reset
            Clear()
            TotalBilledAmount = 0
            TotalUnappliedAmount = 0
        End Sub

        ''' <summary>
        ''' The new row is not added to the list; callers fill it in and pass it to Add.
        ''' </summary>
        Public Function CreateNew() As Core.IReceiptReversal Implements Core.IReceiptReversals.CreateNew
            Return New ReceiptReversal
        End Function

        ''' <summary>
        ''' BindingList appends at the end, so Count - 1 is the new row's index; the first Add
        ''' returns 0.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IReceiptReversal) As Integer Implements Core.IReceiptReversals.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function
        Public Sub Fill(ByVal ReceiptNumber As Long, ByVal oTransactions As BusinessObjectCollection) Implements Core.IReceiptReversals.Fill
            FillInformation(ReceiptNumber, oTransactions)
        End Sub

        Private Sub FillInformation(ByVal ReceiptNumber As Long, ByVal oTransactions As BusinessObjectCollection)
            Dim oDetail As ReceiptReversal
            Dim bo As IARTransaction
            Dim amountApplied As Decimal
            Dim amountAppliedOthers As Decimal
            Dim baseAmounts As Decimal
            Dim unappliedAmounts As Decimal
            Dim billedAmounts As Decimal
            ' Assigning Nothing to a Decimal sets it to zero, so every sum starts at 0.
            amountApplied = Nothing
            amountAppliedOthers = Nothing
            baseAmounts = Nothing
            unappliedAmounts = Nothing
            billedAmounts = Nothing
            Dim oARTxns As IARTransactions
            oARTxns = Nothing
            ' Clearing first makes the fill replace, not extend, whatever the list held before.
            Reset()
            ' oTransactions must hold IARTransactions; any other collection type makes this cast
            ' throw InvalidCastException.
            For Each oAR As IARTransaction In CType(oTransactions, IARTransactions)

                ' A fresh query runs for each transaction, filtered by its order number and line.
                ' oARTxns therefore holds every AR row on that order line, including rows from
                ' other receipts.
                oARTxns = GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactions")
                With oARTxns
                    .Filter.Add("OrderNumber", oAR.OrderNumber)
                    .Filter.Add("OrderLineNumber", oAR.OrderLineNumber.ToString)
                    .Fill()
                End With
                ' A transaction whose order line yields no AR rows produces no listing row.
                If oARTxns IsNot Nothing AndAlso oARTxns.Count > 0 Then

                    oDetail = CType(CreateNew(), ReceiptReversal)
                    oDetail.ShipToName = oAR.ShipCustomerInfo.LabelName
                    ' UAR transactions take the fixed description "UAR" and their status from the
                    ' receipt; others take both from the order line.
                    If oAR.Subsystem = "UAR" Then
                        oDetail.ProductDescription = "UAR"
                        oDetail.LineStatus = oAR.ReceiptInfo.ReceiptStatusCodeString
                    Else
                        oDetail.ProductDescription = oAR.OrderLineInfo.ProductDescription
                        oDetail.LineStatus = oAR.OrderLineInfo.LineStatusCodeString
                    End If
                    oDetail.OrderNumber = oAR.OrderNumber
                    oDetail.OrderLineNumber = oAR.OrderLineNumber
                    oDetail.FarTxnNumber = oAR.ARTransactionNumber
                    oDetail.FarTxn = oAR
                    oDetail.FarReceipt = oAR.ParentObject
                    If oAR.VoucherNumber > 0 Then  ' Added UAR refunds to RA.....If a receipt is reversed and a refund is generated from UAR

                        oDetail.VoucherNumber = oAR.VoucherNumber
                    End If

                    For Each bo In oARTxns
                        ' Runs for every row before the type checks, so UAR rows whose order
                        ' number starts with "0" feed TotalUnappliedAmount whichever branch
                        ' follows.
                        If bo.OrderNumber.StartsWith("0") AndAlso bo.Subsystem = "UAR" Then
                            TotalUnappliedAmount += bo.BaseAmount
                        End If
                        ' In this branch only type 2 rows with the same voucher number count, and
                        ' billed types 4, 5 and 6 are skipped. Such a line shows a billed amount
                        ' of 0 and a balance of minus its applied amounts: one matching row with
                        ' base -30.00 gives applied 30.00 and a balance of -30.00.
                        If (oAR.VoucherNumber > 0 AndAlso oAR.TransactionTypeCodeString = "2") Then
                            'this is a refund going back in time. The shouldnt appear on the listing of receipts but 
                            ' shud appear on the amt appld by others column. 

                            If Utilities.StringsEqual(bo.TransactionTypeCodeString, "2") AndAlso Utilities.StringsEqual(oAR.VoucherNumber, bo.VoucherNumber) Then
                                'If this revers was generated from receipt reversal and this payment is from this receipt.
                                If ReceiptNumber = bo.ReceiptNumber Then
                                    amountApplied += bo.BaseAmount * -1
                                Else
                                    amountAppliedOthers += bo.BaseAmount * -1
                                End If
                            End If

                        Else

                            ' Types 4, 5 and 6 add to the billed amount as they are.
                            If bo.TransactionTypeCodeString = "4" OrElse bo.TransactionTypeCodeString = "5" OrElse bo.TransactionTypeCodeString = "6" Then
                                baseAmounts += bo.BaseAmount
                            End If
                            ' Types 1, 3 and 9 are applied amounts and their base amount is
                            ' negated. A row of -60.00 on this receipt adds 60.00 to
                            ' amountApplied, and one on any other receipt adds 60.00 to
                            ' amountAppliedOthers.
                            If bo.TransactionTypeCodeString = "1" OrElse bo.TransactionTypeCodeString = "3" OrElse bo.TransactionTypeCodeString = "9" Then
                                If ReceiptNumber = bo.ReceiptNumber Then
                                    amountApplied += bo.BaseAmount * -1
                                Else
                                    amountAppliedOthers += bo.BaseAmount * -1
                                End If


                            End If

                        End If

                    Next
                    ' Added before rounding, so the total sums the unrounded per-line billed
                    ' amounts.
                    TotalBilledAmount += baseAmounts



                    ' Each amount is rounded for the receipt's currency, formatted as text with
                    ' two decimals and a thousands separator, and converted back to Decimal on
                    ' assignment, so the stored value has two decimal places.
                    oDetail.BilledAmount = Format(Global.CALNENIX.Common.Currency.Round(baseAmounts, CType(oDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00")
                    oDetail.ThisReceiptAmount = Format(Global.CALNENIX.Common.Currency.Round(amountApplied, CType(oDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00")
                    oDetail.OtherReceiptAmount = Format(Global.CALNENIX.Common.Currency.Round(amountAppliedOthers, CType(oDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00")

                    ' Computed from the three stored, already rounded amounts, then rounded and
                    ' formatted again the same way.
                    oDetail.BalanceAmount = oDetail.BilledAmount - (oDetail.ThisReceiptAmount + oDetail.OtherReceiptAmount)
                    oDetail.BalanceAmount = Format(Global.CALNENIX.Common.Currency.Round(oDetail.BalanceAmount, CType(oDetail.FarReceipt, IARReceipt).CurrencyCode), "#,###0.00")
                    Add(oDetail)
                    ' Per-line sums start over here, while TotalBilledAmount and TotalUnappliedAmount
                    ' keep adding across lines.
                    amountApplied = Nothing
                    amountAppliedOthers = Nothing
                    baseAmounts = Nothing
                End If
            Next
        End Sub

        Public Overloads Property TotalBilledAmount As Decimal Implements Core.IReceiptReversals.TotalBilledAmount

        Public Overloads Property TotalUnappliedAmount As Decimal Implements Core.IReceiptReversals.TotalUnappliedAmount
        ''' <summary>
        ''' The only constructor, so every list carries an org and org unit; FillInformation reads
        ''' them through BusinessContext for each query.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            _BusinessContext = New Core.BusinessContext(OrgId, OrgUnitId)
        End Sub

        Private _BusinessContext As Core.BusinessContext
        Public ReadOnly Property BusinessContext As BusinessContext Implements IReceiptReversals.BusinessContext
            Get
                Return Me._BusinessContext
            End Get
        End Property
    End Class
End Namespace
