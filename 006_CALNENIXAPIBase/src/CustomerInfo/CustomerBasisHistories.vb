' Keeps customer basis history rows consistent and offers to reprice the pending membership
' renewal orders they affect. Validate first sets each row's EndDate from the next later row of
' the same customer and category. It then looks up pending MBR renewal lines for the customer and
' raises a confirmation issue when some exist. The user's answer is stored in _IsRecalculateOrders
' during a later validation. After a successful save, a YES answer reprices the cached orders,
' using _OrderNumberList to find the lines, and saves them.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Base.OrderInfo

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerBasisHistories
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerBasisHistories

#Region " Variables "

    ''' <summary>
    ''' Holds "order:line" keys filled by GetOrdersToRecalculate and read by RecalculateOrders.
    ''' </summary>
    Private _OrderNumberList As ArrayList
    Private _IsRecalculateOrders As Boolean
    ''' <summary>
    ''' Cached result of GetOrdersToRecalculate; once it is non-Nothing, later validations and
    ''' RecalculateOrders reuse it.
    ''' </summary>
    Private _RenewedMasters As OrderInfo.OrderMasters
    Private _MasterCustomerId As String
    Private _SubCustomerId As Integer

#End Region 'Variables

#Region " Constructors and Dispose "

    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Overrides "

    ''' <summary>
    ''' End dates are fixed before the confirmation check, and the base result alone decides the
    ''' return value.
    ''' </summary>
    Protected Overrides Function Validate() As Boolean
      UpdateEndDates()

      ValidateAndConfirmRecalculation()
      Return MyBase.Validate()
    End Function

#End Region

#Region " Private methods "

    Private Function ValidateAndConfirmRecalculation() As Boolean
      Dim confirmUserResponse As Boolean = False
      Dim result As Boolean = True
      Dim issueKey As String = GetRecalculateConfirmationForRenewedOrders.GetKey(Me)

      ' Reset on every validation, so a save only recalculates when a YES answer was read in this
      ' same pass.
      _IsRecalculateOrders = False
      ' Three cases: a responded issue records the answer; an issue still awaiting a response
      ' leaves the flag False; and with no issue yet, one is raised when renewed orders exist.
      If Me.ValidationIssues.Contains(issueKey) Then
        If Me.ValidationIssues.Item(issueKey).Responded Then
          confirmUserResponse = True
          If Me.ValidationIssues.Item(issueKey).Response.StandardResponseValue = API.Core.Validation.StandardResponseEnum.YES Then _
           _IsRecalculateOrders = True
        End If
      Else
        If Me.RenewedProformaOrders IsNot Nothing AndAlso Me.RenewedProformaOrders.Count > 0 Then
          GetRecalculateConfirmationForRenewedOrders.Assert(True, Me)
          confirmUserResponse = False
        End If
      End If
      If confirmUserResponse Then GetRecalculateConfirmationForRenewedOrders.Assert(False, Me)

      Return result

    End Function

    Private Function RenewedProformaOrders() As OrderInfo.OrderMasters

      ' A Nothing result is not cached, so the query runs again on the next call.
      If _RenewedMasters Is Nothing Then _RenewedMasters = GetOrdersToRecalculate()

      Return _RenewedMasters

    End Function

    Private Function GetOrdersToRecalculate() As OrderInfo.OrderMasters

      Dim dsActivities As DataSet = Nothing
      Dim filter As API.Core.IFilterItem
      Dim OrderNumberRequest As DataAccess.SimpleRequest = Nothing
      Dim query As New System.Text.StringBuilder
      Dim renewedMsters As OrderInfo.OrderMasters = DirectCast(GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderMasters"), OrderInfo.OrderMasters)

      _OrderNumberList = New ArrayList

      ' The customer comes from the first row or, for an empty list, from a parent ICustomer.
      ' Without either, Nothing is returned.
      If Me.Count > 0 Then
        _MasterCustomerId = Me(0).MasterCustomerId
        _SubCustomerId = Me(0).SubCustomerId
      ElseIf Me.Count = 0 AndAlso Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is ICustomer Then
        _MasterCustomerId = DirectCast(Me.ParentObject, ICustomer).MasterCustomerId
        _SubCustomerId = DirectCast(Me.ParentObject, ICustomer).SubCustomerId
      Else
        Return Nothing
      End If

      Try
        With query
          ' Selects pending ('P') MBR lines shipped to this customer that carry a dues schedule
          ' and an original order number.
          .Append(" select order_no,order_line_no,dues_schedule_Id from order_detail where ")
          .Append("Ship_Master_Customer_Id = " & CALNENIX.Common.Functions.QuoteString(_MasterCustomerId))
          .Append(" and Ship_Sub_Customer_Id = " & _SubCustomerId.ToString)
          .Append(" and Subsystem = 'MBR'")
          .Append(" and Line_Status_Code = 'P'")
          .Append(" and Dues_Schedule_Id is not NULL ")
          .Append(" and Original_Order_No is not NULL")

        End With

        OrderNumberRequest = New DataAccess.SimpleRequest("OrderCount", query.ToString, Nothing)
        dsActivities = ReturnDataTableQuery(OrderNumberRequest)

        ' Get orders and order lines of Member Renewal of  Subsystem  MBR  based on dues schedule Id
        If dsActivities IsNot Nothing AndAlso dsActivities.Tables.Count > 0 AndAlso dsActivities.Tables(0).Rows.Count > 0 AndAlso dsActivities.Tables(0).Rows(0)(0) > 0 Then
          For Each row As DataRow In dsActivities.Tables(0).Rows
            _OrderNumberList.Add(row("order_no") & ":" & row("order_line_no"))
            filter = New Core.FilterItem("order_no=" & Common.Functions.QuoteString(CStr(row("order_no"))))
            ' The orders collection is filled once per matching row with an order_no filter, so an
            ' order with several matching lines is filled once for each.
            renewedMsters.Fill(False, filter, False, True)
          Next
        End If

        ' Returned even when no rows matched, so an empty collection is cached and no confirmation
        ' is raised.
        Return renewedMsters

      Finally
        OrderNumberRequest = Nothing
        If dsActivities IsNot Nothing Then
          dsActivities.Dispose()
          dsActivities = Nothing
        End If
      End Try

    End Function

    ''' <summary>
    ''' On a failed query, an SQLValidationIssue is added and the function ends without Return,
    ''' yielding Nothing.
    ''' </summary>
    Private Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SimpleRequest) As DataSet

      Dim requestSet As DataAccess.RequestSet = Nothing
      Dim myResultSet As CALNENIX.Interfaces.IResultSet = Nothing
      Dim myDataSet As DataSet = Nothing


      Try
        requestSet = New DataAccess.RequestSet()
        myResultSet = CALNENIX.Global.App.GetData(pSelectRequest)
        myDataSet = myResultSet.Unpack()
        Return myDataSet

      Catch ex As Exception

        Me.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))

      Finally
        If Not requestSet Is Nothing Then
          requestSet.Clear()
          requestSet = Nothing
        End If
      End Try

    End Function

    Private Sub UpdateEndDates()

      Dim oldCustomerBasisHistory As ICustomerBasisHistory = Nothing
      Dim customerBasisHistory As ICustomerBasisHistory = Nothing

      ' The descending sort puts the latest StartDate first within each customer and category, so
      ' the previous loop item is the next later row of the same group.
      Me.Sort(New SortPropertyInfo() {New SortPropertyInfo("MasterCustomerId", Enumerations.SortDirection.DESC), _
                                      New SortPropertyInfo("SubCustomerId", Enumerations.SortDirection.DESC), _
                                      New SortPropertyInfo("BasisCategoryCode", Enumerations.SortDirection.DESC), _
                                      New SortPropertyInfo("StartDate", Enumerations.SortDirection.DESC)
                                     })

      For Each customerBasisHistory In Me

        If oldCustomerBasisHistory IsNot Nothing Then
          With customerBasisHistory
            If .MasterCustomerId = oldCustomerBasisHistory.MasterCustomerId _
               AndAlso .SubCustomerId = oldCustomerBasisHistory.SubCustomerId _
               AndAlso .BasisCategoryCodeString = oldCustomerBasisHistory.BasisCategoryCodeString Then
              ' A row starting at D that is followed by one starting at D2 gets EndDate D2 minus
              ' one day; the latest row of each group keeps its EndDate.
              customerBasisHistory.EndDate = oldCustomerBasisHistory.StartDate.AddDays(-1)
            End If
          End With
        End If
        oldCustomerBasisHistory = customerBasisHistory
      Next

    End Sub

    ''' <summary>
    ''' Runs only when the save succeeded and the user answered YES during validation.
    ''' </summary>
    Private Sub CustomerBasisHistories_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      If SaveSuccessful AndAlso _IsRecalculateOrders Then
        RecalculateOrders()
      End If
    End Sub

    Private Function RecalculateOrders() As Boolean

      Dim renewedOrders As OrderInfo.OrderMasters = Me.RenewedProformaOrders
      Dim orderNumber() As String
      Dim resultListSuccess As Boolean = True
      Dim orderDetail As OrderInfo.OrderDetail
      Dim CriteriaList As Collections.Specialized.ListDictionary

      ' Iterate through the order list and recalculate the pricing if the pricing changes 
      If _OrderNumberList.Count > 0 Then
        For i As Integer = 0 To _OrderNumberList.Count - 1
          ' For each key, every renewed order's Details are searched for that order and line
          ' number; "1001:2" gives OrderNumber 1001 and OrderLineNumber 2, and lines are
          ' recomputed only when ComputePricing returns True.
          orderNumber = Split(_OrderNumberList.Item(i), ":")
          For Each order As OrderInfo.OrderMaster In renewedOrders
            CriteriaList = New Collections.Specialized.ListDictionary
            CriteriaList.Add("OrderNumber", orderNumber(0))
            CriteriaList.Add("OrderLineNumber", CInt(orderNumber(1)))
            orderDetail = DirectCast(order.Details.FindObject(CriteriaList), OrderInfo.OrderDetail)

            If orderDetail IsNot Nothing Then
              If orderDetail.ComputePricing() Then order.RecomputeOrderLines("DuesSchedule", "", orderDetail.OrderLineNumber)
            End If
          Next
        Next
        ' All renewed orders are saved in one call after the loop. With an empty key list, nothing
        ' is saved and True is returned.
        resultListSuccess = renewedOrders.Save
      End If

      Return resultListSuccess

    End Function

#End Region

  End Class
End Namespace
