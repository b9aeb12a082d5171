' Extends the country code list with one extra entry, code [ALL] described as All Countries. The
' entry is added after the base list has been filled.
Imports System.ComponentModel

Namespace API.Core
<Serializable()>
<Bindable(True)>
<ListBindable(True)>
Public Class CountryCodeAll
    Inherits CountryCode

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
    End Sub


    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName, oBusinessObject)
    End Sub

    Protected Overrides Sub FillList()
        MyBase.FillList()
        ' Runs only after MyBase.FillList has finished, and runs again on every fill.
        List.Add("[ALL]", "All Countries")
    End Sub
End Class
End Namespace
