' Builds a code list of meta view columns from APP_Meta_View_Column, with Column_Name as the code
' and Column_Key as the description, in Display_Order. The request has the same shape as the API
' property list over the same table and differs only in the code column.
Imports System
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core

<Serializable()>
<Bindable(True)>
<ListBindable(True)>
Public Class MetaViewColumnList
    Inherits Code

    Private Const C_TABLE_NAME As String = "APP_Meta_View_Column"
    Private Const C_TABLE_ALIAS As String = "APP_Meta_View_Column"

    Private Const C_VALUE_MEMBER_NAME As String = "Column_Name"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Column_Key"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
    Private Const C_ORDERBYCOLUMN_NAME As String = "Display_Order"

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

        Dim request As ISelectRequest = New SelectRequest(C_TABLE_NAME)
        With request
            .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
            With .Tables(C_TABLE_NAME)
                .ResultColumns.Add(C_Value_Member_Name, C_Value_Member_Alias)
                .ResultColumns.Add(C_Display_Member_Name, C_Display_Member_Alias)
            End With

            ' Each parameter filters the column given by its Name, and column references read the
            ' row column named by Value. With no row or a null cell, the literal Value text is
            ' compared instead, so a caller that wants no filter must not add the parameter.
            For Each paramItem As ICodeParameter In _Parameters
                If paramItem.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(paramItem.Value) Then
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Name, paramItem.Name, _Row(paramItem.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                Else
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Name, paramItem.Name, paramItem.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            Next

            ' Display_Order is used only for sorting and is not among the result columns.
            .OrderByColumns.Add(C_TABLE_NAME, C_ORDERBYCOLUMN_NAME, True)

        End With
        Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, cacheable, False)
    End Sub
End Class
End Namespace
