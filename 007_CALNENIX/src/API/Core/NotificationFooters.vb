' Supplies notification footers for the current organization and unit, and also holds
' NotificationCommon, the helper shared by the notification lookups. NotificationFooters builds
' its request through CreateRequest and binds it with Fill. CreateRequest turns a table, a value
' column and a display column into an aliased select filtered by organization and unit.
' ExecuteDataset runs a parameterless stored procedure and returns its DataSet.
Imports System
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.SQLObjects
Imports System.ComponentModel
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
<TypeConverter(GetType(CodeConverter))> _
Public Class NotificationFooters
    Inherits Code

    Private Const C_TABLE_NAME As String = "NTS_NOTIFICATION_FOOTER"
    Private Const C_TABLE_ALIAS As String = "NTS_NOTIFICATION_FOOTER"

    Private Const C_VALUE_MEMBER_NAME As String = "FOOTER_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "FOOTER_DESCRIPTION"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim request As ISelectRequest = Nothing

        request = NotificationCommon.CreateRequest(C_TABLE_NAME, _
            C_VALUE_MEMBER_NAME, _
            C_VALUE_MEMBER_ALIAS, _
            C_DISPLAY_MEMBER_NAME, _
            C_DISPLAY_MEMBER_ALIAS, _
            BusinessContext.OrgId, _
            BusinessContext.OrgUnitId)

        ' Code and Description are the aliases that CreateRequest gave the two result columns.
        Fill(request, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
    End Sub
End Class

Public Class NotificationCommon

    ''' <summary>
    ''' Callers pass the real column names, used for selection and ordering, and the aliases under
    ''' which the rows come back.
    ''' </summary>
    Public Shared Function CreateRequest(ByVal TableName As String, _
                                         ByVal ValueMember As String, _
                                         ByVal ValueMemberAlias As String, _
                                         ByVal DisplayMember As String, _
                                         ByVal DisplayMemberAlias As String, _
                                         ByVal OrgId As String, _
                                         ByVal OrgUnitId As String) As ISelectRequest

        Dim request As ISelectRequest = Nothing

        request = New SelectRequest(TableName)

        With request

            .Tables.Add(TableName, TableName)

            With .Tables(TableName, TableName)

                .ResultColumns.Add(ValueMember, ValueMemberAlias)
                .ResultColumns.Add(DisplayMember, DisplayMemberAlias)

            End With

            ' Every request built here is limited to one organization and unit, so the table needs
            ' ORG_ID and ORG_UNIT_ID columns.
            .Parameters.Add(New ParameterItem(TableName, "ORG_ID", "ORG_ID", OrgId, ParameterDirection.Input))
            .Parameters.Add(New ParameterItem(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId, ParameterDirection.Input))

            ' Rows sort by the value member first, so the display member only orders rows that
            ' have equal values.
            .OrderByColumns.Add(TableName, ValueMember, True)
            .OrderByColumns.Add(TableName, DisplayMember, True)

        End With

        Return request

    End Function

    ''' <summary>
    ''' Runs the procedure without parameters through the application's Execute and returns the
    ''' whole DataSet, so callers pick the table and column they need.
    ''' </summary>
    Public Shared Function ExecuteDataset(ByVal sProcName As String) As DataSet
        Dim resultset As DataSet
        Dim proc As IStoredProcedureRequest
        Dim request As IQueryRequest
        Dim result As IQueryResult

        Try
            proc = New StoredProcedureRequest(sProcName)
            request = New QueryRequest(proc, Nothing)
            result = [Global].App.Execute(request)
            resultset = result.DataSet

        Catch ex As Exception
            Throw ex
        End Try

        Return resultset
    End Function

End Class

End Namespace
