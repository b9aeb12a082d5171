' Lists INTERFACE_EXT values from APP_INTERFACE_PARAMETER_MASTER for the STARTUP org and unit,
' using that one column as both code and description. The optional interface filter comes from a
' literal set by the PaymentHandler constructor or from a column of the bound row. FillList then
' passes the request to the inherited Fill.
Imports System
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable()>
<Bindable(True)>
<TypeConverterAttribute(GetType(CodeConverter))>
<ListBindable(True)>
Public Class MerchantIdList
    Inherits Code

    Private Const C_TABLE_NAME As String = "APP_INTERFACE_PARAMETER_MASTER"
    Private Const C_TABLE_ALIAS As String = "APP_INTERFACE_PARAMETER_MASTER"

    Private Const C_VALUE_MEMBER_NAME As String = "INTERFACE_EXT"
    Private Const C_VALUE_MEMBER_ALIAS As String = "INTERFACE_EXT"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "INTERFACE_EXT"

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Stores the payment handler as a parameter named "PaymentHandler". FillList ignores that name
    ''' and uses only the value.
    ''' </summary>
    Public Sub New(Row As DataRow, ColumnName As String, PaymentHandler As String)
        MyBase.New(Row, ColumnName)
        Parameters.Add("PaymentHandler", PaymentHandler, False)
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    '
    ' Implementation
    '
    Protected Overrides Sub FillList()
        Dim request As ISelectRequest = New SelectRequest(C_TABLE_NAME)

        With request
            .Tables.Add(C_TABLE_NAME, C_TABLE_NAME)
            With .Tables(C_TABLE_NAME, C_TABLE_NAME)
                .ResultColumns.Add(C_Value_Member_Name, C_Value_Member_Alias)
                ' The second result column repeats INTERFACE_EXT under the display alias, which is
                ' the same text, so each entry shows its own code.
                .ResultColumns.Add(C_Value_Member_Name, C_Display_Member_Alias)
            End With

            .OrderByColumns.Add(C_TABLE_NAME, C_Display_Member_Alias, True)

            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_ID", "Org_ID", "STARTUP", ParameterDirection.Input, QueryOperatorType.Equal))
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "Org_Unit_ID", "Org_Unit_ID", "STARTUP", ParameterDirection.Input, QueryOperatorType.Equal))

            ' Every parameter becomes a filter on INTERFACE, whatever its name. Nothing is added
            ' for a column reference with no row or a null cell, or for a literal with an empty
            ' value.
            For Each paramItem As ICodeParameter In _Parameters
                If paramItem.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(paramItem.Value) Then
                    .Parameters.Add(C_TABLE_NAME, "INTERFACE", "INTERFACE", _Row(paramItem.Value), ParameterDirection.Input, QueryOperatorType.Equal)
                ElseIf Not paramItem.IsColumnReference AndAlso paramItem.Value.Length > 0 Then
                    .Parameters.Add(C_TABLE_NAME, "INTERFACE", "INTERFACE", paramItem.Value, ParameterDirection.Input, QueryOperatorType.Equal)
                End If
            Next
        End With

        Fill(request, C_TABLE_NAME, C_Value_Member_Alias, C_Display_Member_Alias, True, False)
    End Sub
End Class
End Namespace
