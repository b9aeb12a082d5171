Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports System.Text
Namespace API.Core
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True)> _
Public Class MKTProspectType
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

    Protected Overrides Sub FillList()

        Dim i As Integer = 0
        Dim sqlCommand As New StringBuilder
        Dim dr As DataRow
        Dim dt As DataTable
        Dim rs As IResultSet
        Dim code As CodeList
        Dim strColumnCode As String = "CODE"
        Dim strColumnDesc As String = "DESCR"
        Dim strTable As String = "App_Code"

        With sqlCommand
            .Append("select ")
            .Append(strColumnCode)
            .Append(", ")
            .Append(strColumnDesc)
            .Append(",AccessPoint_Code")
            .Append(" from ")
            .Append(strTable)
            .Append(" where ")
            .Append(" subsystem Like 'MKT'")
            .Append(" AND Type like 'LIST_RECORD_TYPE'")
            .Append(" AND CODE IN ('I','C')")
        End With

        rs = [Global].App.GetData(New DataAccess.SimpleRequest(strTable, sqlCommand.ToString, Nothing))

        dt = rs.Unpack().Tables(0)
        code = New CodeList

        ' i counts the rows added so far, so code.Item(i) addresses the entry added for the
        ' current row, as long as Add appends in order.
        For Each dr In rs.Unpack().Tables(0).Rows
            code.Add(dr.Item(strColumnCode), dr.Item(strColumnDesc))
            ' Rows with no access point are not touched, keeping whatever HasPermission their
            ' entry already has.
            If Not dr.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission(dr.Item("AccessPoint_Code")) Then
                CType(code.Item(i), CodeEntry).HasPermission = False
            End If
            i = i + 1   ' add to i so that the index of the [selected] CodeEntry is known...

        Next

        i = 0

        ' Put it in the cache
        [Global].App.CodeCache.Store(Me.HashKey, code)


    End Sub
End Class
End Namespace
