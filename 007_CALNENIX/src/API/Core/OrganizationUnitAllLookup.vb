' Loads organization units as a distinct code list of unit id and unit name, narrowed only by
' whatever code parameters the instance carries. FillList builds the select itself, attaches each
' parameter to the unit table and hands the request to the inherited Fill using the Code and
' Description aliases.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports System.ComponentModel

Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class OrganizationUnitAllLookup
    Inherits Code

    Private Const C_TABLE1_NAME As String = "APP_Org_Unit"

    Private Const C_TABLE1_ALIAS As String = "APP_Org_Unit"

    Private Const C_VALUE_MEMBER_NAME As String = "Org_Unit_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "Org_Unit_Name"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Private _OrgId As String

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Public Property OrgId() As String
        Set(ByVal Value As String)
            _OrgId = Value
        End Set
        Get
            Return _OrgId
        End Get
    End Property

    Protected Overrides Sub FillList()
        Dim oRequest As ISelectRequest
        Dim tblOrgUnit As ISelectTable

        Dim objParam As ICodeParameter

        oRequest = New SelectRequest(C_TABLE1_NAME)
        ' Distinct keeps each unit id and name pair once, even if the query would return it more
        ' than once.
        oRequest.Distinct = True

        '-- TABLE reference
        tblOrgUnit = New SelectTable(C_TABLE1_NAME, C_TABLE1_ALIAS)

        tblOrgUnit.ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS) '-- id 
        tblOrgUnit.ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS) '-- name/description

        oRequest.Tables.Add(tblOrgUnit)

        For Each objParam In _Parameters
            ' A column-reference parameter takes the value of the named column in the bound row.
            ' With no row, or a null in that column, the parameter's own Value goes in unchanged.
            If objParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(objParam.Value) Then
                'the value is the name of a column holding the id value
                oRequest.Parameters.Add(New ParameterItem(tblOrgUnit.Alias, objParam.Name, objParam.Name, _Row(objParam.Value), ParameterDirection.Input))
            Else
                oRequest.Parameters.Add(New ParameterItem(tblOrgUnit.Alias, objParam.Name, objParam.Name, objParam.Value, ParameterDirection.Input))
            End If
        Next

        ' The binding flag comes from IsValid with an empty string, rather than the fixed True
        ' that the other lookups pass.
        Fill(oRequest, C_TABLE1_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, IsValid(""), False)
    End Sub

End Class

End Namespace
