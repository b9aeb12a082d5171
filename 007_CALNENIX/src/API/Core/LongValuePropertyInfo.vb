' Describes a long integer column in the same way as the integer and decimal kinds. A DBNull
' column reads as 0L. Numeric values within the bounds are written to the row, and other values
' raise an InvalidPropertyValue issue on the business object, leaving the row unchanged. SQL text
' is the bare number, or null when the value is missing.
#Region "Imports"

Imports CALNENIX.Common
Imports CALNENIX.Events

#End Region

Namespace API.Core

    Public Class LongValuePropertyInfo
        Inherits ValuePropertyInfo
        Implements ILongValuePropertyInfo

#Region "Private"
        ''' <summary>
        ''' Both bounds start at 0, so negative values are rejected until MinValue is lowered.
        ''' </summary>
        Friend _MinValue As Long
        Friend _MaxValue As Long
#End Region

        Public Sub New()
        End Sub

        Public Property MaxValue() As Long Implements ILongValuePropertyInfo.MaxValue
            Get
                Return _MaxValue
            End Get
            Set(ByVal Value As Long)
                _MaxValue = Value
            End Set
        End Property

        Public Property MinValue() As Long Implements ILongValuePropertyInfo.MinValue
            Get
                Return _MinValue
            End Get
            Set(ByVal Value As Long)
                _MinValue = Value
            End Set
        End Property

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object

            If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
                ' A null column reads as a Long zero.
                Return 0L
            Else
                Return CType(Row(_ColumnName), Long)
            End If

        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject,
                                            ByVal Row As System.Data.DataRow,
                                            ByVal Value As Object)

            If TypeOf Value Is DBNull OrElse Value Is Nothing Then
                Row(_ColumnName) = DBNull.Value
            ElseIf IsNumeric(Value)
                ' With MinValue 0 and MaxValue 0, any non-negative number is stored because a
                ' MaxValue of 0 or less skips the upper check. A value of -5 raises a validation
                ' issue instead.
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

            ' Numbers are not quoted, so this gives the same text as SQLValue.
            Return SQLValue(Value)

        End Function

        Public Overrides Function SQLValue(ByVal Value As Object) As String

            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Return "null"
            Else
                Return CType(Value, String)
            End If

        End Function

        Public Overrides Property DefaultValue() As Object
            Get
                ' With no stored default, a required property gets 0 and an optional one gets
                ' DBNull. Otherwise the default is converted to Long.
                If String.IsNullOrEmpty(_DefaultValue) Then
                    If _IsRequired Then
                        Return 0
                    Else
                        Return System.DBNull.Value
                    End If
                End If
                Return CType(_DefaultValue, Long)
            End Get
            Set(ByVal Value As Object)
                _DefaultValue = Value
            End Set
        End Property

    End Class

End Namespace
