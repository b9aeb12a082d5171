' Lists the distinct pairs of customer API property name and customer column key in
' APP_Meta_View_Column, skipping rows with no property name. Parameters add equality filters as in
' the other meta view lists. The finished request goes to the inherited Fill, with aliases equal
' to the column names.
Imports System
Imports System.ComponentModel
Imports CALNENIX.SqlObjects


Namespace API.Core

<Serializable()> _
    <Bindable(True)> _
    <ListBindable(True)> _
    Public Class MetaViewCustomerAPIPropertyList
        Inherits Code

        Private Const C_TABLE_NAME As String = "APP_Meta_View_Column"
        Private Const C_TABLE_ALIAS As String = "APP_Meta_View_Column"

        Private Const C_VALUE_MEMBER_NAME As String = "Customer_API_Property_Name"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Customer_API_Property_Name"
        Private Const C_DISPLAY_MEMBER_NAME As String = "Customer_Column_Key"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Customer_Column_Key"

        Public Sub New(oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
        '
        ' Implementation
        '
        Protected Overrides Sub FillList()
            Dim cacheable As Boolean = True
            Dim request As ISelectRequest
            Dim selCol As SelectedColumn

            Try
                request = New SelectRequest(C_TABLE_NAME)
                With request
                    ' DISTINCT collapses rows that carry the same property and key, so each pair
                    ' appears once in the list.
                    .Distinct = True

                    .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)

                    With .Tables(C_TABLE_NAME)
                        .ResultColumns.Add(C_Value_Member_Name, C_Value_Member_Alias)
                        .ResultColumns.Add(C_Display_Member_Name, C_Display_Member_Alias)
                    End With
                    ' selCol names Customer_API_Property_Name for an IS NOT NULL test, so rows
                    ' without a customer property never reach the list as empty codes.
                    selCol = New SelectedColumn(C_TABLE_NAME, C_VALUE_MEMBER_NAME)
                    .WhereExpressions.Add(New SqlUnaryLogicalExpression(SqlUnaryLogicalOperators.IsNotNull, selCol))

                    For Each paramItem As ICodeParameter In _Parameters
                        If paramItem.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(paramItem.Value) Then
                            ' The filter column is the parameter's Name. With no row or a null
                            ' cell, a column reference falls to the Else branch and compares that
                            ' column to its own Value text.
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Name, paramItem.Name, _Row(paramItem.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                        Else
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Name, paramItem.Name, paramItem.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    Next

                    ' Rows sort by column key, then by property name.
                    .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
                    .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)
                End With

                Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, cacheable, False)
            Finally
                selCol = Nothing
            End Try
        End Sub

    End Class
End Namespace
