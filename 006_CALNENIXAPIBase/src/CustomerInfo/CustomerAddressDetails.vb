#Region " Imports "

Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo

#End Region

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerAddressDetails
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressDetails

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

    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub
#End Region

#Region " Overrides "

    ''' <remarks>Added filter for checking CustomerAddress in other Order tables </remarks>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      ' When the check fails, the item stays in the list and the reason is left as a validation
      ' issue; nothing is thrown.
      If Me.CanDeleteAddressDetail(Me(index)) Then
        MyBase.RemoveItem(index)
      End If
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Check if the detail  row can be deleted. If the detail is being used in orders, then this function will
    ''' return a value of false and exit. It returns true on successful check.
    ''' </summary>
    ''' <param name="Item">Item being deleted from address details list.</param>
    Private ReadOnly Property CanDeleteAddressDetail(ByVal Item As ICustomerAddressDetail) As Boolean
      Get
        Dim query As New System.Text.StringBuilder
        Dim request As DataAccess.SimpleRequest

        With Item

          ' PrioritySeq 0 marks the primary detail. Any matching row for this customer and address
          ' blocks its removal.
          If .PrioritySeq = 0 Then
            ' Primary Detail; do we have any other details to promote?
            With query
              ' The builder is shared across the checks, so it is emptied before each query.
              .Length = 0
              .Append(" select count(*) from cus_address_detail where ")
              .Append("master_customer_id = " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
              .Append(" and sub_customer_id = " & Item.SubCustomerId.ToString)
              .Append(" and cus_address_id = " & Item.CustomerAddressId.ToString)
            End With
            request = New DataAccess.SimpleRequest("AddressCount", query.ToString, Nothing)
            If Me.RowsExist(request) Then
              Me.ValidationIssues.Add(New PrimaryAddressCannotBeDeletedIssue(Item))
              Return False
            End If
          End If

          ' Is the detail being used in any address history info?
          With query
            .Length = 0
            .Append(" select count(*) from order_address_history where ")
            .Append("master_customer_id = " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
            .Append(" and sub_customer_id = " & Item.SubCustomerId.ToString)
            .Append(" and cus_address_id = " & Item.CustomerAddressId.ToString)
          End With
          request = New DataAccess.SimpleRequest("OrderCount", query.ToString, Nothing)
          If Me.RowsExist(request) Then
            OrdersExistForAddressToBeDeletedIssue.Assert(True, Me.ValidationIssues, Item)
            Return False
          End If

          'Check for CustomerAddress in Order Master and Order Detail table
          With query
            .Length = 0
            ' The branches cover bill and ship addresses on order headers and ship addresses on
            ' order lines. Any returned row blocks the delete. RowsExist sees the literal 1, which
            ' is greater than 0.
            .Append("Select Top 1 1 from ORDER_MASTER OM (nolock) ")
            .Append(" Where (OM.Bill_Address_Id = " & Item.CustomerAddressId.ToString)
            .Append(" And OM.Bill_Master_Customer_Id = " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
            .Append(" And OM.Bill_Sub_Customer_Id = " & Item.SubCustomerId.ToString + ")")
            .Append(" Union All ")
            .Append("Select Top 1 1 from ORDER_MASTER OM (nolock) ")
            .Append(" Where (OM.Ship_Address_Id = " & Item.CustomerAddressId.ToString)
            .Append(" And OM.Ship_Master_Customer_Id = " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
            .Append(" And OM.Ship_Sub_Customer_Id = " & Item.SubCustomerId.ToString + ")")
            .Append(" Union All ")
            .Append("Select Top 1 1 from ORDER_DETAIL OD (nolock) ")
            .Append(" Where (OD.Ship_Address_Id = " & Item.CustomerAddressId.ToString)
            .Append(" And OD.Ship_Master_Customer_Id = " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
            .Append(" And OD.Ship_Sub_Customer_Id = " & Item.SubCustomerId.ToString + ")")
          End With
          request = New DataAccess.SimpleRequest("OrderCount", query.ToString, Nothing)
          If Me.RowsExist(request) Then
            OrdersExistForAddressToBeDeletedIssue.Assert(True, Me.ValidationIssues, Item)
            Return False
          End If

          'If Address is Master Customer's Company Address allow to delete. else check for GoodAddress
          If Item.CompanyMasterCustomer.Length > 0 Then Return True

          ' If Address is marked as a good address, does the address exist in any other customer record?
          ' If so, do not allow the user to delete.  If we allowed this, the deletion of this address
          ' would cause the address to be orphaned in other customer records
          With query
            ' Reached only when CompanyMasterCustomer is empty; a company address skips this
            ' check.
            .Length = 0
            .Append(" select count(*) from cus_address_detail where ( ")
            ' Another customer means a different master id or a different sub id sharing this
            ' address id with GOOD status.
            .Append("master_customer_id <> " & CALNENIX.Common.Functions.QuoteString(Item.MasterCustomerId))
            .Append(" or  sub_customer_id <> " & Item.SubCustomerId.ToString)
            .Append(" ) and cus_address_id = " & Item.CustomerAddressId.ToString)
            .Append(" and address_status_code = 'GOOD'")
          End With
          request = New DataAccess.SimpleRequest("OrderCount", query.ToString, Nothing)
          If Me.RowsExist(request) Then

            Me.ValidationIssues.Add(New AddressToBeDeletedIsInUseByOtherCustomersIssue(Item))
            Return False
          End If


          Return True
        End With
      End Get
    End Property

    ''' <summary>
    ''' Execute a query against the database, based on the passed-in request. Return true if
    ''' rows exist (or count OR rows already exist) or if the query fails
    ''' </summary>
    Private Function RowsExist(ByVal pSelectRequest As DataAccess.SimpleRequest) As Boolean
      ' Reads the first column of the first row as a number, which fits both count(*) and Select
      ' Top 1 1. If there are no tables or no rows, the function ends without Return and yields
      ' False. A failing query records an SQLValidationIssue and yields True, so the delete is
      ' blocked.
      Dim requestSet As DataAccess.RequestSet = Nothing
      Dim myResultSet As CALNENIX.Interfaces.IResultSet = Nothing
      Dim myDataSet As DataSet = Nothing

      Try
        requestSet = New DataAccess.RequestSet()
        myResultSet = CALNENIX.Global.App.GetData(pSelectRequest)


        myDataSet = myResultSet.Unpack()

        Try
          If Not (myDataSet Is Nothing) Then
            If myDataSet.Tables.Count > 0 Then
              If myDataSet.Tables(0).Rows.Count > 0 Then
                If myDataSet.Tables(0).Rows(0)(0) > 0 Then
                  Return True
                Else
                  Return False
                End If
              End If
            End If
          End If
        Finally
          ' Disposed in the inner Finally, after the result has been read.
          If Not (myDataSet Is Nothing) Then
            myDataSet.Clear()
            myDataSet.Dispose()
            myDataSet = Nothing
          End If
        End Try
      Catch ex As Exception
        Me.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " RowsExist " & Me.GetType.ToString))
        Return True
      Finally
        If Not requestSet Is Nothing Then
          requestSet.Clear()
          requestSet = Nothing
        End If
      End Try
    End Function

#End Region

  End Class
End Namespace
