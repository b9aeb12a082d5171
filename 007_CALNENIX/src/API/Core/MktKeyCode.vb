' Lists key codes with their descriptions from mkt_mail_master for one organisation and
' organisation unit. These come from the ORG_ID and ORG_UNIT_ID code parameters, each either a
' literal or a reference to a column of the bound row. FillList queries and caches the list under
' HashKey only when both resolve to non-empty strings. Otherwise it does nothing.
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports System.Text

Namespace API.Core
<Serializable(), _
ComponentModel.Bindable(True), _
ComponentModel.ListBindable(True)> _
Public Class MktKeyCode
    Inherits Code

#Region " Public Methods "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
#End Region

#Region " Overrides "
    Protected Overrides Sub FillList()
        Dim sqlCommand As New StringBuilder
        Dim dr As DataRow
        Dim dt As DataTable
        Dim rs As IResultSet
        Dim code As CodeList
        Dim strOrgId As String = String.Empty
        Dim strOrgUnitId As String = String.Empty

        'get organisation information from parameter
        For Each ocodeparam As ICodeParameter In _Parameters

            ' If a name appears more than once, the last resolvable parameter wins. A column
            ' reference with no row or a null value leaves the earlier value in place.
            If ocodeparam.Name = "ORG_ID" Then
                If ocodeparam.IsColumnReference Then
                    If Not _Row Is Nothing AndAlso Not _Row.IsNull(ocodeparam.Value) Then
                        strOrgId = _Row.Item(ocodeparam.Value)
                    End If
                Else
                    strOrgId = ocodeparam.Value
                End If
            End If
            If ocodeparam.Name = "ORG_UNIT_ID" Then
                If ocodeparam.IsColumnReference Then
                    If Not _Row Is Nothing AndAlso Not _Row.IsNull(ocodeparam.Value) Then
                        strOrgUnitId = _Row.Item(ocodeparam.Value)
                    End If
                Else
                    strOrgUnitId = ocodeparam.Value
                End If
            End If
        Next

        ' Both ids are required. For example, ORG_ID set but ORG_UNIT_ID missing skips the query,
        ' so no cache entry is written for HashKey.
        If Not String.IsNullOrEmpty(strOrgId) AndAlso Not String.IsNullOrEmpty(strOrgUnitId) Then
            Dim strColumnCode As String = "key_code"
            Dim strColumnDesc As String = "description"
            Dim strTable As String = "mkt_mail_master"
            With sqlCommand
                .Append("select ")
                .Append(strColumnCode)
                .Append(", ")
                .Append(strColumnDesc)
                .Append(" from ")
                .Append(strTable)
                .Append(" where ")
                .Append(" Org_Id =")
                ' Functions.QuoteString inserts each id as a quoted literal, giving a filter of
                ' the form Org_Id = 'x' And Org_Unit_Id = 'y'.
                .Append(Functions.QuoteString(strOrgId))
                .Append(" And Org_Unit_Id  =")
                .Append(Functions.QuoteString(strOrgUnitId))
            End With

            rs = [Global].App.GetData(New DataAccess.SimpleRequest(strTable, sqlCommand.ToString, Nothing))

            dt = rs.Unpack().Tables(0)
            code = New CodeList

            For Each dr In rs.Unpack().Tables(0).Rows
                ' The raw column objects are added as they are, with no separate handling of a
                ' null description.
                code.Add(dr.Item(strColumnCode), dr.Item(strColumnDesc))
            Next

            ' Put it in the cache
            [Global].App.CodeCache.Store(Me.HashKey, code)

        End If
    End Sub
#End Region

End Class
End Namespace
