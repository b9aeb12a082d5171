' Describes a decimal column. A DBNull column is read as zero. Values are checked against a
' minimum and an optional maximum before they are written to the row, and they are rendered as
' unquoted SQL numbers in the invariant culture. SetColumnValue does not write an out-of-range or
' non-numeric value. It records an InvalidPropertyValue issue on the business object instead, so
' the row keeps its previous value. When no default is stored, DefaultValue picks zero or DBNull
' according to IsRequired.
#Region "Imports"

Imports CALNENIX.Common
Imports CALNENIX.Events

#End Region

Namespace API.Core

    Public Class DecimalValuePropertyInfo
        Inherits ValuePropertyInfo
        Implements IDecimalValuePropertyInfo

#Region "Private"
        ''' <summary>
        ''' Both bounds start at 0, so negative values fail validation unless MinValue is set lower.
        ''' </summary>
        Friend _MinValue As Decimal
        Friend _MaxValue As Decimal
#End Region

        Public Sub New()
        End Sub

        Public Property MaxValue() As Decimal Implements IDecimalValuePropertyInfo.MaxValue
            Get
                Return _MaxValue
            End Get
            Set(ByVal Value As Decimal)
                _MaxValue = Value
            End Set
        End Property

        Public Property MinValue() As Decimal Implements IDecimalValuePropertyInfo.MinValue
            Get
                Return _MinValue
            End Get
            Set(ByVal Value As Decimal)
                _MinValue = Value
            End Set
        End Property

        Public Overrides Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object

            ' A null column reads as 0, so callers cannot tell a stored zero from a missing value.
            If Row.IsNull(_ColumnName) OrElse Row(_ColumnName) Is Nothing Then
                Return 0
            Else
                Return CType(Row(_ColumnName), Decimal)
            End If

        End Function

        Public Overrides Sub SetColumnValue(ByVal Obj As BusinessObject,
                                            ByVal Row As System.Data.DataRow,
                                            ByVal Value As Object)

            If TypeOf Value Is DBNull OrElse Value Is Nothing Then
                Row(_ColumnName) = DBNull.Value
            ElseIf IsNumeric(Value)
                ' The comparisons are late-bound against the bounds. With MinValue 0 and MaxValue
                ' 100, the values -1 and 150 are reported as invalid while 100 is written. A
                ' MaxValue of 0 or less switches off the upper check entirely.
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

            ' The result is never quoted: missing values give null, and 1234.5 renders as 1234.5
            ' whatever the current culture's decimal separator is.
            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Return "null"
            Else
                Return CType(Value, Decimal).ToString(System.Globalization.NumberFormatInfo.InvariantInfo)
            End If

        End Function

        Public Overrides Function SQLValue(ByVal Value As Object) As String

            If Value Is Nothing OrElse Value Is System.DBNull.Value Then
                Return "null"
            Else
                ' Like QuotedValue, the invariant culture keeps a point as the decimal separator.
                Return Convert.ToString(Value, System.Globalization.CultureInfo.InvariantCulture)
            End If

        End Function

        Public Overrides Property DefaultValue() As Object
            Get
                ' Nothing or an empty string means no default is set. A required property then
                ' gets 0 and an optional one gets DBNull. Otherwise the stored default is
                ' converted to Decimal, so "5" gives 5.
                If String.IsNullOrEmpty(_DefaultValue) Then
                    If _IsRequired Then
                        Return 0
                    Else
                        Return System.DBNull.Value
                    End If
                End If
                Return CType(_DefaultValue, Decimal)
            End Get
            Set(ByVal Value As Object)
                _DefaultValue = Value
            End Set
        End Property

    End Class

End Namespace
