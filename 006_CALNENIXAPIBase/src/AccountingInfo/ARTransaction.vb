' Extends the generated accounts-receivable transaction with numbering, a receipt-type lookup,
' comment inheritance from a parent receipt, and creation of write-offs for unapplied receipt
' amounts. A new row gets its transaction number right after the base class builds it. Validate
' copies the owning receipt's comments unless the transaction is marked as reversed.
' WriteOffUnappliedReceipt runs a series of checks: a non-zero amount, an assertion against the
' posted total for the order, and a date after the GL close date. It then builds one posted
' transaction with two offsetting detail lines and fills in company numbers from GL account
' masters. Any failed check records an issue and returns Nothing.
Option Strict Off
Option Explicit On

Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccountingInfo

Namespace AccountingInfo

<Serializable()> Public Class ARTransaction
  Inherits CALNENIX.API.Generated.AccountingInfo.ARTransaction

  Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)

  End Sub

  Sub New()
    MyBase.New()
  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()
    ' The base must build the row first; the number comes from the FAR_TXN counter, so each new
    ' row gets its own transaction number.
    ARTransactionNumber = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")
  End Sub

  Public Overrides ReadOnly Property ReceiptTypeCodeDescription As String
    Get
      ' A transaction with no linked receipt reports an empty description instead of failing.
      If ReceiptInfo IsNot Nothing Then
        Return ReceiptInfo.ReceiptTypeCode.Description
      End If
      Return String.Empty
    End Get
  End Property

  Public Overrides Property BaseAmount() As Decimal
    Get
      Return MyBase.BaseAmount
    End Get
    Set(value As Decimal)
      MyBase.BaseAmount = value
    End Set
  End Property

  Public Overrides Property ActualAmount() As Decimal
    Get
      Return MyBase.ActualAmount
    End Get
    Set(value As Decimal)
      MyBase.ActualAmount = value
    End Set
  End Property

  Public Overrides Property Xrate() As Decimal
    Get
      Return MyBase.Xrate
    End Get
    Set(value As Decimal)
      MyBase.Xrate = value
    End Set
  End Property

  Public Overrides Property ActualCurrencyCode() As String
    Get
      Return MyBase.ActualCurrencyCode
    End Get
    Set(value As String)
      MyBase.ActualCurrencyCode = value
    End Set
  End Property

  Public Overrides Sub Validate()
    If Me.Container IsNot Nothing Then
      If Me.Container.ParentObject IsNot Nothing Then
        ' Only a transaction held in a receipt's collection takes the receipt's comments. Comments
        ' containing "Reversed" are left untouched.
        If TypeOf Me.Container.ParentObject Is IARReceipt AndAlso Not Comments.Contains("Reversed") Then
          Comments = CType(Me.Container.ParentObject, IARReceipt).Comments
        End If
      End If
    End If
  End Sub

  Private _CalledFromActualAmount As Boolean

  Public Overrides Function WriteOffUnappliedReceipt(ByVal Amount As Decimal, ByVal TransactionDate As Date, ByVal WriteOffAccount As String, ByVal Comments As String) As IARTransactions

    ' A zero amount records the issue and stops before any collection is read.
    If Amount = 0 Then
      AmountToWriteOffCannotBeZero.Assert(True, Me)
      Return Nothing
    End If

    Dim collReceiptTxns As IARTransactions
    Dim ExtantWriteOffAmount As Decimal = 0
    ' This sums BaseAmount over every posted transaction for the same order. For example, posted
    ' rows of 100 and -30 give 70. That total and Amount go to the assertion below.
    collReceiptTxns = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)

    With collReceiptTxns
      .Filter.Add("OrderNumber", OrderNumber)
      .Filter.Add("PostedFlag", "Y")
      .Fill()
      If .Count > 0 Then
        For Each ReceiptTransaction As IARTransaction In collReceiptTxns
          ExtantWriteOffAmount += ReceiptTransaction.BaseAmount
        Next
      End If
    End With

    If AmountToWriteWillCreateImproperTransactionIssue.Assert(Me, Amount, ExtantWriteOffAmount) = True Then
      Return Nothing
    End If

    ' The date must be strictly later than the organization's GL close date, so a date equal to
    ' the close date is rejected.
    If TransactionDate <= CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).GLCloseDate Then
      ValidationIssues.Add(New InvalidTransactionDateForWriteOffIssue(Me,
                                                "Write-Off Transaction date should be greater than GL Close Date"))
      Return Nothing
    End If

    Dim receiptWriteOffTxns As IARTransactions
    receiptWriteOffTxns = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
    Dim receiptWriteOffTxn As IARTransaction = receiptWriteOffTxns.CreateNew
    With receiptWriteOffTxn
      .OrderNumber = OrderNumber
      .Subsystem = Subsystem

      ' A batch is set only when financial batches exist for this organization and unit and the
      ' current open batch is of AR type. Otherwise Batch keeps its default.
      If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
        Dim collARBatches As IARBatches = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)
        Dim arbBatch As IARBatch = collARBatches.CurrentOpenBatch()
        If arbBatch.BatchType = BatchType.AR Then
          .Batch = arbBatch.Batch
        End If
      End If

      .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
      .OrganizationId = BusinessContext.OrgId
      .OrganizationUnitId = BusinessContext.OrgUnitId
      .BillMasterCustomerId = BillMasterCustomerId
      .BillSubCustomerId = BillSubCustomerId
      .ShipMasterCustomerId = ShipMasterCustomerId
      .ShipSubCustomerId = ShipSubCustomerId
      .TransactionDate = TransactionDate
      .TransactionTypeCode = .TransactionTypeCode.List("5").ToCodeObject
      .Xrate = Xrate
      .XrateDate = XrateDate
      .ActualCurrencyCode = ActualCurrencyCode
      .BaseAmount = Amount
      .PostedFlag = True
      .Comments = Comments
      .GLTransactionNumber = 0
    End With
    ' The returned collection holds only this new transaction.
    receiptWriteOffTxns.Add(receiptWriteOffTxn)

    With receiptWriteOffTxn
      ' An empty write-off account falls back to the unearned income account of the first GL
      ' system account entry for this organization and unit. If that is also empty, nothing is
      ' returned.
      If WriteOffAccount.Length = 0 Then
        WriteOffAccount = CachedApplicationData.ApplicationDataCache.GLSystemAccounts(BusinessContext.OrgId, BusinessContext.OrgUnitId)(0).UnearnedIncomeAccountString
        If WriteOffAccount.Length = 0 Then
          CouldNotFindWriteOffAccountForUnappliedReceiptIssue.Assert(True, Me)
          Return Nothing
        End If
      End If

      Dim UnappliedReceiptAccountString As String = CachedApplicationData.ApplicationDataCache.GLSystemAccounts(BusinessContext.OrgId, BusinessContext.OrgUnitId)(0).UnappliedReceiptAccountString
      If UnappliedReceiptAccountString.Length = 0 Then
        CouldNotFindUnappliedReceiptAccountIssue.Assert(True, Me)
        Return Nothing
      End If

      Dim collGLAccountMasters As IGLAccountMasters
      collGLAccountMasters = CType(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
      With collGLAccountMasters
        ' Both account strings are quoted into a single IN filter, so one Fill loads the masters
        ' for both detail lines.
        .Filter.Add(New Core.FilterItem(" account in " & "(" & QuoteString(WriteOffAccount) & "," _
                              & QuoteString(UnappliedReceiptAccountString) & ")"))
        .Fill()
      End With

      Dim RcptWriteOffTransactionDetail As IARTransactionDetail = .Details.CreateNew
      With RcptWriteOffTransactionDetail
        .Account = WriteOffAccount
        ' The two details offset each other. For Amount 50, the write-off line gets -50 and the
        ' unapplied receipt line gets +50, netting to zero.
        .BaseAmount = Amount * -1
        .TransactionFunctionCode = "WRITEOFF"
      End With
      .Details.Add(RcptWriteOffTransactionDetail)

      Dim XchangeRateTransactionDetail As IARTransactionDetail = .Details.CreateNew
      With XchangeRateTransactionDetail
        .BaseAmount = Amount
        .Account = UnappliedReceiptAccountString
        .TransactionFunctionCode = "PPL"
      End With
      .Details.Add(XchangeRateTransactionDetail)

      ' Each detail takes the company number of its matching account master. A detail whose
      ' account has no master keeps its company number unset.
      For Each oTxnDetail As IARTransactionDetail In .Details
        With oTxnDetail
          Dim oGLAccountMaster As IGLAccountMaster
          oGLAccountMaster = CType(collGLAccountMasters.FindObject("Account", .Account), IGLAccountMaster)
          If oGLAccountMaster IsNot Nothing Then
            .CompanyNumber = oGLAccountMaster.CompanyNumberString
          End If
        End With
      Next
    End With

    Return receiptWriteOffTxns

  End Function

End Class
End Namespace
