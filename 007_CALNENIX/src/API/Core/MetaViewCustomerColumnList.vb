' Builds a distinct lookup list from the meta view column table, pairing each customer column name
' as the value with its customer column key as the display text. FillList assembles a select
' request, keeps only rows whose API property name is set, adds the instance's code parameters,
' orders the rows and hands the request to the inherited Fill. Parameters may take their values
' from the bound data row, so one instance can yield different lists for different rows.
Imports System
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Client.Implementation
Imports Milerel.DataServices.Common
Imports Milerel.Logging
Imports System.ComponentModel
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest


Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class MetaViewCustomerColumnList
    Inherits Code

    Private Const C_TABLE_NAME As String = "APP_Meta_View_Column"
    Private Const C_TABLE_ALIAS As String = "APP_Meta_View_Column"

    Private Const C_VALUE_MEMBER_NAME As String = "Customer_Column_Name"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Customer_Column_Name"

    Private Const C_DISPLAY_MEMBER_NAME As String = "Customer_Column_Key"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Customer_Column_Key"


    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim DoBinding As Boolean = True
        Dim request As ISelectRequest
        Dim Where_Column As SelectedColumn

        Try
            request = New SelectRequest(C_TABLE_NAME)

            With request
                ' Distinct keeps a single row for each name and key pair, even when the table
                ' holds that pair more than once.
                .Distinct = True

                .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
                With .Tables(C_TABLE_NAME)

                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)   'id
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)   'description
                End With

                Where_Column = New SelectedColumn(C_TABLE_NAME, "Customer_API_Property_Name")
                ' Rows with a null Customer_API_Property_Name are left out of the list.
                .WhereExpressions.Add(New SqlUnaryLogicalExpression(SqlUnaryLogicalOperators.IsNotNull, Where_Column))

                Dim objParam As ICodeParameter
                For Each objParam In _Parameters
                    ' A column-reference parameter takes its value from the bound row. For
                    ' example, with Name ORG_ID, Value OWNER_ORG and _Row(OWNER_ORG) = 42, the
                    ' request gets ORG_ID = 42. Otherwise, including when no row is bound or that
                    ' column is null, Value itself is passed.
                    If objParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(objParam.Value) Then
                        'the value is the name of a column holdking the id value
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, objParam.Name, objParam.Name, _Row(objParam.Value), ParameterDirection.Input))
                    Else
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, objParam.Name, objParam.Name, objParam.Value, ParameterDirection.Input))
                    End If
                Next


                ' The rows sort by key first, and the name only orders rows that share a key.
                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)  'description
                .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)    'id

            End With


            ' Column names are passed here rather than aliases, which works because each alias
            ' equals its name.
            Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, DoBinding, False)
        Finally
            Where_Column = Nothing
        End Try
    End Sub
End Class
End Namespace
