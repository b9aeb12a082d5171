' Computes response and order figures for a marketing list and exposes them as read-only values.
' Fill hands its filters to CalculateResults, which turns the date bounds into strings, counts
' prospect and customer responses with App.Execute row-count requests, and runs SQL text for order
' totals, list master and list detail through ReturnDataTableQuery. It then derives the five
' figures from those results. The SQL queries are limited to the org and org unit of the
' BusinessContext given to the constructor. Each figure is zero until Fill runs and is reassigned
' by every call that completes.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.MarketingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common.Functions
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace MarketingInfo
''' <summary>
''' Serializable and list-bindable, but kept out of the designer toolbox; its figures change only
''' through Fill.
''' </summary>
<ComponentModel.ToolboxItem(False)> <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
Public Class MarketAnalysis
  Implements CALNENIX.API.Core.IMarketAnalysis

#Region " properties "
  ''' <summary>
  ''' Read from List_Cost on the first list master row; zero when the list code is empty, no row
  ''' matches or the column is null.
  ''' </summary>
  Public ReadOnly Property ListCost() As Decimal Implements CALNENIX.API.Core.IMarketAnalysis.ListCost
    Get
      Return _ListCost
    End Get
  End Property

  ''' <summary>
  ''' Orders per list detail row as a percentage rounded to three decimals; zero when the list has
  ''' no detail rows.
  ''' </summary>
  Public ReadOnly Property ListEffectiveness() As Decimal Implements CALNENIX.API.Core.IMarketAnalysis.ListEffectiveness
    Get
      Return _ListEffectiveness
    End Get
  End Property

  ''' <summary>
  ''' Sum of the prospect response count, the customer response count and the order count.
  ''' </summary>
  Public ReadOnly Property Responses() As Decimal Implements CALNENIX.API.Core.IMarketAnalysis.Responses
    Get
      Return _Responses
    End Get
  End Property

  ''' <summary>
  ''' Sum of base_total_amount over matching order lines with line_status_code 'A'; zero when the
  ''' sum is null.
  ''' </summary>
  Public ReadOnly Property TotalAmount() As Decimal Implements CALNENIX.API.Core.IMarketAnalysis.TotalAmount
    Get
      Return _TotalAmount
    End Get
  End Property

  Public ReadOnly Property TotalOrders() As Decimal Implements CALNENIX.API.Core.IMarketAnalysis.TotalOrders
    Get
      Return _TotalOrders
    End Get
  End Property
#End Region

#Region " class data "
  ''' <summary>
  ''' Assigning Nothing to a Decimal in Visual Basic stores zero, so every Nothing assignment to
  ''' these fields below means zero, not a missing value.
  ''' </summary>
  Private _ListCost As Decimal
  Private _ListEffectiveness As Decimal
  Private _Responses As Decimal
  Private _TotalAmount As Decimal
  Private _TotalOrders As Decimal
  ''' <summary>
  ''' Set only by the constructor; its OrgId and OrgUnitId are appended to every SQL query built
  ''' here.
  ''' </summary>
  Private _BusinessContext As BusinessContext
  Public ReadOnly Property BusinessContext As BusinessContext Implements CALNENIX.API.Core.IMarketAnalysis.BusinessContext
    Get
      Return _BusinessContext
    End Get
  End Property
#End Region
#Region " public methods "
  ''' <summary>
  ''' Empty filter strings leave that filter out of every query.
  ''' </summary>
  Public Sub Fill(CustomerClass As String, CustomerStatus As String, RecordType As String, Subsystem As String, ListCode As String, MarketCode As String, FromDate As Date, ToDate As Date) Implements CALNENIX.API.Core.IMarketAnalysis.Fill
    CalculateResults(CustomerClass, CustomerStatus, RecordType, Subsystem, ListCode, MarketCode, FromDate, ToDate)
  End Sub

#End Region

