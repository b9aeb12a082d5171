Imports System.ComponentModel
Namespace API.Core
<Serializable()> _
<TypeConverter(GetType(CodeConverter))> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class DatabaseTables
    Inherits Code

    '* defines the name of the table from which the collection will be populated
    Private Const C_TABLE_NAME As String = "[Information_Schema].[Tables]"
    '* defines the alias of the table from which the collection will be populated
    Private Const C_TABLE_ALIAS As String = "[DatabaseTables]"
    '* defines the name of the table column that provides the value member for the collection
    Private Const C_VALUE_MEMBER_NAME As String = "Table_Name"
    '* defines the alias of the table column that provides the value member for the collection
    Private Const C_VALUE_MEMBER_ALIAS As String = "Table_Name"
    '* defines the name of the table column that provides the display member for the collection
    Private Const C_DISPLAY_MEMBER_NAME As String = "Table_Name"
    '* defines the alias of the table column that provides the display member for the collection
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Table_Name"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub

    Protected Overrides Sub FillList()
        Dim oSelect As SqlObjects.ISelectRequest = Nothing
        Dim oQRes As SqlObjects.IQueryResult = Nothing
        Dim oCodeList As CodeList = Nothing
        Dim oRow As DataRow

        Try
            ' The request is named after C_TABLE_NAME. The result table is later looked up by that
            ' same name, not by the alias.
            oSelect = New SqlObjects.SelectRequest(C_TABLE_NAME)
            With oSelect
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With
                .OrderByColumns.Add(C_TABLE_ALIAS, C_VALUE_MEMBER_ALIAS)
                ' Only BASE TABLE rows are listed, so views are excluded.
                .Parameters.Add(New SqlObjects.ParameterItem(C_TABLE_ALIAS, "Table_Type", "Table_Type", "BASE TABLE"))
            End With

            oQRes = [Global].App.Execute(oSelect)
            oCodeList = New CodeList

            ' A failed or empty result still leads to an empty list being stored in the cache.
            If oQRes IsNot Nothing AndAlso oQRes.Success AndAlso oQRes.DataSet IsNot Nothing AndAlso oQRes.DataSet.Tables IsNot Nothing Then
                For Each oRow In oQRes.DataSet.Tables(C_TABLE_NAME).Rows
                    ' CStr throws on DBNull, so a null table name ends the fill before the list is
                    ' stored.
                    oCodeList.Add(CStr(oRow.Item(C_VALUE_MEMBER_NAME)), CStr(oRow.Item(C_DISPLAY_MEMBER_NAME)))
                Next
            End If

            [Global].App.CodeCache.Store(HashKey, oCodeList)

        Finally
            ' The result's data and messages are cleared even when filling throws.
            If oQRes IsNot Nothing Then
                If oQRes.DataSet IsNot Nothing Then
                    oQRes.DataSet.Clear()
                End If
                If oQRes.ValidationMessages IsNot Nothing Then
                    oQRes.ValidationMessages.Clear()
                End If
            End If
            oQRes = Nothing
            oSelect = Nothing
        End Try


    End Sub


End Class
End Namespace
