' Loads every organization, with no filter, as a code list of organization id and name. BuildQuery
' describes the select, and FillList executes it directly through the application rather than
' through the inherited Fill. FillList then copies the rows into a CodeList and stores it in the
' code cache under HashKey. Code parameters and the bound row are not consulted.
Imports System
Imports System.Collections.Generic
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports System.ComponentModel

Imports CALNENIX.SqlObjects

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class OrganizationAllLookup
    Inherits Code

    Private Const C_TABLE1_NAME As String = "APP_Organization"
    Private Const C_TABLE1_ALIAS As String = "APP_Organization"

    Private Const C_VALUE_MEMBER_NAME As String = "Org_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "Org_Name"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    '-- function to build the select request to execute
    Private Function BuildQuery() As SQLObjects.ISelectRequest

        Dim oOrgRequest As SQLObjects.ISelectRequest

        Dim tblOrg As SQLObjects.ISelectTable

        oOrgRequest = New SQLObjects.SelectRequest(C_TABLE1_NAME)

        '-- TABLE reference
        tblOrg = New SQLObjects.SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)


        ' The columns come back as Code and Description, and FillList reads them by those names.
        tblOrg.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)  '-- id 
        tblOrg.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS) '-- name/description
        ' No parameters, join or ordering are added, so the rows arrive in whatever order the
        ' database returns them.
        oOrgRequest.Tables.Add(tblOrg)

        Return oOrgRequest
    End Function

    '-- fill the lookup ID list
    Protected Overrides Sub FillList()

        Dim oRequest As SQLObjects.IQueryRequest
        Dim oResult As SQLObjects.IQueryResult

        Dim oList As CodeList
        Dim objRow As DataRow

        Try
            oResult = [Global].App.Execute(BuildQuery)

            '-- create list of organizations
            oList = New CodeList

            For Each objRow In oResult.DataSet.Tables(0).Rows
                ' Rows with a null id are dropped. A null name becomes an empty description,
                ' because Convert.ToString maps DBNull to an empty string.
                If Not objRow.IsNull(C_VALUE_MEMBER_ALIAS) Then
                    oList.Add(CStr(objRow.Item(C_VALUE_MEMBER_ALIAS)), Convert.ToString(objRow(C_DISPLAY_MEMBER_ALIAS)))
                End If
            Next

            '-- save the list of organizations
            [Global].App.CodeCache.Store(Me.HashKey, oList)

        Catch
            Throw
        Finally

        End Try
    End Sub

End Class
End Namespace
