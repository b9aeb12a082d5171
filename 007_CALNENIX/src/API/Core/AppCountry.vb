' Supplies a list of countries from the app_country table. It uses country_code as the value and
' country_descr as the display text, and passes the finished query to Fill in the base Code class.
Imports System.ComponentModel
Imports System.Text

Namespace API.Core
<Serializable()>
<ListBindable(True)>
<Bindable(True)>
Public Class AppCountry
    Inherits Code
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName)
    End Sub


    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim sql As StringBuilder = New StringBuilder
        Dim codeColumn As String = "country_code"
        Dim displayColumn As String = "country_descr"
        Dim tableName As String = "app_country"

        With sql
            .Append("select ")
            .Append(codeColumn)
            .Append(", ")
            .Append(displayColumn)
            .Append(" from ")
            .Append(tableName)
        End With
        ' The query has no WHERE clause, so every row of app_country becomes an entry. The same
        ' SQL text goes into the SimpleRequest and is also passed as the separate query argument.
        Fill(New DataAccess.SimpleRequest(tableName, sql.ToString, Nothing), sql.ToString, tableName, codeColumn, displayColumn, True, False)

    End Sub
End Class
End Namespace
