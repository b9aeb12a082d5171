' Supplies a bindable list of active country codes and descriptions read from the App_Country
' table. The constructors hand a business context, or a data row and column name, to the Code base
' class. FillList overrides that class: it describes the query as a SelectRequest and passes it to
' the inherited Fill method.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
''' <summary>
''' Active countries sorted by description. The "[ALL]" row is excluded here; CountryCodeAll appends
''' it.
''' </summary>
<Serializable>
<ListBindable(True)>
<Bindable(True)>
Public Class CountryCode
    Inherits Code
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName)
    End Sub


    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        ' Stores the owning business object in the inherited field; the other row-based
        ' constructor does not assign it.
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim oSelect As ISelectRequest = New SelectRequest("ApplicationCountries")
        With oSelect
            .Tables.Add("App_Country", "App_Country")
            ' The lookup repeats the table name and alias just added, so the result columns attach
            ' to that same table entry.
            With .Tables.Item("App_Country", "App_Country")
                With .ResultColumns
                    .Add("Country_Code")
                    .Add("Country_Descr")
                End With
            End With
            .Parameters.Add(New ParameterItem("App_Country", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, QueryOperatorType.Equals))
            ' Keeps the "[ALL]" row out of the plain country list.
            .Parameters.Add(New ParameterItem("App_Country", "Country_Code", "Country_Code", "[ALL]", ParameterDirection.Input, QueryOperatorType.NotEquals))
            .OrderByColumns.Add(New OrderByColumn("App_Country", "Country_Descr", True))
        End With
        ' The code and description column names passed here must match the columns added to
        ' ResultColumns above.
        Fill(CType(oSelect, ISelectRequest), "ApplicationCountries", "Country_Code", "Country_Descr", True, False)
    End Sub
End Class
End Namespace
