' Builds a code list of dues schedules from MBR_DUES_SCHEDULE, with SCHEDULE_ID as the code and
' DESCRIPTION as the description. FillList turns each caller-supplied parameter into an equality
' filter on that table. It then passes the request and both aliases to the inherited Fill.
Imports System
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable()>
<TypeConverterAttribute(GetType(CodeConverter))>
<Bindable(True)>
<ListBindable(True)>
Public Class MembershipScheduleIdLookup
    Inherits Code

    Private Const C_TABLE_NAME As String = "MBR_DUES_SCHEDULE"
    Private Const C_TABLE_ALIAS As String = "MBR_DUES_SCHEDULE"

    Private Const C_VALUE_MEMBER_NAME As String = "SCHEDULE_ID"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCRIPTION"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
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
                .ResultColumns.Add(C_Display_Member_Name, C_Display_Member_Alias)
            End With

            ' Rows sort by description, then by ID when descriptions are equal.
            .OrderByColumns.Add(C_TABLE_NAME, C_Display_Member_Name, True)
            .OrderByColumns.Add(C_TABLE_NAME, C_Value_Member_Name, True)

            ' A column reference uses its Value twice: as the filter column and as the row column
            ' whose value is compared. For example, Value ORG_ID filters ORG_ID by the row's
            ' ORG_ID. The parameter is dropped when there is no row or that cell is null.
            For Each paramItem As ICodeParameter In _Parameters
                If paramItem.IsColumnReference Then
                    If _Row Is Nothing OrElse _Row.IsNull(paramItem.Value) Then
                        Continue For
                    End If

                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Value, paramItem.Value, _Row.Item(paramItem.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                    Continue For
                End If

                ' A literal parameter needs both a name and a value. An empty value is skipped
                ' rather than matched against an empty string.
                If Not String.IsNullOrEmpty(paramItem.Name) AndAlso Not String.IsNullOrEmpty(paramItem.Value) Then
                    .Parameters.Add(New ParameterItem(C_TABLE_NAME, paramItem.Name, paramItem.Name, paramItem.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                End If
            Next
        End With

        Fill(request, C_TABLE_NAME, C_Value_Member_Alias, C_Display_Member_Alias, True, False)
    End Sub

End Class
End Namespace
