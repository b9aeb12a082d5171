' Fills a code list of appeals from FND_APPEAL, exposing APPEAL as Code and DESCRIPTION as
' Description for binding. FillList turns each usable parameter into an equality filter, sorts the
' rows and hands the request to the base Fill.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
    <Serializable(), Bindable(True), ListBindable(True), TypeConverter(GetType(CodeConverter))> _
    Public Class AppealList
        Inherits Code

        Private Const C_TABLE_NAME As String = "FND_APPEAL"
        Private Const C_TABLE_ALIAS As String = "FND_APPEAL"
        ''' <summary>
        ''' Fill receives the aliases, not the column names, as the value and display members.
        ''' </summary>
        Private Const C_VALUE_MEMBER_NAME As String = "APPEAL"
        Private Const C_VALUE_MEMBER_ALIAS As String = "Code"
        Private Const C_DISPLAY_MEMBER_NAME As String = "DESCRIPTION"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#Region "Methods"

        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)
            With r
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)

                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With

                Dim param As ICodeParameter
                For Each param In _Parameters
                    ' Here param.Value serves as both the filter column and the _Row column to
                    ' read. A missing row or null value drops that filter and still runs the
                    ' query.
                    If param.IsColumnReference Then
                        If Not _Row Is Nothing AndAlso Not _Row.IsNull(param.Value) Then
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, param.Value, param.Value, _Row(param.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    ElseIf Not String.IsNullOrEmpty(param.Name) AndAlso Not String.IsNullOrEmpty(param.Value) Then
                        ' Literal parameters with an empty name or value are skipped.
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, param.Name, param.Name, param.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                    End If
                Next

                ' Sorted by description, then by appeal code.
                .OrderByColumns.Add(C_TABLE_NAME, C_DISPLAY_MEMBER_NAME, True)
                .OrderByColumns.Add(C_TABLE_NAME, C_VALUE_MEMBER_NAME, True)

            End With

            Fill(r, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)

        End Sub

#End Region

    End Class
End Namespace
