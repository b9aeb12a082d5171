' Names one property and the direction to sort it by. The one-argument constructor defaults the
' direction to ascending, and the two-argument one takes the direction as given. The parameterless
' constructor leaves the name as Nothing and the direction at the enum's default value until the
' properties are set.
Imports CALNENIX.Enumerations

Public Class SortPropertyInfo
    Implements ISortPropertyInfo

#Region "Private"
    Private _PropertyName As String
    Private _SortDirection As SortDirection
#End Region

    Public Sub New()
    End Sub

    Public Sub New(ByVal PropertyName As String)
        _PropertyName = PropertyName
        _SortDirection = SortDirection.Ascending
    End Sub

    Public Sub New(ByVal PropertyName As String, ByVal SortDirection As SortDirection)
        _PropertyName = PropertyName
        _SortDirection = SortDirection
    End Sub

    Public Property PropertyName() As String Implements ISortPropertyInfo.PropertyName
        Get
            Return _PropertyName
        End Get
        Set(ByVal Value As String)
            _PropertyName = Value
        End Set
    End Property

    Public Property SortDirection() As SortDirection Implements ISortPropertyInfo.SortDirection
        Get
            Return _SortDirection
        End Get
        Set(ByVal Value As SortDirection)
            _SortDirection = Value
        End Set
    End Property

End Class
