' Lists the subsystems in APP_Subsystem that also appear in Meta_LinkTable, mapping Subsystem to
' Code and Subsystem_Name to Description. FillList builds a main select and a sub-select of
' Meta_LinkTable.Subsystem. It joins them with an IN expression on the main table's Subsystem
' column before passing the request to the base Fill. Code parameters and the bound row are not
' consulted.
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable(), _
ComponentModel.TypeConverter(GetType(CodeConverter)), _
ComponentModel.Bindable(True), _
ComponentModel.ListBindable(True)> _
Public Class LinkSubsystem
    Inherits Code

#Region " Private Constants "
    Private Const C_TABLE_NAME As String = "APP_Subsystem"
    Private Const C_TABLE_ALIAS As String = "APP_Subsystem"
    Private Const C_VALUE_MEMBER_NAME As String = "Subsystem"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Subsystem_Name"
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
        Dim oMainRequest As ISelectRequest
        Dim oSelectRequest As ISelectRequest
        Dim oSubSelect As SubSelectExpression
        Dim oIN As IIsInExpression
        Try
            oMainRequest = New SelectRequest(C_TABLE_NAME)

            With oMainRequest
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With
            End With


            ' The sub-query returns only the Subsystem column, which the IN test below compares
            ' against. For example, a subsystem with no Meta_LinkTable rows is left out of the
            ' list.
            oSelectRequest = New SelectRequest("Meta_LinkTable_SubQuery")


            With oSelectRequest
                .Tables.Add("Meta_LinkTable", "Meta_LinkTable")

                .Tables("Meta_LinkTable").ResultColumns.Add(C_VALUE_MEMBER_NAME)
            End With

            oSubSelect = New SubSelectExpression("Meta_LinkTable_SubQuery", oSelectRequest)
            ' With the sub-select as its only item, the IN expression amounts to a WHERE clause of
            ' APP_Subsystem.Subsystem IN (select Subsystem from Meta_LinkTable).
            oIN = New IsInExpression(New SelectedColumn(C_TABLE_NAME, C_VALUE_MEMBER_NAME))
            oIN.Items.Add(oSubSelect)

            oMainRequest.WhereExpressions.Add(oIN)

            Fill(oMainRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)

        Finally
            ' The Finally block only clears local references and catches nothing, so a failure
            ' while building or filling still reaches the caller.
            oSelectRequest = Nothing
            oSubSelect = Nothing
            oIN = Nothing
        End Try

    End Sub
#End Region

End Class
End Namespace
