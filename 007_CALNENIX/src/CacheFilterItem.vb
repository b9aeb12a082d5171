''' <summary>
''' Holds one filter condition for cache queries: the name of a data property, a value to compare
''' with it, and a comparison operator.
''' </summary>
<Serializable()>
Public Class CacheFilterItem
    Private _DataProperty As String
    Private _Value As Object
    Private _DataType As CacheDataFilterType
    Private _Operator As Enumerations.QueryOperatorEnum

    Public Enum CacheDataFilterType As Integer
        Literal = 0
        Numeric = 1
    End Enum

    ''' <summary>
    ''' Without an operator, the condition defaults to EqualTo, so New("Name", 5) matches items
    ''' whose Name equals 5.
    ''' </summary>
    Public Sub New(dataProperty As String, value As Object)
        Me.New(dataProperty, value, Enumerations.QueryOperatorEnum.EqualTo)
    End Sub
    ''' <summary>
    ''' The arguments are not checked, so a Nothing property name or value is stored as given.
    ''' </summary>
    Public Sub New(dataProperty As String, value As Object, [operator] As Enumerations.QueryOperatorEnum)
        _DataProperty = dataProperty
        _Value = value
        _Operator = [operator]
    End Sub

    Public Property DataProperty As String
        Get
            Return _DataProperty
        End Get
        Set(value As String)
            _DataProperty = value
        End Set
    End Property
    Public Property Value As Object
        Get
            Return _Value
        End Get
        Set(value As Object)
            _Value = value
        End Set
    End Property

    Public Property DataOperator As Enumerations.QueryOperatorEnum
        Get
            Return _Operator
        End Get
        Set(value As Enumerations.QueryOperatorEnum)
            _Operator = value
        End Set
    End Property

End Class
