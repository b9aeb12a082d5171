Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports System.Text
Imports CALNENIX.Enumerations

Namespace AccountingInfo

  <Serializable(), Bindable(True), ListBindable(True), ComponentModel.ToolBoxItem(False)>
  Public Class ReceiptAnalysis
    Implements IReceiptAnalysis

    ''' <summary>
    ''' Cached order-line collection. It is Nothing until ReceiptOrderlineInfo is first read, or
    ''' after that property is set to Nothing.
    ''' </summary>
    Private _ReceiptOrderlineInfo As IBusinessObjectCollection
    Private _ReceiptNumber As String
    Private _ReceiptDate As Date
    Private _ReceiptTypeCode As ICode
    ''' <summary>
    ''' FillInformation sets only this string form, from the receipt_type_code column.
    ''' </summary>
    Private _ReceiptTypeCodeString As String
    Private _ReceiptStatusCode As ICode
    ''' <summary>
    ''' FillInformation sets only this string form, from the receipt_status_code column.
    ''' </summary>
    Private _ReceiptStatusCodeString As String
    Private _Comments As String
    Private _CurrencyCode As String
    Private _BaseAmount As Decimal
    Private _ActualAmount As Decimal
    Private _CreditCardFlag As Boolean
    ''' <summary>
    ''' Back-reference to the owning list, whose BusinessContext gives GetCollection its org and org
    ''' unit. CreateNew and Add set it.
    ''' </summary>
    Private _Container As IReceiptAnalysisList

    ''' <summary>
    ''' Order Orderline Information associated to this Receipt.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>On Demand</materialization>
    Public Property ReceiptOrderlineInfo() As IBusinessObjectCollection Implements IReceiptAnalysis.ReceiptOrderlineInfo
      Get
        ' Loaded on first read only, filtered by the receipt number held at that moment, so a
        ' later change to ReceiptNumber does not reload it. Assigning Nothing through the setter
        ' makes the next read query again. Container must be set first, because GetCollection
        ' reads its BusinessContext.
        If _ReceiptOrderlineInfo Is Nothing Then
          _ReceiptOrderlineInfo = GetCollection(NamespaceEnum.AccountingInfo, "AROrderlineSummaryViewList")
          ' The filter is added before Fill so that only order lines of this receipt are loaded.
          _ReceiptOrderlineInfo.Filter.Add("ReceiptNumber", Me._ReceiptNumber)
          _ReceiptOrderlineInfo.Fill()
        End If
        Return _ReceiptOrderlineInfo
      End Get
      Set(ByVal Value As IBusinessObjectCollection)
        _ReceiptOrderlineInfo = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Number of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptNumber() As String Implements IReceiptAnalysis.ReceiptNumber
      Get
        Return _ReceiptNumber
      End Get
      Set(ByVal Value As String)
        _ReceiptNumber = Value
      End Set
    End Property

    ''' <summary>
    ''' Transaction Date of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptDate() As Date Implements IReceiptAnalysis.ReceiptDate
      Get
        Return _ReceiptDate
      End Get
      Set(ByVal Value As Date)
        _ReceiptDate = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Type Code of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptTypeCode() As ICode Implements IReceiptAnalysis.ReceiptTypeCode
      Get
        Return _ReceiptTypeCode
      End Get
      Set(ByVal Value As ICode)
        _ReceiptTypeCode = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Type Code of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptTypeCodeString() As String Implements IReceiptAnalysis.ReceiptTypeCodeString
      Get
        Return _ReceiptTypeCodeString
      End Get
      Set(ByVal Value As String)
        _ReceiptTypeCodeString = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Status Code of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptStatusCode() As ICode Implements IReceiptAnalysis.ReceiptStatusCode
      Get
        Return _ReceiptStatusCode
      End Get
      Set(ByVal Value As ICode)
        _ReceiptStatusCode = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Status Code of a Receipt or payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ReceiptStatusCodeString() As String Implements IReceiptAnalysis.ReceiptStatusCodeString
      Get
        Return _ReceiptStatusCodeString
      End Get
      Set(ByVal Value As String)
        _ReceiptStatusCodeString = Value
      End Set
    End Property

    ''' <summary>
    ''' Comments used to create a Receipt.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property Comments() As String Implements IReceiptAnalysis.Comments
      Get
        Return _Comments
      End Get
      Set(ByVal Value As String)
        _Comments = Value
      End Set
    End Property

    ''' <summary>
    ''' Currency Code of a Receipt or a payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property CurrencyCode() As String Implements IReceiptAnalysis.CurrencyCode
      Get
        Return _CurrencyCode
      End Get
      Set(ByVal Value As String)
        _CurrencyCode = Value
      End Set
    End Property

    ''' <summary>
    ''' Base Amount of a Receipt or a payment transaction.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property BaseAmount() As Decimal Implements IReceiptAnalysis.BaseAmount
      Get
        Return _BaseAmount
      End Get
      Set(ByVal Value As Decimal)
        _BaseAmount = Value
      End Set
    End Property

    ''' <summary>
    ''' Receipt Actual Amount.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property ActualAmount() As Decimal Implements IReceiptAnalysis.ActualAmount
      Get
        Return _ActualAmount
      End Get
      Set(ByVal Value As Decimal)
        _ActualAmount = Value
      End Set
    End Property

    ''' <summary>
    ''' Container holds a reference to the list object.
    ''' </summary>
    ''' <exposed>No</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property Container() As IReceiptAnalysisList Implements IReceiptAnalysis.Container
      Get
        Return _Container
      End Get
      Set(value As IReceiptAnalysisList)
        _Container = value
      End Set
    End Property

    ''' <summary>
    ''' Both overloads look up collections in the org and org unit of the owning list, so they fail
    ''' if Container is Nothing.
    ''' </summary>
    Private Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection
      Return [Global].GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
    End Function

    ''' <summary>
    ''' Variant that passes a type, a name and a parent object instead of a namespace and a type
    ''' name.
    ''' </summary>
    Private Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection
      Return [Global].GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
    End Function

    ''' <summary>
    ''' CreditCard Flag.
    ''' </summary>
    ''' <exposed>Yes</exposed>
    ''' <materialization>Immediate</materialization>
    Public Property CreditCardFlag() As Boolean Implements IReceiptAnalysis.CreditCardFlag
      Get
        Return _CreditCardFlag
      End Get
      Set(ByVal Value As Boolean)
        _CreditCardFlag = Value
      End Set
    End Property

    ''' <summary>
    ''' Auto-implemented. FillInformation sets it True when the query's PayPal_Flag column is 'Y',
    ''' which the SQL derives from whether paypal_transaction_id is null.
    ''' </summary>
    Public Property PayPalFlag As Boolean _
    Implements IReceiptAnalysis.PayPalFlag

  End Class

  ''' <summary>
  ''' ReceiptAnalysisList
  ''' </summary>
  ''' <pluralName>ReceiptAnalysisList</pluralName>
  ''' <exposed>Yes</exposed>
  ''' <materialization>On Demand</materialization>
  ''' 
  <Serializable(), Bindable(True), ComponentModel.ToolBoxItem(False), ListBindable(True)>
  Public Class ReceiptAnalysisList
    Inherits BindingList(Of IReceiptAnalysis)
    Implements IReceiptAnalysisList

    Dim _TotalBilledAmount As Decimal
    Dim _TotalPaidAmount As Decimal
    Dim _TotalAdjustment As Decimal
    Dim _TotalRefundAmount As Decimal
    Dim _TotalScheduledAmount As Decimal
    Dim _TotalBalanceAmount As Decimal
    Dim _TotalUnappliedAmount As Decimal
    Dim _TotalNetBalanceAmount As Decimal
    ''' <summary>
    ''' Assigned only in the constructor. Its OrgId and OrgUnitId restrict every query this list
    ''' runs and the order-line lookups of its items.
    ''' </summary>
    Dim _BusinessContext As BusinessContext

    ''' <summary>
    ''' Lets other code raise ListChanged on this list, for example after changing an item in place,
    ''' so that bound controls refresh.
    ''' </summary>
    Public Sub RaiseListChangedEvenet(e As ListChangedEventArgs) Implements IReceiptAnalysisList.RaiseListChangedEvenet
      OnListChanged(e)
    End Sub

    ''' <summary>
    ''' Dispose of this list and its contents
    ''' </summary>
    Public Sub Dispose() Implements IReceiptAnalysisList.Dispose
      ' Items that implement IDisposable are disposed before Clear empties the list; other items
      ' are only removed.
      For Each obj As IReceiptAnalysis In Me.Items
        If TypeOf obj Is IDisposable Then CType(obj, IDisposable).Dispose()
      Next
      Me.Clear()

    End Sub

    Public ReadOnly Property Item(Index As Integer) _
      As IReceiptAnalysis Implements IReceiptAnalysisList.Item
      Get
        ' An index outside 0 to Count - 1 raises CalnenixException instead of the BindingList
        ' out-of-range error.
        If Index >= 0 AndAlso Index < Me.Count Then
          Return Me.Items(Index)
        Else
          Throw New Exceptions.CalnenixException("Invalid Index Specified.")
        End If
      End Get
    End Property

    ''' <summary>
    ''' Empties the list without disposing items. FillInformation calls it before loading new rows.
    ''' </summary>
    Public Sub Reset() Implements IReceiptAnalysisList.Reset
      Me.Clear()
    End Sub

    Public Function CreateNew() As IReceiptAnalysis _
      Implements IReceiptAnalysisList.CreateNew
      ' The new object refers to this list but is not yet in it, so Add must still be called to
      ' append it.
      Dim obj As New ReceiptAnalysis
      obj.Container = Me
      Return obj
    End Function

    Public Function Add(Item As IReceiptAnalysis) _
    As Integer Implements IReceiptAnalysisList.Add
      ' Container is set again here so that items created elsewhere also get this list's org
      ' context. The return value is the index of the appended item, e.g. 2 when the list held two
      ' items.
      Item.Container = Me
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer,
                    ByVal FillBy As String, ByVal FromDate As String,
                    ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String) Implements IReceiptAnalysisList.Fill

      ' Fill replaces the current contents with the rows the query returns.
      Me.FillInformation(MasterCustomerId, SubCustomerId, FillBy, FromDate, ToDate, Subsystem, OrderNo)

    End Sub

    ''' <summary>
    ''' Builds the query in this order: the select on far_receipt, then an IN subquery on far_txn
    ''' that every later condition extends, then the closing parenthesis. Every filter below
    ''' therefore applies to far_txn rows. A receipt is returned once if any of its transactions
    ''' with type code '1' or '9' match.
    ''' </summary>
    Private Sub FillInformation(ByVal MasterCustomerId As String,
                                ByVal SubCustomerId As Integer,
                                ByVal FillBy As String,
                                ByVal FromDate As String,
                                ByVal ToDate As String,
                                ByVal Subsystem As String,
                                ByVal OrderNo As String)
      Dim oData As DataSet = Nothing
      Dim oReceiptAnalysis As ReceiptAnalysis
      Dim iRow As Integer
      Dim lSQL As New System.Text.StringBuilder
      Dim myRequest As SimpleRequest = Nothing

      Dim iReceiptStaleDateDuration As Integer

      With lSQL
        .Length = 0
        .Append(" select distinct receipt_no, receipt_type_code, currency_code, base_amount, actual_amount, receipt_date, comments, receipt_status_code, Credit_Card_flag ")
        .Append(" , case when paypal_transaction_id is null then 'N' else 'Y' end as PayPal_Flag ")
        .Append(" From far_receipt ")
        .Append(" Where receipt_no IN  ( SELECT  receipt_no from far_txn where txn_type_code in ('1','9')  ")

        ' FillBy picks which customer columns of far_txn must match MasterCustomerId and
        ' SubCustomerId. Combined modes join column pairs with OR inside one parenthesised group,
        ' so 'BILL-SHIP' for customer 100 / 0 matches rows where either the ship pair or the bill
        ' pair is 100 / 0. Any other FillBy value adds no customer condition.
        If FillBy = "BILL" Then
          .Append(" And Bill_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString)
        ElseIf FillBy = "SHIP" Then
          .Append(" And Ship_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString)
        ElseIf FillBy = "PAYOR" Then
          .Append(" And Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Sub_Customer_Id = " & SubCustomerId.ToString)
        ElseIf FillBy = "BILL-SHIP" Then
          .Append(" And (( Ship_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString & ")")
          .Append(" OR (Bill_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString & "))")
        ElseIf FillBy = "PAYOR-SHIP" Then
          .Append(" And (( Ship_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString & ")")
          .Append(" OR (Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Sub_Customer_Id = " & SubCustomerId.ToString & "))")
        ElseIf FillBy = "PAYOR-BILL" Then
          .Append(" And (( Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Sub_Customer_Id = " & SubCustomerId.ToString & ")")
          .Append(" OR (Bill_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString & "))")
        ElseIf FillBy = "ANY" Then
          .Append(" And (( Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Sub_Customer_Id = " & SubCustomerId.ToString & ")")
          .Append(" OR (Ship_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Ship_Sub_Customer_Id = " & SubCustomerId.ToString & ")")
          .Append(" OR (Bill_Master_Customer_Id = " & Common.QuoteString(MasterCustomerId))
          .Append(" And Bill_Sub_Customer_Id = " & SubCustomerId.ToString & "))")
        End If

        ' Org and org unit come from the list's BusinessContext and are applied whatever the other
        ' arguments are.
        .Append(" And org_id = " & Common.QuoteString(Me.BusinessContext.OrgId))
        .Append(" And org_unit_id = " & Common.QuoteString(Me.BusinessContext.OrgUnitId))

        ' With an order number, FromDate is ignored and no lower date bound is applied at all.
        ' Without one, a blank FromDate is defaulted below.
        If OrderNo = "" Then
          If FromDate = "" Then
            FromDate = [Global].App.ServerDateTime.Date.ToShortDateString

            ' DefaultFinancialAnalysis for the org unit is used as a number of months to look
            ' back. For 3, the lower bound becomes the server date three months earlier. For 0 or
            ' less it stays at the server date, so only transactions from that day onward are
            ' included.
            iReceiptStaleDateDuration = CachedApplicationData.
                                       ApplicationDataCache.
                                       ApplicationOrganizationUnit(BusinessContext.OrgId, BusinessContext.OrgUnitId).
                                       DefaultFinancialAnalysis
            If iReceiptStaleDateDuration > 0 Then
              FromDate = CDate(FromDate).AddMonths(-(iReceiptStaleDateDuration)).ToShortDateString
            End If

          End If
          .Append(" And txn_date >= " & Common.QuoteString(Common.InvariantDateFormat(FromDate)))
        End If

        ' ToDate applies whenever it is given, including together with an order number. A blank
        ' Subsystem or OrderNo adds no condition.
        If Not ToDate = "" Then
          .Append(" And txn_date <= " & Common.QuoteString(Common.InvariantDateFormat(ToDate)))
        End If
        If Not Subsystem = "" Then
          .Append(" And Subsystem = " & Common.QuoteString(Subsystem))
        End If
        If Not OrderNo = "" Then
          .Append(" And order_no = " & Common.QuoteString(OrderNo))
        End If
        ' Closes the IN subquery opened by the far_txn select, so it must stay after every
        ' appended condition.
        .Append(" )")
      End With

      ' The statement is sent as a SimpleRequest named OrderTransactions.
      myRequest = New SimpleRequest("OrderTransactions", lSQL.ToString, Nothing)
      oData = Me.ReturnDataTableQuery(myRequest)

      ' The list is always cleared, so an empty result leaves it empty.
      Reset()
      ' A Nothing DataSet, a DataSet with no tables, and a first table with no rows all leave the
      ' list empty after Reset.
      If Not oData Is Nothing Then
        If oData.Tables.Count > 0 Then
          If oData.Tables(0).Rows.Count > 0 Then
            For iRow = 0 To oData.Tables(0).Rows.Count - 1
              ' CreateNew links the item to this list so that its order lines can be loaded later.
              oReceiptAnalysis = CType(CreateNew(), ReceiptAnalysis)

              With oData.Tables(0).Rows(iRow)
                oReceiptAnalysis.ReceiptNumber = CStr(.Item("receipt_no"))
                oReceiptAnalysis.ReceiptDate = .Item("receipt_date")
                oReceiptAnalysis.ReceiptStatusCodeString = CStr(.Item("receipt_status_code"))
                oReceiptAnalysis.ReceiptTypeCodeString = CStr(.Item("receipt_type_code"))
                ' A DBNull comment gives an empty ToString, so null and empty comments both become
                ' an empty string. The other string columns go straight through CStr.
                If .Item("Comments").ToString.Length = 0 Then
                  oReceiptAnalysis.Comments = ""
                Else
                  oReceiptAnalysis.Comments = CStr(.Item("Comments"))
                End If
                oReceiptAnalysis.CurrencyCode = CStr(.Item("currency_code"))
                oReceiptAnalysis.BaseAmount = CDec(.Item("base_amount"))
                oReceiptAnalysis.ActualAmount = CDec(.Item("actual_amount"))
                ' Only the exact value 'Y' sets the flag; any other value gives False.
                oReceiptAnalysis.CreditCardFlag = (.Item("Credit_Card_flag") = "Y")
                oReceiptAnalysis.PayPalFlag = (.Item("PayPal_Flag") = "Y")
              End With

              ' Add sets Container again and appends the item, so items appear in the order the
              ' DataSet holds the rows.
              Me.Add(oReceiptAnalysis)
            Next
          End If
        End If
      End If

    End Sub

    ''' <summary>
    ''' GetData runs the request and Unpack turns its result into a DataSet. Any exception goes back
    ''' to the caller. Because FillInformation calls Reset only after this returns, a failed query
    ''' leaves the list's previous contents in place.
    ''' </summary>
    Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
      Dim myRequestSet As RequestSet = Nothing
      Dim myResultSet As Interfaces.IResultSet = Nothing
      Dim oData As DataSet = Nothing
      Try
        myRequestSet = New RequestSet
        myResultSet = [Global].App.GetData(pSelectRequest)
        oData = myResultSet.Unpack

      Catch ex As Exception
        Throw ex
      Finally
        If myRequestSet IsNot Nothing Then
          myRequestSet.Clear()
          myRequestSet = Nothing
        End If
      End Try

      Return oData
    End Function

    ''' <summary>
    ''' The org and org unit given here set the scope of every later Fill and of the items'
    ''' order-line lookups. BusinessContext has no setter, so this is the only place the context
    ''' object is assigned.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
    End Sub

    Public ReadOnly Property BusinessContext() As BusinessContext Implements IReceiptAnalysisList.BusinessContext
      Get
        Return _BusinessContext
      End Get
    End Property
  End Class

End Namespace
