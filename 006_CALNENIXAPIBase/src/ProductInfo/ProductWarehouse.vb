' Extends a product warehouse with four shipping-order views and with handling for deactivating a
' warehouse that active inventory product details still use. Validate checks the database for such
' rows and raises a confirmation issue. The response either schedules a deactivation of those rows
' or restores ActiveFlag. GetCommands then appends that extra update to the base commands, so
' Validate must run and be answered Yes before GetCommands for the update to be emitted.
' Mapping-master creation and removal go through the "MappingMaster" child collection.
Imports Milerel.DataServices.Common
Imports System.Data.SqlDbType
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace ProductInfo

    <Serializable()> _
   Public Class ProductWarehouse
        Inherits Generated.ProductInfo.ProductWarehouse

        ''' <summary>
        ''' Each order view is created lazily on first read and reused afterwards.
        ''' </summary>
        Private moOrdersWithNoPackingSlip As IShippingMaintenanceOrders
        Private moOrdersWithPackingSlipButNotInvoiced As IShippingMaintenanceOrders
        Private moOrdersReadyForShipping As IShippingMaintenanceOrders
        Private moOrdersShipped As IShippingMaintenanceOrders
        ''' <summary>
        ''' Set to True only when the deactivation issue is answered Yes. While it has a value and
        ''' ActiveFlag is False, GetCommands adds the product-detail update and then clears it.
        ''' </summary>
        Private _IsUpdateActiveFlag As Boolean?

#Region "Constructors"


        Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(Info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        ''' <summary>
        ''' The four getters share one pattern. The first read needs Container and its
        ''' BusinessContext to supply the organization ids. Every read reassigns the warehouse,
        ''' warehouse id and order type, so a cached view follows a later change to WarehouseId.
        ''' </summary>
        Public Overrides ReadOnly Property OrdersWithNoPackingSlip() As IShippingMaintenanceOrders
            Get
                If moOrdersWithNoPackingSlip Is Nothing Then
                    moOrdersWithNoPackingSlip = New ShippingMaintenanceOrders(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AddModOperatorAlias)
                End If

                moOrdersWithNoPackingSlip.ProductWarehouse = Me
                moOrdersWithNoPackingSlip.WarehouseId = Me.WarehouseId
                moOrdersWithNoPackingSlip.OrderType = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.NoPackingSlip
                Return moOrdersWithNoPackingSlip
            End Get
        End Property

        Public Overrides ReadOnly Property OrdersWithPackingSlipButNotInvoiced() As IShippingMaintenanceOrders
            Get
                If moOrdersWithPackingSlipButNotInvoiced Is Nothing Then
                    moOrdersWithPackingSlipButNotInvoiced = New ShippingMaintenanceOrders(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AddModOperatorAlias)
                End If

                moOrdersWithPackingSlipButNotInvoiced.ProductWarehouse = Me
                moOrdersWithPackingSlipButNotInvoiced.WarehouseId = Me.WarehouseId
                moOrdersWithPackingSlipButNotInvoiced.OrderType = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.PackingSlipButNotInvoiced
                Return moOrdersWithPackingSlipButNotInvoiced
            End Get
        End Property

        Public Overrides ReadOnly Property OrdersReadyForShipping() As IShippingMaintenanceOrders
            Get
                If moOrdersReadyForShipping Is Nothing Then
                    moOrdersReadyForShipping = New ShippingMaintenanceOrders(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AddModOperatorAlias)
                End If

                moOrdersReadyForShipping.ProductWarehouse = Me
                moOrdersReadyForShipping.WarehouseId = Me.WarehouseId
                moOrdersReadyForShipping.OrderType = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.ReadyForShipping
                Return moOrdersReadyForShipping
            End Get
        End Property

        Public Overrides ReadOnly Property OrdersShipped() As IShippingMaintenanceOrders
            Get
                If moOrdersShipped Is Nothing Then
                    moOrdersShipped = New ShippingMaintenanceOrders(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, Me.AddModOperatorAlias)
                End If

                moOrdersShipped.ProductWarehouse = Me
                moOrdersShipped.WarehouseId = Me.WarehouseId
                moOrdersShipped.OrderType = CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.ShippingMaintenanceOrderType.Shipped
                Return moOrdersShipped
            End Get
        End Property

        ''' <summary>
        ''' Adds a mapping master only when none exists and returns True in that case. A second call
        ''' returns False without adding anything.
        ''' </summary>
        Public Overrides Function CreateNewMapping() As Boolean
            Dim pmCreated As Boolean = False
            If MappingMaster Is Nothing Then

                CType(Me.Children("MappingMaster"), API.InventoriedProductInfo.IINV610MappingMasters).AddNew()
                pmCreated = True
            End If
            Return pmCreated
        End Function


        ''' <summary>
        ''' Removes the existing mapping master from the child collection and returns True, or
        ''' returns False when there is none.
        ''' </summary>
        Public Overrides Function DeleteMapping() As Boolean
            Dim pmDeleted As Boolean = False
            If MappingMaster IsNot Nothing Then
                CType(Me.Children("MappingMaster"), API.InventoriedProductInfo.IINV610MappingMasters).Remove(MyBase.MappingMaster)
                pmDeleted = True
            End If
            Return pmDeleted
        End Function

        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim requestSet As CALNENIX.Interfaces.IRequestSet = New CALNENIX.DataAccess.RequestSet()
            ' Base commands go first, so the product-detail update follows the warehouse's own
            ' save in the request set.
            requestSet.Add(MyBase.GetCommands())
            If ActiveFlag = False AndAlso _IsUpdateActiveFlag.HasValue Then
                requestSet.Add(GetCommandForUpdateInventoryProductDetail())
                ' Clearing the flag stops the same update from being added on a later GetCommands
                ' call.
                _IsUpdateActiveFlag = Nothing
            End If
            Return requestSet
        End Function

        ''' <summary>
        ''' Builds one update that sets ACTIVE_FLAG to 'N' and stamps modoper and moddate on
        ''' INV_PRODUCT_DETAIL rows matching this warehouse id.
        ''' </summary>
        Private Function GetCommandForUpdateInventoryProductDetail() As CALNENIX.Interfaces.IRequestSet
            Dim updateRequest As CALNENIX.DataAccess.UpdateRequest = New CALNENIX.DataAccess.UpdateRequest()
            Dim requestSet As CALNENIX.Interfaces.IRequestSet = New CALNENIX.DataAccess.RequestSet()
            With updateRequest
                .TableName = "INV_PRODUCT_DETAIL"
                .AddColumn("ACTIVE_FLAG", CALNENIX.Common.Functions.QuoteString("N"))
                .AddColumn("modoper", CALNENIX.Common.Functions.QuoteString(Me.AddModOperatorAlias))
                .AddColumn("moddate", CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(Global.App.ServerDateTime)))
                ' Single quotes in the warehouse id are doubled and a Nothing id becomes an empty
                ' string. For example, O'Hare becomes WAREHOUSE_ID='O''Hare'.
                .AddCondition(String.Format("WAREHOUSE_ID='{0}'", If(Me.WarehouseId, String.Empty).Replace("'", "''")))
            End With
            requestSet.Add(updateRequest)
            Return requestSet
        End Function

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Applies only when an already-saved warehouse is being deactivated and an active
            ' product-detail row uses it. A failed existence query also counts as used.
            If ActiveFlag = False AndAlso Me.IsNewObjectFlag = False AndAlso IsWarhouseUsedinInventoryProduct() Then
                Dim key As String = UpdateInventoryProductDetailActiveFlagIssue.GetKey(Me)
                Dim issue As IIssue = Me.ValidationIssues.Item(key)
                ' If there is no issue yet, it is asserted. Once answered, Yes schedules the
                ' update and any other response sets ActiveFlag back to True; the issue is then
                ' removed. An unanswered issue is left in place.
                If issue IsNot Nothing Then
                    With issue
                        If issue.Responded Then
                            If .Response.StandardResponseValue = StandardResponseEnum.Yes Then
                                _IsUpdateActiveFlag = True
                            Else
                                Me.ActiveFlag = True
                            End If
                            Me.ValidationIssues.Remove(key)
                        End If
                    End With
                Else
                    UpdateInventoryProductDetailActiveFlagIssue.Assert(True, Me)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Looks for INV_PRODUCT_DETAIL rows with this warehouse id and ACTIVE_FLAG 'Y'.
        ''' </summary>
        Private Function IsWarhouseUsedinInventoryProduct() As Boolean
            Dim htWhereClause As Hashtable = New Hashtable
            htWhereClause.Add("WAREHOUSE_ID", Me.WarehouseId)
            htWhereClause.Add("ACTIVE_FLAG", "Y")

            Return IsRecordExist("INV_PRODUCT_DETAIL", htWhereClause, Nothing)
        End Function

        ''' <summary>
        ''' Builds an exists request with one parameter per key in ColumnNameValues. Each uses the
        ''' operator ColumnOperator gives for that column, or Equals when none is given. Returns
        ''' True when at least one row comes back. It also returns True when TableName or
        ''' ColumnNameValues is Nothing or the query does not succeed, so callers treat an unknown
        ''' result as existing.
        ''' </summary>
        Private Function IsRecordExist(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, ByVal ColumnOperator As Hashtable) As Boolean
            Dim bReturn As Boolean = True
            If Not ColumnNameValues Is Nothing AndAlso Not TableName Is Nothing Then
                Dim oRequest As SqlObjects.ExistsRequest = New SqlObjects.ExistsRequest(TableName)

                With oRequest
                    .Tables.Add(TableName)
                    Dim lQueryOperator As SqlObjects.QueryOperatorType
                    For Each sColumnName As String In ColumnNameValues.Keys
                        If Not ColumnOperator Is Nothing AndAlso Not ColumnOperator(sColumnName) Is Nothing Then
                            lQueryOperator = ColumnOperator(sColumnName)
                        Else
                            lQueryOperator = SqlObjects.QueryOperatorType.Equals
                        End If
                        .QueryParameters.Add(TableName, sColumnName, sColumnName, ColumnNameValues(sColumnName), ParameterDirection.Input, lQueryOperator)
                    Next
                End With

                Dim qr As SqlObjects.IQueryResult = Global.App.Execute(oRequest)
                If qr.Success Then
                    bReturn = qr.DataSet.Tables(0).Rows.Count > 0
                End If
            End If
            Return bReturn
        End Function
    End Class
End Namespace
