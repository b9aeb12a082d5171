' Loads the organizations the current user belongs to, as a code list of organization id and name.
' BuildQuery joins the organization table to the group member table on Org_ID and filters on the
' application context's user id. FillList executes that request directly, copies the rows with
' non-null ids into a CodeList and caches it under HashKey.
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
Public Class OrganizationLookup
    Inherits Code

    Private Const C_TABLE1_NAME As String = "APP_Organization"
    Private Const C_TABLE2_NAME As String = "PSM_Group_Member"

    Private Const C_TABLE1_ALIAS As String = "APP_Organization"
    Private Const C_TABLE2_ALIAS As String = "PSM_Group_Member"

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

        Dim tblOrg, tblPsmGroupMember As SQLObjects.ISelectTable
        Dim sqlJoin As SQLObjects.TableJoin

        oOrgRequest = New SQLObjects.SelectRequest(C_TABLE1_NAME)
        ' The join yields one row per matching member row, so a user listed twice for organization
        ' 10 would produce two identical rows. Distinct keeps only one of them.
        oOrgRequest.Distinct = True


        '-- TABLE reference
        tblOrg = New SQLObjects.SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)

        tblOrg.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS) 'id
        tblOrg.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS) 'name/description 

        oOrgRequest.Tables.Add(tblOrg)


        tblPsmGroupMember = New SQLObjects.SelectTable(C_TABLE2_NAME, C_TABLE2_ALIAS)
        oOrgRequest.Tables.Add(tblPsmGroupMember)

        '-- TABLE JOIN
        sqlJoin = New SQLObjects.TableJoin("APP_Organization-Psm_Group_Member-Join", tblOrg, tblPsmGroupMember, SQLObjects.JoinType.Inner)
        ' Both sides of the join use Org_ID, so the column must have that name in each table.
        sqlJoin.ColumnJoins.Add(New SQLObjects.ColumnJoin(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_NAME, QueryOperatorType.Equal))

        oOrgRequest.TableJoins.Add(sqlJoin)

        '-- always add the user id
        oOrgRequest.Parameters.Add(New SQLObjects.ParameterItem(tblPsmGroupMember.Alias, "User_ID", "User_ID", [Global].App.Context.UserId, System.Data.ParameterDirection.Input))

        Return oOrgRequest
    End Function

    '-- fill the lookup ID list
    Protected Overrides Sub FillList()

        Dim oRequest As SQLObjects.IQueryRequest
        Dim oResult As SQLObjects.IQueryResult

        Dim oList As CodeList
        Dim objRow As DataRow

        Try
            ' BuildQuery runs on every fill, so the user id is read afresh each time.
            oResult = [Global].App.Execute(BuildQuery)

            '-- create list of organizations
            oList = New CodeList

            For Each objRow In oResult.DataSet.Tables(0).Rows
                If Not objRow.IsNull(C_VALUE_MEMBER_ALIAS) Then
                    ' Null ids are skipped, and a null name becomes an empty description through
                    ' Convert.ToString.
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
