' Carries one named parameter for a code list: a name, a string value, and a flag. When the flag
' is set, the value names a column of the bound data row to read at fill time; otherwise the value
' is used literally. Dispose resets all three fields to their defaults.
Namespace API.Core
<Serializable>
Public Class CodeParameter
    Implements ICodeParameter

    Private _Name As String
    Private _Value As String
    Private _IsColumnReference As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As String,
                   Optional ByVal IsColumnReference As Boolean = False)
        MyBase.New()
        _Name = Name
        _Value = Value
        _IsColumnReference = IsColumnReference
    End Sub

    Public Property Name() As String Implements ICodeParameter.Name
        Get
            Return _Name
        End Get
        Set(ByVal Name As String)
            _Name = Name
        End Set
    End Property

    Public Property Value() As String Implements ICodeParameter.Value
        Get
            Return _Value
        End Get
        Set(ByVal Value As String)
            _Value = Value
        End Set
    End Property

    Public Property IsColumnReference() As Boolean Implements ICodeParameter.IsColumnReference
        Get
            Return _IsColumnReference
        End Get
        Set(ByVal IsColumnReference As Boolean)
            _IsColumnReference = IsColumnReference
        End Set
    End Property

    ''' <summary>
    ''' Overridable so a subclass can clear its own state as well. IDisposable.Dispose reaches this
    ''' method through the private implementation below.
    ''' </summary>
    Protected Overridable Sub Dispose()
        _Name = Nothing
        _Value = Nothing
        _IsColumnReference = False
    End Sub

    Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
        Dispose()
    End Sub
End Class
End Namespace
