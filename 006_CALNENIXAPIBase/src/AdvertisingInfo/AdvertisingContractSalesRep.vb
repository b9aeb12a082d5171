Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects

Namespace AdvertisingInfo

  <Serializable()> _
  Public Class AdvertisingContractSalesRep
    Inherits Generated.AdvertisingInfo.AdvertisingContractSalesRep

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

    Public Sub New()
      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting Advertising Contract Sales Rep's MasterCustomerId to change Advertising Contract's Sales Rep Customer and OrderSalesRepCustomer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property SalesRepMasterCustomerId() As String
      Get
        Return MyBase.SalesRepMasterCustomerId
      End Get
      Set(ByVal value As String)
        'After SalesRepMaserCustomerId was set, we have to reset SalesRepSubCustomerID just in case there are pre-existing SalesRepSubCustomerID  because the same SalesRepSubCustomerIS can be used for many SalesRepMasterCustomersId
        MyBase.SalesRepMasterCustomerId = value
        ' Setting the sub id to 0 does not call the refresh, because that setter requires a sub id
        ' above 0. So it is called explicitly here.
        SalesRepSubCustomerId = 0
        OnChangeSalesRepCustomer()

      End Set
    End Property

    ''' <summary>
    ''' Setting Advertising Contract Sales Rep's SubCustomerid to change Advertising Contract's Sales Rep Customer, OrderSales Rep Customer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property SalesRepSubCustomerId() As Integer
      Get
        Return MyBase.SalesRepSubCustomerId
      End Get

      Set(ByVal Value As Integer)
        MyBase.SalesRepSubCustomerId = Value
        ' An empty master id or a sub id of 0 skips the refresh and leaves OrderSalesRepCustomerId
        ' unchanged.
        If Me.SalesRepMasterCustomerId.Length > 0 AndAlso Me.SalesRepSubCustomerId > 0 Then
          OnChangeSalesRepCustomer()

        End If
      End Set

    End Property

    Public Overrides ReadOnly Property SalesRepName() As String
      Get
        If Not SalesRepCustomerInfo Is Nothing Then
          Return SalesRepCustomerInfo.LabelName
        Else
          Return MyBase.SalesRepName
        End If
      End Get
    End Property
#End Region

#Region " Methods "

    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      'make all fields readOnly
      SetReadOnlyFields(True)
      'set EndDate
      If Not AdvertisingContract Is Nothing Then
        ' New rows default EndDate to the contract's ExpirationDate, which is the latest end date
        ' Validate accepts.
        Me.EndDate = AdvertisingContract.ExpirationDate
      End If
    End Sub


    Public Overrides Sub OnFillComplete()
      ' After loading, BeginDate and EndDate can be edited only when no insertion order exists for
      ' this contract and rep. A failed lookup also locks them.
      MyBase.OnFillComplete()
      'playing safe and setting readOnly fields again
      SetReadOnlyFields(True)

      'Setting Property Writable after some defined conditions
      Me.ReadOnly("BeginDate") = InsertionOrderExists()

      'Enable EndDate changes only when BeginDate is enabled
      Me.ReadOnly("EndDate") = Me.ReadOnly("BeginDate")
    End Sub


    Public Overrides Sub Validate()
      ' The order sales rep check flags only when the lookup returns rows and the first row's id
      ' differs. An empty lookup is not flagged.
      MyBase.Validate()
      Dim invalidBeginDate As Boolean = False
      Dim invalidEndDate As Boolean = False

      'Only one record should come back.
      InvalidOrderSalesRepCustomerIdIssue.Assert(OrderSalesRepCustomer.Count > 0 AndAlso OrderSalesRepCustomerId <> OrderSalesRepCustomer(0).OrderSalesRepCustomerId, Me, "OrderSalesRepCustomerId must be same with OrderSalesRepCustomer's OrderSalesRep CustomerId.")

      ' An unset EndDate fails both date checks. Example: with EffectiveDate on day 10 and EndDate
      ' on day 40, BeginDate must fall on days 10 to 40.
      invalidBeginDate = EndDate = Date.MinValue OrElse BeginDate > EndDate OrElse BeginDate < Me.AdvertisingContract.EffectiveDate
      InvalidBeginDateIssue.Assert(invalidBeginDate, Me, "Begin Date must be greater than or equal to AdvertisingContract Effective Date and less than ro equal to End Date.")

      ' EndDate is compared with the server's current date, so a row whose end date has passed
      ' fails validation.
      invalidEndDate = EndDate = Date.MinValue OrElse EndDate < BeginDate OrElse EndDate < [Global].App.ServerDateTime.Date OrElse EndDate > Me.AdvertisingContract.ExpirationDate
      InvalidEndDateIssue.Assert(invalidEndDate, Me, "End Date must be greater than or equal to Begin Date or Current Date and less than equal to AdvertisingContract Expiration Date.")

    End Sub

    Private Sub SetReadOnlyFields(ByVal boolReadonly As Boolean)
      'Sales Rep must lock all of these fields when they change a saved contract
      Me.ReadOnly("AdvertisingContractSalesRepCustomerId") = boolReadonly
      Me.ReadOnly("ContractId") = boolReadonly
      'I don't have to check the flag before setting the readonly property.
      'If this object is in the createing state the fields with identifiers
      ' aren't readonly anyway
      Me.ReadOnly("OrderSalesRepCustomerId") = True
      'Sales Rep ID is never editable it comes from CSF
    End Sub


    Private Sub OnChangeSalesRepCustomer()
      'Always set OrderSalesREpCustomerId readonly false
      If OrderSalesRepCustomer.Count > 0 Then
        ' The field is unlocked only for this write and then locked again. With no matching record
        ' the id is left as it was.
        Me.ReadOnly("OrderSalesRepCustomerId") = False
        OrderSalesRepCustomerId = OrderSalesRepCustomer(0).OrderSalesRepCustomerId
        Me.ReadOnly("OrderSalesRepCustomerId") = True

      End If

    End Sub
#End Region

#Region " Private "
    ''behavior of loading data is changed from load on show
    ''then we have to make the readonly field dynamic
    ''currently set begin date field readonly if Insersion order exists
    Private Function InsertionOrderExists() As Boolean
      ' Defaults to True so that a failed query keeps BeginDate and EndDate locked.
      Dim hasInsertionOrder As Boolean = True

      Dim request As New ExistsRequest("ORDER_DETAIL_SALES_REP")
      With request
        .Tables.Add("ORDER_DETAIL_SALES_REP")
        .Tables.Add("ORDER_MASTER")
        .TableJoins.Add("ORDER_NO", "ORDER_DETAIL_SALES_REP", "ORDER_MASTER")
        .QueryParameters.Add("ORDER_MASTER", "ADV_CONTRACT_ID", "ADV_CONTRACT_ID", Me.ContractId)
        .QueryParameters.Add("ORDER_DETAIL_SALES_REP", "SALES_REP_MAST_CUST_ID", "SALES_REP_MAST_CUST_ID", Me.SalesRepMasterCustomerId)
        .QueryParameters.Add("ORDER_DETAIL_SALES_REP", "SALES_REP_SUB_CUST_ID", "SALES_REP_SUB_CUST_ID", Me.SalesRepSubCustomerId)
      End With

      Dim result As IQueryResult = [Global].App.Execute(request)

      If result.Success Then
        hasInsertionOrder = result.DataSet.Tables(0).Rows.Count > 0
      End If

      Return hasInsertionOrder
    End Function

#End Region

  End Class

End Namespace
