' Passes column values through unchanged. It reads and writes the raw row value, including DBNull.
' For SQL it converts the value to a string with no quotes added, so QuotedValue,
' UnicodeQuotedValue and SQLValue all give the same text.
Namespace API.Core

    Public Class ObjectValuePropertyInfo
        Inherits ValuePropertyInfo
        Implements IObjectValuePropertyInfo

        Public Sub New()
        End Sub

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object
            Return Row(_ColumnName)
        End Function

        Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String

            Return QuotedValue(Value)

        End Function

        Public Overrides Function QuotedValue(ByVal Value As Object) As String
            Return CType(Value, String)
        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject, ByVal Row As System.Data.DataRow, ByVal Value As Object)
            Row(_ColumnName) = Value
        End Sub

        Public Overrides Function SQLValue(ByVal Value As Object) As String
            Return CType(Value, String)
        End Function

    End Class

End Namespace
