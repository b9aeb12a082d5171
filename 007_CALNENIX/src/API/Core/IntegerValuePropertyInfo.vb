' Describes an integer column. A DBNull column is read as zero, and values are checked against a
' minimum and an optional maximum before they reach the row. A value that fails the checks, or is
' not numeric, is not written; an InvalidPropertyValue issue is recorded on the business object
' instead. SQL text is the value converted to a string, without quotes, or null when it is
' missing.
#Region "Imports"

Imports CALNENIX.Common
Imports CALNENIX.Events

#End Region

Namespace API.Core

    Public Class IntegerValuePropertyInfo
        Inherits ValuePropertyInfo
        Implements IIntegerValuePropertyInfo

#Region "Private"
        ''' <summary>
        ''' Both bounds start at 0, so negative values are rejected unless MinValue is set lower.
        ''' </summary>
        Friend _MinValue As Integer
        Friend _MaxValue As Integer
#End Region

        Public Sub New()
        End Sub

        Public Property MaxValue() As Integer Implements IIntegerValuePropertyInfo.MaxValue
            Get
                Return _MaxValue
            End Get
            Set(ByVal Value As Integer)
                _MaxValue = Value
            End Set
        End Property

        Public Property MinValue() As Integer Implements IIntegerValuePropertyInfo.MinValue
            Get
                Return _MinValue
            End Get
            Set(ByVal Value As Integer)
                _MinValue = Value
            End Set
        End Property

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object

            ' A null column reads as 0, the same as a stored zero.
            If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
                Return 0
            Else
                Return CType(Row(_ColumnName), Integer)
            End If

        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject,
                                            ByVal Row As System.Data.DataRow,
                                            ByVal Value As Object)

            If TypeOf Value Is DBNull OrElse Value Is Nothing Then
                Row(_ColumnName) = DBNull.Value
            ElseIf IsNumeric(Value)
                ' With MinValue 1 and MaxValue 10, the values 0 and 11 raise validation issues
                ' while 10 is stored. A MaxValue of 0 or less means there is no upper limit.
                If Value < _MinValue Then
                    Obj.ValidationIssues.Assert(False, New Validation.InvalidPropertyValue(Obj, Me, _Name))
                ElseIf _MaxValue > 0 AndAlso Value > _MaxValue Then
                    Obj.ValidationIssues.Assert(False, New Validation.InvalidPropertyValue(Obj, Me, _Name))
                Else
                    Row(_ColumnName) = Value
                End If
            Else
                Obj.ValidationIssues.Assert(False, New Validation.InvalidPropertyValue(Obj, Me, _Name))
            End If

        End Sub

        Public Overrides Function UnicodeQuotedValue(ByVal Value As Object) As String

            Return QuotedValue(Value)

        End Function

        Public Overrides Function QuotedValue(ByVal Value As Object) As String

            ' Numbers need no quotes, so both quoting methods return the plain SQLValue text.
            Return SQLValue(Value)

        End Function

        Public Overrides Function SQLValue(ByVal Value As Object) As String

            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Return "null"
            Else
                ' The value is converted to a string, so 42 gives "42".
                Return CType(Value, String)
            End If

        End Function

        Public Overrides Property DefaultValue() As Object
            Get
                ' With no stored default, a required property defaults to 0 and an optional one to
                ' DBNull. Otherwise the default is converted to Integer.
                If String.IsNullOrEmpty(_DefaultValue) Then
                    If _IsRequired Then
                        Return 0
                    Else
                        Return System.DBNull.Value
                    End If
                End If
                Return CType(_DefaultValue, Integer)
            End Get
            Set(ByVal Value As Object)
                _DefaultValue = Value
            End Set
        End Property

    End Class

End Namespace
