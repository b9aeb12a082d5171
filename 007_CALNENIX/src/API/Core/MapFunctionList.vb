' Lists MKT_Map_Function rows, exposing MKT_Map_Function_ID as Code and Description as
' Description. Each code parameter adds one equality filter. FillList builds a SelectRequest, adds
' the filters, and calls the base Fill with the flag held in blnIncludeInactives.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True)> _
Public Class MapFunctionList
    Inherits Code

#Region " Private Member Variables "
    Private Const C_TABLE_NAME As String = "MKT_Map_Function"
    Private Const C_TABLE_ALIAS As String = "MKT_Map_Function"
    Private Const C_VALUE_MEMBER_NAME As String = "MKT_Map_Function_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Description"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
#End Region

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
        Dim blnIncludeInactives As Boolean = True

        Dim SelectRequest As ISelectRequest = New SelectRequest(C_TABLE_NAME)

        With SelectRequest
            .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
            With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
            End With

            For Each oParam As ICodeParameter In _Parameters
                ' The filter column is the parameter's Name, and the row supplies the value from
                ' the column named by Value. For example, a parameter named Map_Type that
                ' references row column TypeCol filters Map_Type by the row's TypeCol value.
                If oParam.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParam.Name, oParam.Name, _Row(oParam.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                Else
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParam.Name, oParam.Name, oParam.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            Next

        End With

        Fill(SelectRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, blnIncludeInactives, False)
    End Sub
#End Region

End Class
End Namespace
