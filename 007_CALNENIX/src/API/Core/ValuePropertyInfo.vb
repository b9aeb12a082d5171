' Base class for properties stored as database column values. It keeps the column mapping and the
' metadata flags shared by its subclasses. It declares the operations each subclass must supply to
' read and write a DataRow column and to render values as SQL text. FormattedValue and
' GetOriginalColumnValue are shared helpers built on the column name.
Imports CALNENIX.Collections.Constants
Imports CALNENIX.Enumerations

Namespace API.Core
''' <summary>
''' Value Properties describe data that is stored in the database as data: numbers, strings, dates etc
''' </summary>
Public MustInherit Class ValuePropertyInfo
    Inherits PropertyInfo
    Implements IValuePropertyInfo

    Friend _Unicode As Boolean
    Friend _ColumnName As String
    ''' <summary>
    ''' StringValuePropertyInfo leaves a required, auto-numbered column untouched on empty input
    ''' instead of writing DBNull.
    ''' </summary>
    Friend _IsAutoNumbered As Boolean 'whole number from database sequence
    Friend _IsNumberGeneratedUpfront As Boolean ' from GetNumber static method
    Friend _IsQBEEnabled As Boolean
    Friend _QBEOperator As QueryOperatorEnum
    Friend _KeyPosition As Integer
    Friend _FormatExpression As String
    Friend _DefaultValue As Object
    Friend _ValueChanged As Boolean
    Private _PropertySequenceNumber As Integer
    ''' <summary>
    ''' Stays Priority3 until set through DatabaseFillPriority.
    ''' </summary>
    Private _DatabaseFillPriority As DatabasePropertyLoadPriority = DatabasePropertyLoadPriority.Priority3


    ''' <summary>
    ''' Properties that are not in an index and have no QBE are retrieved on a timed basis.
    ''' </summary>
    Private Shared Function GetLoadPriority() As DatabasePropertyLoadPriority
        ' Millisecond runs from 0 to 999. Divided by 300 and rounded by CLng (half to even), it
        ' gives 0 for 0 to 150, 1 for 151 to 449, and 2 or 3 above that. So about 15% of calls
        ' return Priority3, 30% Priority2 and the rest Priority1.
        Dim ms As Long = CLng(DateTime.Now.Millisecond / 300)
        If (ms < 1) Then
            Return DatabasePropertyLoadPriority.Priority3
        ElseIf (ms < 2) Then
            Return DatabasePropertyLoadPriority.Priority2
        End If
        Return DatabasePropertyLoadPriority.Priority1
    End Function

    Public Property Unicode() As Boolean Implements IValuePropertyInfo.Unicode
        Get
            Return _Unicode
        End Get
        Set(ByVal Value As Boolean)
            _Unicode = Value
        End Set
    End Property

    Public Const C_MAX_PROPERTY_SEQUENCE_NUMBER As Integer = 1024

    Public Property PropertySequenceNumber() As Integer Implements IValuePropertyInfo.PropertySequenceNumber
        Get
            ' A zero or negative stored number reads as 1024, so an unset property reports the
            ' ceiling; the setter stores any value unchanged.
            If _PropertySequenceNumber <= 0 Then
                Return C_MAX_PROPERTY_SEQUENCE_NUMBER
            Else
                Return _PropertySequenceNumber
            End If
        End Get
        Set(ByVal Value As Integer)
            _PropertySequenceNumber = Value
        End Set
    End Property

    Public Property DatabaseFillPriority() As DatabasePropertyLoadPriority Implements IValuePropertyInfo.DatabaseFillPriority
        Get
            Return _DatabaseFillPriority
        End Get
        Set(ByVal Value As DatabasePropertyLoadPriority)
            _DatabaseFillPriority = Value
        End Set
    End Property

    Public Property ColumnName() As String Implements IValuePropertyInfo.ColumnName
        Get
            Return _ColumnName
        End Get
        Set(ByVal Value As String)
            _ColumnName = Value
        End Set
    End Property

    Public Property IsAutoNumbered() As Boolean Implements IValuePropertyInfo.IsAutoNumbered
        Get
            Return _IsAutoNumbered
        End Get
        Set(ByVal Value As Boolean)
            _IsAutoNumbered = Value
        End Set
    End Property

    Public Property IsNumberGeneratedUpfront() As Boolean Implements IValuePropertyInfo.IsNumberGeneratedUpfront
        Get
            Return _IsNumberGeneratedUpfront
        End Get
        Set(ByVal Value As Boolean)
            _IsNumberGeneratedUpfront = Value
        End Set
    End Property

    Public Property Unique As Boolean Implements IValuePropertyInfo.Unique
        Get
            Return _Unique
        End Get
        Set(value As Boolean)
            _Unique = value
        End Set
    End Property

    Public Property IsQBEEnabled() As Boolean Implements IValuePropertyInfo.IsQBEEnabled
        Get
            Return _IsQBEEnabled
        End Get
        Set(ByVal Value As Boolean)
            _IsQBEEnabled = Value
        End Set
    End Property

    Public Property KeyPosition() As Integer Implements IValuePropertyInfo.KeyPosition
        Get
            Return _KeyPosition
        End Get
        Set(ByVal Value As Integer)
            _KeyPosition = Value
        End Set
    End Property


    Public Property QBEOperator() As QueryOperatorEnum Implements IValuePropertyInfo.QBEOperator
        Get
            Return _QBEOperator
        End Get
        Set(ByVal Value As QueryOperatorEnum)
            _QBEOperator = Value
        End Set
    End Property


    Public Property ValueChanged() As Boolean Implements IValuePropertyInfo.ValueChanged
        Get
            Return _ValueChanged
        End Get
        Set(ByVal value As Boolean)
            _ValueChanged = value
        End Set
    End Property


    Public Overridable Function FormattedValue(ByVal Value As Object) As String Implements IValuePropertyInfo.FormattedValue
        If Value Is Nothing OrElse Value Is DBNull.Value Then
            Return ""
        ElseIf _FormatExpression = "" Then
            Return CStr(Value)
        Else
            Return String.Format(_FormatExpression, Value)
        End If
    End Function

    Public Overridable Property DefaultValue() As Object Implements IValuePropertyInfo.DefaultValue
        Get
            Return _DefaultValue
        End Get
        Set(ByVal Value As Object)
            _DefaultValue = Value
        End Set
    End Property

    Public Overridable Function GetOriginalColumnValue(ByVal Row As System.Data.DataRow) As Object Implements IValuePropertyInfo.GetOriginalColumnValue
        ' A row with no Original version, such as one added since the last AcceptChanges, yields
        ' Nothing; an original DBNull is returned as DBNull.
        If Row.HasVersion(DataRowVersion.Original) AndAlso Row(_ColumnName, DataRowVersion.Original) IsNot Nothing Then
            Return Row(_ColumnName, DataRowVersion.Original)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Each subclass decides how a null column reads back: the string property returns an empty
    ''' string, the time property Nothing.
    ''' </summary>
    MustOverride Function GetColumnValue(ByVal Row As System.Data.DataRow) As Object Implements IValuePropertyInfo.GetColumnValue
    MustOverride Sub SetColumnValue(ByVal Obj As BusinessObject, ByVal Row As System.Data.DataRow, ByVal Value As Object) Implements IValuePropertyInfo.SetColumnValue
    ''' <summary>
    ''' Relationship uses QuotedValue and UnicodeQuotedValue to turn a pair's default value into a
    ''' literal when the pair has no column.
    ''' </summary>
    MustOverride Function QuotedValue(ByVal Value As Object) As String Implements IValuePropertyInfo.QuotedValue
    MustOverride Function UnicodeQuotedValue(ByVal Value As Object) As String Implements IValuePropertyInfo.UnicodeQuotedValue
    MustOverride Function SQLValue(ByVal Value As Object) As String Implements IValuePropertyInfo.SQLValue
End Class
End Namespace
