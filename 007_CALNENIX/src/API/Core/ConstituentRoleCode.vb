' Lists active codes from App_Code, using Code as the value and Descr as the display text. The
' rows are filtered by the code's parameters and ordered by Display_Order and then Descr. An
' Option_1 parameter is matched with a Like operator and any other parameter with Equals. FillList
' returns at once when the code cache already holds HashKey, so a cached key is not queried again.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
<Serializable()>
<ListBindable(True)>
<Bindable(True)>
<TypeConverter(GetType(CodeConverter))>
Public Class ConstituentRoleCode
    Inherits AppCode

    Private Const C_TABLE_NAME As String = "App_Code"
    Private Const C_VALUE_MEMBER_NAME As String = "Code"
    Private Const C_DISPLAY_MEMBER_NAME As String = "Descr"

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String, ByVal Option_1 As String)
        MyBase.New(Row, ColumnName, Subsystem, Type)
        ' Option_1 is added as a literal, not a column reference, so FillList uses its text
        ' directly as the Like pattern.
        Parameters.Add("Option_1", Option_1, False)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName, oBusinessObject)
    End Sub

    Protected Overrides Sub FillList()
        If App.CodeCache.Contains(HashKey) Then
            Exit Sub
        End If
        Dim oSelect As ISelectRequest = New SelectRequest(C_TABLE_NAME)
        With oSelect
            .Tables.Add(C_TABLE_NAME)
            With .Tables.Item(C_TABLE_NAME)
                .ResultColumns.Add(C_VALUE_MEMBER_NAME)
                .ResultColumns.Add(C_DISPLAY_MEMBER_NAME)
                ' AccessPoint_Code is selected as well, but only Code and Descr are passed to Fill
                ' as the value and display columns.
                .ResultColumns.Add("AccessPoint_Code")
            End With
            ' Column-reference parameters take their value from the bound row and are skipped when
            ' there is no row or the column is null. Literal parameters use Value as given.
            For Each oParameter As ICodeParameter In _Parameters
                If oParameter.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                    If oParameter.Name.ToLower = "option_1" Then
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, _Row.Item(oParameter.Value), ParameterDirection.Input, QueryOperatorType.Like))
                    Else
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, _Row.Item(oParameter.Value), ParameterDirection.Input, QueryOperatorType.Equals))
                    End If
                ElseIf oParameter.IsColumnReference = False Then
                    If oParameter.Name.ToLower = "option_1" Then
                        ' A literal Option_1 whose value is the text option_1 itself, in any case,
                        ' adds no filter.
                        If oParameter.Value.ToLower <> "option_1" Then
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value, ParameterDirection.Input, QueryOperatorType.Like))
                        End If
                    Else
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value, ParameterDirection.Input, QueryOperatorType.Equals))
                    End If
                End If
            Next
            ' Active_Flag = Y is always added after the caller's parameters, so inactive codes
            ' never appear.
            .Parameters.Add(New ParameterItem(C_TABLE_NAME, "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, QueryOperatorType.Equals))
            .OrderByColumns.Add(C_TABLE_NAME, "Display_Order", True)
            .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
        End With
        Fill(CType(oSelect, ISelectRequest), C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub
End Class
End Namespace
