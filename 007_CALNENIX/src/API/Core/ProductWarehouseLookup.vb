' Fills a warehouse list with warehouse id as the value and warehouse name as the text, in one of
' two modes. When a product_id parameter exists, the first parameter's row value gives the
' product, and inv_product_detail is joined to product_warehouse on warehouse_id, filtered by that
' product and the context's org and org unit. Without that parameter, product_warehouse is
' filtered by org, org unit and Active_Flag 'Y'. The join object is created up front but only used
' in the product mode.
Imports System.ComponentModel

Namespace API.Core
  <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ListBindable(True)> Public Class ProductWarehouseLookup
    Inherits Code

#Region "constructor"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
      MyBase.New(oBusinessContext)
    End Sub

    '/// Constructor with BusinessObject reference
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
      MyBase.New(Row, ColumnName)
      Me._BusinessObject = oBusinessObject
    End Sub


#End Region

#Region "Methods"
    Protected Overrides Sub FillList()

      Dim ipdTable As CALNENIX.SqlObjects.ISelectTable = New CALNENIX.SqlObjects.SelectTable("inv_product_detail", "ipd")
      Dim IpdProductId As Long
      Dim pwTable As CALNENIX.SqlObjects.ISelectTable = New CALNENIX.SqlObjects.SelectTable("product_warehouse", "pw")
      Dim productWarehouseLookup As CALNENIX.SqlObjects.TableJoin = New CALNENIX.SqlObjects.TableJoin("Normal join", ipdTable, pwTable, CALNENIX.SqlObjects.JoinType.InnerJoin)

      Dim SelectRequest As CALNENIX.SqlObjects.ISelectRequest
      If _Parameters.Count > 0 AndAlso _Parameters.Contains("product_id") Then
        ' Only the first parameter is read here. If it is not a column reference, no row is
        ' attached or the value is DBNull, nothing is filled.
        If _Parameters.Item(0).IsColumnReference AndAlso Not _Row Is Nothing AndAlso _Row.Item(_Parameters.Item(0).Value) IsNot DBNull.Value Then
          ' The row value must convert to Long, otherwise CType throws.
          IpdProductId = CType(_Row.Item(_Parameters.Item(0).Value), Long)
          SelectRequest = New CALNENIX.SqlObjects.SelectRequest("WarehouseLookup")
          pwTable.ResultColumns.Add("warehouse_id", "Warehouse Id")
          pwTable.ResultColumns.Add("warehouse_name", "Warehouse Name")
          SelectRequest.Tables.Add(ipdTable)
          SelectRequest.Tables.Add(pwTable)
          ' Product, org and org unit all filter the inv_product_detail side of the join.
          SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("ipd", "product_id", "product_id", IpdProductId))
          SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("ipd", "org_id", "org_id", Me.BusinessContext.OrgId))
          SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("ipd", "org_unit_id", "org_unit_id", Me.BusinessContext.OrgUnitId))

          productWarehouseLookup.ColumnJoins.Add(New CALNENIX.SqlObjects.ColumnJoin("warehouse_id", "Warehouse Id", "warehouse_id", "Warehouse Name", CALNENIX.SqlObjects.QueryOperatorType.Equal))

          SelectRequest.TableJoins.Add(productWarehouseLookup)

          Fill(SelectRequest, "WarehouseLookup", "warehouse id", "warehouse name", True, False)
        End If
      Else
        ' This branch runs when there are no parameters or none is named product_id. It lists
        ' every active warehouse for the context.
        SelectRequest = New CALNENIX.SqlObjects.SelectRequest("WarehouseLookup")
        pwTable.ResultColumns.Add("warehouse_id", "Warehouse Id")
        pwTable.ResultColumns.Add("warehouse_name", "Warehouse Name")
        SelectRequest.Tables.Add(pwTable)
        SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("pw", "org_id", "org_id", Me.BusinessContext.OrgId))
        SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("pw", "org_unit_id", "org_unit_id", Me.BusinessContext.OrgUnitId))
        ' The active-flag filter exists only in this branch, so the product mode can return
        ' inactive warehouses.
        SelectRequest.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("pw", "Active_Flag", "Active_Flag", "Y"))
        Fill(SelectRequest, "WarehouseLookup", "warehouse id", "warehouse name", True, False)
      End If
    End Sub
#End Region


  End Class

End Namespace
