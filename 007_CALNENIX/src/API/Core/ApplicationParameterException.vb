' Defines two exceptions for application parameter problems: one for a parameter name that is not
' recognised, and one for a value of the wrong data type. Each exception builds its message from
' the caller's arguments. The parameterless and inner-exception constructors are private, so
' outside code can create these exceptions only through the constructors that take parameter
' names.
Namespace API.Core
<Serializable()>
Public Class UnknownApplicationParameterException
    Inherits ApplicationException

    Private Sub New()
        MyBase.New()
    End Sub

    Private Sub New(Message As String, InnerException As Exception)
        MyBase.New(Message, InnerException)
    End Sub

    ''' <summary>
    ''' Rebuilds an instance from serialized data, matching the Serializable attribute; derived
    ''' classes can reach it because it is Protected.
    ''' </summary>
    Protected Sub New(Info As Runtime.Serialization.SerializationInfo, Context As Runtime.Serialization.StreamingContext)
        MyBase.New(Info, Context)
    End Sub

    Public Sub New(ApplicationParameterName As String)
        MyBase.New("Unknown Application Parameter Name " & ApplicationParameterName)
    End Sub

End Class

<Serializable()>
Public Class InvalidApplicationParameterException
    Inherits ApplicationException

    Private Sub New()
        MyBase.New()
    End Sub

    Private Sub New(Message As String, InnerException As Exception)
        MyBase.New(Message, InnerException)
    End Sub

    Protected Sub New(Info As Runtime.Serialization.SerializationInfo, Context As Runtime.Serialization.StreamingContext)
        MyBase.New(Info, Context)
    End Sub

    Public Sub New(ApplicationParameterName As String, ExpectedDataTypeName As String)
        MyBase.New("The Value for Application Parameter Name " & ApplicationParameterName & " Must be a " & ExpectedDataTypeName & " Value.")
    End Sub

End Class
End Namespace
