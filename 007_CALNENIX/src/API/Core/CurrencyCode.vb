' Lists every row of App_Currency, with its code and description and no filter, as a currency code
' list. FillList describes the select through a SelectRequest and passes it to the inherited Fill,
' naming the result after the request.
Namespace API.Core
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
Public Class CurrencyCode
    Inherits Code

#Region "Constructors"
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
#End Region

#Region "Methods"
    Protected Overrides Sub FillList()
        Dim Req As SqlObjects.SelectRequest = Nothing

        Try
            Req = New SqlObjects.SelectRequest("ApplicationCurrencies")
            With Req.Tables
                .Add("App_Currency")
                With .Item("App_Currency")
                    With .ResultColumns
                        .Add("Currency_Code")
                        .Add("Descr")
                    End With
                End With
            End With

            ' Currency_Code supplies each entry's code and Descr its description; unlike the
            ' available-currency list, this list does not depend on the organization.
            Fill(Req, "ApplicationCurrencies", "Currency_Code", "Descr", True, False)
        Finally
            Req = Nothing
        End Try

    End Sub
#End Region
End Class
End Namespace
