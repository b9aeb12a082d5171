' Provides the list of meta views, using each view's name as the code and its description as the
' display text. FillList builds a select request over the view table, adds the instance's code
' parameters, sorts by view name and passes the request to the inherited Fill.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.SQLObjects
Imports System.ComponentModel

Imports CALNENIX.Client.Implementation
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class MetaViewList
    Inherits Code

    Private Const C_TABLE_NAME As String = "APP_META_VIEW"
    Private Const C_TABLE_ALIAS As String = "APP_META_VIEW"

    Private Const C_VALUE_MEMBER_NAME As String = "VIEW_NAME"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Private Const C_ORDERBYCOLUMN_NAME As String = "VIEW_NAME"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim DoBinding As Boolean = True

        Dim request As ISelectRequest = New SelectRequest(C_TABLE_NAME)

        With request


            .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)

            With .Tables(C_TABLE_NAME)

                ' The result columns are renamed to Code and Description, which is why Fill below
                ' is given the aliases and not the table column names.
                .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)   'view name
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)    'description
            End With

            Dim objParam As ICodeParameter
            For Each objParam In _Parameters
                ' A column-reference parameter reads the named column of the bound row. With no
                ' row, or when that column is null, the parameter's Value is passed as it is.
                If objParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(objParam.Value) Then
                    'the value is the name of a column holdking the id value
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, objParam.Name, objParam.Name, _Row(objParam.Value), ParameterDirection.Input))
                Else
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, objParam.Name, objParam.Name, objParam.Value, ParameterDirection.Input))
                End If
            Next

            ' Only the view name orders the rows. No Distinct is set, so duplicate rows in the
            ' table come through as they are.
            .OrderByColumns.Add(C_TABLE_NAME, C_ORDERBYCOLUMN_NAME, True)    'id

        End With


        Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, DoBinding, False)
    End Sub
End Class
End Namespace
