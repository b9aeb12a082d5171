' Supplies a sorted lookup of active warehouses from Product_Warehouse, with Warehouse_ID exposed
' as Code and Warehouse_Name as Description. FillList builds a SelectRequest and turns each code
' parameter into an equality filter. It then adds ACTIVE_FLAG = 'Y' and hands the request to the
' base Fill.
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.API.Core

Namespace API.Core
<Serializable(), _
ComponentModel.TypeConverter(GetType(CodeConverter)), _
ComponentModel.Bindable(True), _
ComponentModel.ListBindable(True)> _
Public Class InventoryPOSWarehouse
    Inherits Code

#Region " Private Constants "
    Private Const C_TABLE_NAME As String = "Product_Warehouse"
    Private Const C_TABLE_ALIAS As String = "Product_Warehouse"
    Private Const C_VALUE_MEMBER_NAME As String = "Warehouse_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Warehouse_Name"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
    Private Const C_ACTIVE_FLAG As String = "ACTIVE_FLAG"
#End Region

#Region " Public Methods "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Binds the lookup to a data row and column. The row supplies values for column-reference
    ''' parameters in FillList, and the business object is kept in the inherited field.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
#End Region

    Protected Overrides Sub FillList()
        Dim SelectRequest As ISelectRequest = New SelectRequest(C_TABLE_NAME)
        With SelectRequest
            .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
            With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
            End With
            ' Sorts by name first, then by id, so warehouses sharing a name still come out in a
            ' fixed order.
            .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
            .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)
            For Each oParam As ICodeParameter In _Parameters
                ' A column-reference parameter names a column of the bound row. The row's value in
                ' that column filters the Product_Warehouse column of the same name. With no bound
                ' row or a null value, the filter is dropped rather than matching nulls.
                If oParam.IsColumnReference Then
                    If Not _Row Is Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParam.Value, oParam.Value, _Row(oParam.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                    End If
                ElseIf Not String.IsNullOrEmpty(oParam.Name) AndAlso Not String.IsNullOrEmpty(oParam.Value) Then
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParam.Name, oParam.Name, oParam.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            Next
            ' Added after the loop, so inactive warehouses are excluded whatever parameters were
            ' given.
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, C_ACTIVE_FLAG, C_ACTIVE_FLAG, "Y", ParameterDirection.Input, QueryOperatorType.Equal))
        End With
        Fill(SelectRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
    End Sub

End Class
End Namespace
