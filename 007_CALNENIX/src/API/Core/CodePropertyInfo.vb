' Maps a column of code values between a DataRow, business values and SQL text. Values that
' implement ICode are reduced to their Code string when written to the row or rendered as SQL, and
' other values are handled as strings. GetColumnValue reads a null column as an empty string. The
' two quoting methods double apostrophes before wrapping the value, while SQLValue returns the
' bare text.
Namespace API.Core

    Public Class CodePropertyInfo
        Inherits ValuePropertyInfo
        Implements ICodePropertyInfo

#Region "Private"
        Friend _Parameters As ICodeParameterList
#End Region

        Public Property Parameters() As ICodeParameterList Implements ICodePropertyInfo.Parameters
            Get
                ' The list is created on first read, so callers never get Nothing unless a setter
                ' stored it.
                If _Parameters Is Nothing Then _Parameters = New CALNENIX.API.Core.CodeParameterList
                Return _Parameters
            End Get
            Set(ByVal Value As ICodeParameterList)
                _Parameters = Value
            End Set
        End Property

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object

            ' A DBNull column comes back as String.Empty, so readers always get a string and never
            ' DBNull.
            If Row(_ColumnName) Is System.DBNull.Value Then
                Return String.Empty
            Else
                Return Row(_ColumnName)
            End If

        End Function

        Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String

            ' Only strings are escaped. For example, O'Hara becomes 'O''Hara' here, and N'O''Hara'
            ' from UnicodeQuotedValue.
            If TypeOf Value Is String Then
                Value = Value.ToString().Replace("'", "''")
            End If
            Return String.Format("N'{0}'", Value)

        End Function

        Public Overrides Function QuotedValue(ByVal Value As Object) As String

            If TypeOf Value Is String Then
                Value = Value.ToString().Replace("'", "''")
            End If
            Return String.Format("'{0}'", Value)

        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject,
                                            ByVal Row As System.Data.DataRow,
                                            ByVal Value As Object)

            ' Nothing and DBNull leave the column as it was rather than clearing it.
            If Not Value Is Nothing AndAlso Not TypeOf (Value) Is System.DBNull Then
                ' The ICode check goes by the interface's full name. Objects that implement it
                ' store their Code, and anything else is converted to a String.
                If Value.GetType().GetInterface(GetType(ICode).FullName) Is Nothing Then
                    Row(_ColumnName) = CType(Value, String)
                Else
                    Row(_ColumnName) = CType(Value, ICode).Code
                End If
            End If

        End Sub

        Public Overrides Function SQLValue(ByVal Value As Object) As String

            If Value.GetType().GetInterface(GetType(ICode).FullName) Is Nothing Then
                ' DBNull gives an empty string, not the text null that the numeric property types
                ' return.
                If DBNull.Value.Equals(Value) Then
                    Return String.Empty
                Else
                    Return CType(Value, String)
                End If
            Else
                Return CType(Value, ICode).Code
            End If

        End Function

    End Class

End Namespace
