' Lists the data types known to the SQL Server database, taken from the systypes catalog view, as
' a cached code list. Each entry's value is the type name, and its description is the name
' followed by its category.
Imports System.ComponentModel
Imports System.Text
Namespace API.Core
<ListBindable(True)> _
<Bindable(True)> _
<Serializable()> _
Public Class DatabaseDataTypes
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub

    Protected Overrides Sub FillList()

        Dim sSql As New StringBuilder
        Dim oResults As CALNENIX.Interfaces.IResultSet
        Dim oDataTable As DataTable
        Dim oCodeList As CodeList
        Dim CodeRow As DataRow

        With sSql
            .Append("select s1.name as Datatype, ")
            ' A type whose xusertype equals its xtype is a system type; any other is a
            ' user-defined type.
            .Append("case when s1.xusertype = s1.xtype then '(System)' else '(User)' end as Category, ")
            .Append("s2.name as UnderlyingType, ")
            .Append("s1.prec as Precission, ")
            .Append("s1.scale as Scale ")
            .Append("from systypes s1, systypes s2 ")
            ' The self-join pairs each type with the system type it is based on.
            .Append("where(s2.xusertype = s1.xtype) ")
            .Append("order by 1 ")
        End With

        oResults = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("systypes", sSql.ToString))
        oDataTable = oResults.Unpack.Tables(0)
        oCodeList = New CodeList

        For Each CodeRow In oResults.Unpack().Tables(0).Rows
            ' For example, the int type yields the description "int(System)".
            oCodeList.Add(CodeRow("Datatype"), CodeRow("Datatype") & CodeRow("Category"))
        Next

        [Global].App.CodeCache.Store(HashKey, oCodeList)
    End Sub


End Class
End Namespace