#Region " private functions "
  ''' <summary>
  ''' All queries run before any field is assigned, so a failing count or query throws out of Fill
  ''' and leaves the figures from the previous call unchanged.
  ''' </summary>
  Private Sub CalculateResults(CustomerClass As String, CustomerStatus As String, RecordType As String, Subsystem As String, ListCode As String, MarketCode As String, pFromDate As Date, pToDate As Date)
    Dim pDsOrders As DataSet = Nothing      ' contains orders count and total amount
    Dim pDsList As DataSet = Nothing        ' contains list cost based on the listcode
    Dim pDsListM As DataSet = Nothing       ' contains clc details - needed for response count
    Dim pCustId As Long
    Dim pProspId As Long
    Dim pFDate As String
    Dim pTDate As String

    Try
      'fromdate and todate
      If IsDBNull(pFromDate) OrElse pFromDate = DateTime.MinValue Then
        pFDate = ""
      Else
        pFDate = pFromDate.ToString
      End If
      If IsDBNull(pToDate) OrElse pToDate = DateTime.MinValue Then
        pTDate = ""
      Else
        pTDate = pToDate.ToString
      End If

      'Figureing out Responses
      pProspId = GetProspectResults(ListCode, MarketCode, CustomerClass, CustomerStatus, RecordType, pFDate, pTDate, Subsystem)
      ' Each count returns 0 when the query returns no rows, because the function then ends
      ' without a Return. A failed query raises an error instead.
      pCustId = GetCustomerResults(ListCode, MarketCode, CustomerClass, CustomerStatus, RecordType, pFDate, pTDate, Subsystem)

      'Get Order Count and Amount, list cost and listcode
      pDsOrders = GetOrderResults(ListCode, MarketCode, CustomerClass, CustomerStatus, RecordType, pFDate, pTDate, Subsystem)
      ' These two queries depend only on the list code, not on the other filters or the dates.
      pDsList = GetListMaster(ListCode)
      pDsListM = GetListMasterDetail(ListCode)

      'checks
      If IsNothing(pDsOrders) = False Then
        ' Orders and amount fall back to zero when the dataset, its first row or the column value
        ' is missing.
        If pDsOrders.Tables(0).Rows.Count > 0 Then 'If there are records
          If IsDBNull(pDsOrders.Tables(0).Rows(0).Item("count")) = False Then ' If Count Exists
            _TotalOrders = CType(pDsOrders.Tables(0).Rows(0).Item("count"), Long)
          Else
            _TotalOrders = Nothing
          End If
          ' An aggregate query without GROUP BY returns one row even when nothing matches, so a
          ' null sum is the usual sign of no matching orders.
          If IsDBNull(pDsOrders.Tables(0).Rows(0).Item("Total_Amount")) = False Then ' If Total Amount exists
            _TotalAmount = CType(pDsOrders.Tables(0).Rows(0).Item("Total_Amount"), Double)
          Else
            _TotalAmount = Nothing
          End If
        Else
          _TotalOrders = Nothing
          _TotalAmount = Nothing
        End If
      Else
        _TotalOrders = Nothing
        _TotalAmount = Nothing
      End If

      ' With an empty list code the query uses 1=2 and returns no rows, leaving ListCost at zero.
      If IsNothing(pDsList) = False Then
        If pDsList.Tables(0).Rows.Count > 0 Then 'If there are records
          If IsDBNull(pDsList.Tables(0).Rows(0).Item("List_Cost")) = False Then ' If Count Exists
            ' The cost is converted to Decimal before it is stored, so any fraction is kept.
            _ListCost = CType(pDsList.Tables(0).Rows(0).Item("List_Cost"), Decimal)
          Else
            _ListCost = Nothing
          End If
        Else
          _ListCost = Nothing
        End If
      Else
        _ListCost = Nothing
      End If
      Dim pLCount As Long
      If IsNothing(pDsListM) = False Then
        If pDsListM.Tables(0).Rows.Count > 0 Then 'If there are records
          pLCount = pDsListM.Tables(0).Rows.Count
        Else
          pLCount = 0
        End If
      Else
        pLCount = 0
      End If

      '' And assigning to Properties
      _Responses = CStr(pProspId + pCustId + _TotalOrders)
      ' Responses has just become prospect plus customer plus order counts, e.g. 5 + 8 + 7 = 20.
      ' Effectiveness divides orders by detail rows, times 100, formatted to three decimals and
      ' parsed back: 7 orders over 300 rows gives 2.333. A zero divisor is skipped so the Decimal
      ' division cannot throw.
      If pLCount <> 0 Then
        _ListEffectiveness = CDbl(Format((_TotalOrders / pLCount * 100), "0.000"))
      Else
        'NO RECORDS TO CALCULATE ON List_Effectiveness
        _ListEffectiveness = Nothing
      End If
      ' The Finally block drops the same references when a query throws; the exception still
      ' reaches the caller of Fill.
      pDsOrders = Nothing
      pDsListM = Nothing
      pDsList = Nothing
    Finally
      If IsNothing(pDsOrders) = False Then pDsOrders = Nothing
      If IsNothing(pDsList) = False Then pDsList = Nothing
      If IsNothing(pDsListM) = False Then pDsListM = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Counts CUS_ACTIVITY rows joined to MKT_PROSPECT on prospect_id whose activity_code starts with
  ''' CONTACTTRACKING, narrowed by each non-empty filter. Class and status are matched on the
  ''' activity row, record type on the prospect row. Throws InvalidOperationException when the
  ''' request does not succeed.
  ''' </summary>
  Private Function GetProspectResults(ListCode As String, MarketCode As String, CusClassCode As String, CusStatusCode As String, RecType As String, DateFrom As String, DateTo As String, Subsystem As String) As Long
    'Response  - Part 1/3 2nd Part of the OR is in another method
    Dim rowCount As RowCountRequest = New RowCountRequest("activity_code")
    rowCount.Tables.Add("CUS_ACTIVITY", "CUS_ACTIVITY")
    rowCount.Tables.Add("MKT_PROSPECT", "MKT_PROSPECT")
    Dim tj As TableJoin = New TableJoin("CUS_MKT", "CUS_ACTIVITY", "MKT_PROSPECT")
    tj.ColumnJoins.Add("prospect_id", "prospect_id", QueryOperatorType.Equal)
    rowCount.TableJoins.Add(tj)
    rowCount.QueryParameters.Add("CUS_ACTIVITY", "activity_code", "activity_code", "CONTACTTRACKING", ParameterDirection.Input, QueryOperatorType.StartsWith)
    If Not String.IsNullOrEmpty(ListCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "List_Code", "List_Code", ListCode)
    If Not String.IsNullOrEmpty(MarketCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Market_Code", "Market_Code", MarketCode)
    If Not String.IsNullOrEmpty(CusClassCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "customer_class_code", "customer_class_code", CusClassCode)
    If Not String.IsNullOrEmpty(CusStatusCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "customer_status_code", "customer_status_code", CusStatusCode)
    If Not String.IsNullOrEmpty(RecType) Then rowCount.QueryParameters.Add("MKT_PROSPECT", "Record_Type", "Record_Type", RecType)
    ' Both date bounds are inclusive here, as in the order query.
    If Not String.IsNullOrEmpty(DateFrom) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Activity_date", "Activity_begin_date", DateFrom, ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual)
    ' The upper bound uses its own parameter name on the same date column so it does not clash
    ' with the lower bound.
    If Not String.IsNullOrEmpty(DateTo) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "activity_date", "activity_end_date", DateTo, ParameterDirection.Input, QueryOperatorType.LessThanOrEqual)
    If Not String.IsNullOrEmpty(Subsystem) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Subsystem", "Subsystem", Subsystem)
    Dim result As IQueryResult = App.Execute(rowCount)
    If result.Success Then
      If result.DataSet.Tables(0).Rows.Count > 0 Then
        Return CType(result.DataSet.Tables(0).Rows(0).Item(0), Long)
      End If
    Else
      Throw New System.InvalidOperationException("The prospect response count query did not succeed.")
    End If
  End Function
  ''' <summary>
  ''' Counts the same CONTACTTRACKING activities joined to CUSTOMER on both the master and sub
  ''' customer ids. Class, status and record type are matched on the customer row, unlike the
  ''' prospect count.
  ''' </summary>
  Public Function GetCustomerResults(ListCode As String, MarketCode As String, CusClassCode As String, CusStatusCode As String, RecType As String, DateFrom As String, DateTo As String, Subsystem As String) As Long
    'Response - Part 2/3
    Dim rowCount As RowCountRequest = New RowCountRequest("activity_code")
    rowCount.Tables.Add("CUS_ACTIVITY", "CUS_ACTIVITY")
    rowCount.Tables.Add("CUSTOMER", "CUSTOMER")
    Dim tj As TableJoin = New TableJoin("CUS_CUSACT", "CUS_ACTIVITY", "CUSTOMER")
    tj.ColumnJoins.Add("master_Customer_id", "master_Customer_id", QueryOperatorType.Equal)
    tj.ColumnJoins.Add("sub_customer_id", "sub_customer_id", QueryOperatorType.Equal)
    rowCount.TableJoins.Add(tj)
    rowCount.QueryParameters.Add("CUS_ACTIVITY", "activity_code", "activity_code", "CONTACTTRACKING", ParameterDirection.Input, QueryOperatorType.StartsWith)
    If Not String.IsNullOrEmpty(ListCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "List_Code", "List_Code", ListCode)
    If Not String.IsNullOrEmpty(MarketCode) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Market_Code", "Market_Code", MarketCode)
    If Not String.IsNullOrEmpty(CusClassCode) Then rowCount.QueryParameters.Add("Customer", "customer_class_code", "customer_class_code", CusClassCode)
    If Not String.IsNullOrEmpty(CusStatusCode) Then rowCount.QueryParameters.Add("Customer", "customer_status_code", "customer_status_code", CusStatusCode)
    If Not String.IsNullOrEmpty(RecType) Then rowCount.QueryParameters.Add("Customer", "Record_Type", "Record_Type", RecType)
    If Not String.IsNullOrEmpty(DateFrom) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Activity_date", "Activity_begin_date", DateFrom, ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual)
    If Not String.IsNullOrEmpty(DateTo) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "activity_date", "activity_end_date", DateTo, ParameterDirection.Input, QueryOperatorType.LessThanOrEqual)
    If Not String.IsNullOrEmpty(Subsystem) Then rowCount.QueryParameters.Add("CUS_ACTIVITY", "Subsystem", "Subsystem", Subsystem)
    Dim result As IQueryResult = App.Execute(rowCount)
    If result.Success Then
      If result.DataSet.Tables(0).Rows.Count > 0 Then
        Return CType(result.DataSet.Tables(0).Rows(0).Item(0), Long)
      End If
    Else
      Throw New System.InvalidOperationException("The customer response count query did not succeed.")
    End If
  End Function

  ''' <summary>
  ''' Builds one aggregate SQL statement, embedding each non-empty filter as text through
  ''' QuoteString. DateFrom and DateTo must not be Nothing because their Length is read directly;
  ''' CalculateResults passes empty strings instead.
  ''' </summary>
  Public Function GetOrderResults(ListCode As String, MarketCode As String, CusClassCode As String, CusStatusCode As String, RecType As String, DateFrom As String, DateTo As String, Subsystem As String) As DataSet
    'Response - Part 3/3
    Dim sb As StringBuilder = New StringBuilder
    With sb
      ' Customer is joined on the ship-to id pair only when a class, status or record type filter
      ' is given; only those three add Customer conditions below, so the table is in FROM exactly
      ' when referenced.
      If Not String.IsNullOrEmpty(CusClassCode) _
          OrElse Not String.IsNullOrEmpty(CusStatusCode) _
          OrElse Not String.IsNullOrEmpty(RecType) Then
        .Append(" Select Count(*) as Count,sum(order_detail.base_total_amount) as Total_Amount from order_detail,Customer ")
        .Append(" where order_detail.ship_master_Customer_id= customer.master_customer_id ")
        .Append(" and order_detail.ship_sub_customer_id= customer.sub_customer_id ")
        .Append(" and order_detail.line_status_code = 'A' ")
      Else
        .Append(" Select Count(*) as Count,sum(order_detail.base_total_amount) as Total_Amount from order_detail ")
        .Append(" where order_detail.line_status_code = 'A' ")
      End If

      ' A Visual Basic <> "" test treats Nothing as empty, matching the IsNullOrEmpty checks
      ' above.
      If ListCode <> "" Then
        .Append(" and Order_detail.List_Code = ")
        .Append(QuoteString(ListCode))
      End If
      If CusClassCode <> "" Then
        .Append(" and Customer.customer_class_code = ")
        .Append(QuoteString(CusClassCode))
      End If
      If CusStatusCode <> "" Then
        .Append(" and Customer.customer_status_code = ")
        .Append(QuoteString(CusStatusCode))
      End If
      If RecType <> "" Then
        .Append(" and Customer.Record_Type = ")
        .Append(QuoteString(RecType))
      End If
      If MarketCode <> "" Then
        .Append(" and order_detail.Market_code = ")
        .Append(QuoteString(MarketCode))
      End If
      If Subsystem <> "" Then
        .Append(" and order_detail.subsystem = ")
        .Append(QuoteString(Subsystem))
      End If
      ' Two bounds give an inclusive BETWEEN. A single bound is inclusive too, so an order dated
      ' exactly on it is kept.
      If (DateFrom.Length > 0 And DateTo.Length > 0) Then
        .Append(" and order_detail.Order_date between ")
        .Append(QuoteString(InvariantDateFormat(DateFrom)))
        .Append(" and ")
        .Append(QuoteString(InvariantDateFormat(DateTo)))
      ElseIf (DateFrom.Length > 0 And DateTo.Length <= 0) Then
        .Append(" and order_detail.Order_date >= ")
        .Append(QuoteString(InvariantDateFormat(DateFrom)))
      ElseIf (DateFrom.Length <= 0 And DateTo.Length > 0) Then
        .Append(" and order_detail.Order_date <= ")
        .Append(QuoteString(InvariantDateFormat(DateTo)))
      End If
      .Append(" and order_detail.ORG_ID = ")
      .Append(QuoteString(BusinessContext.OrgId))
      .Append("  and order_detail.org_unit_id = ")
      .Append(QuoteString(BusinessContext.OrgUnitId))
    End With

    Dim qb As SimpleRequest = New SimpleRequest("ORDER_DETAIL", sb.ToString, vbNullString)
    Using pDs As DataSet = ReturnDataTableQuery(qb)
      Return pDs
    End Using
  End Function

  ''' <summary>
  ''' An empty list code yields the 1=2 query, so callers get an empty table rather than every list.
  ''' </summary>
  Public Function GetListMaster(Optional ListCode As String = "") As DataSet
    Dim pSB As StringBuilder = New StringBuilder

    pSB = New StringBuilder
    ' Return Result Based on Result Code
    If ListCode <> "" Then
      With pSB
        .Append("select * from mkt_list_master where list_code = ")
        .Append(QuoteString(ListCode))
        .Append(" and org_id = ")
        .Append(QuoteString(BusinessContext.OrgId))
        .Append("  and org_unit_id = ")
        .Append(QuoteString(BusinessContext.OrgUnitId))
      End With
    Else
      pSB.Append("select * from mkt_list_master where 1=2")
    End If

    Dim pQueryBuilder As SimpleRequest = New SimpleRequest("mkt_list_master", pSB.ToString, vbNullString)
    Using pDs As DataSet = ReturnDataTableQuery(pQueryBuilder)
      Return pDs
    End Using
  End Function

  ''' <summary>
  ''' CalculateResults counts these rows as the effectiveness divisor.
  ''' </summary>
  Public Function GetListMasterDetail(Optional ListCode As String = "") As DataSet
    Dim pSB As StringBuilder = New StringBuilder
    pSB = New StringBuilder

    ' Return Result Based on Result Code
    If ListCode = "" Then
      pSB.Append("select * from MKT_LIST_DETAIL WHERE 1=2")
    Else
      With pSB
        .Append("select * from MKT_LIST_DETAIL where ")
        ' The code is matched exactly, so only rows of that list add to the effectiveness
        ' divisor.
        .Append(" LIST_CODE = " & QuoteString(ListCode))
      End With
    End If
    ' Appended after either branch; after WHERE 1=2 the statement stays valid and still returns no
    ' rows.
    pSB.Append(" and org_id = ")
    pSB.Append(QuoteString(BusinessContext.OrgId))
    pSB.Append("  and org_unit_id = ")
    pSB.Append(QuoteString(BusinessContext.OrgUnitId))
    Dim pQueryBuilder As SimpleRequest = New SimpleRequest("MKT_LIST_DETAIL", pSB.ToString, vbNullString)
    Using pDs As DataSet = ReturnDataTableQuery(pQueryBuilder)
      Return pDs
    End Using
  End Function

  ''' <summary>
  ''' Runs the request through App.GetData and returns the unpacked DataSet; errors propagate to the
  ''' caller.
  ''' </summary>
  Private Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet
    Dim oRequestSet As RequestSet = Nothing
    Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing
    Try
      oRequestSet = New RequestSet
      oResultSet = App.GetData(pSelectRequest)
      Return oResultSet.Unpack
    Finally
      If Not oRequestSet Is Nothing Then
        oRequestSet.Clear()
        oRequestSet = Nothing
      End If
    End Try
  End Function

#End Region

  ''' <summary>
  ''' These values scope the order, list master and list detail SQL.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)
    _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
  End Sub

End Class
End Namespace
