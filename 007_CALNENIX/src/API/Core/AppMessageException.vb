' Raises errors whose text is looked up instead of stored. The exception keeps a subsystem name, a
' numeric message id and string parameters, and Message hands all three to AppMessages.GetMessage
' on every read. Changing Subsystem or MessageId after construction therefore changes the text.
Namespace API.Core

  <Serializable()> _
  Public Class AppMessageException
    Inherits Exception

    <CLSCompliant(False)> _
    Protected _Subsystem As String
    <CLSCompliant(False)> _
    Protected _MessageId As Integer
    <CLSCompliant(False)> _
    Protected _Message As String
    <CLSCompliant(False)> _
    Protected _Parameters() As String

    Public Sub New(ByVal Subsystem As String, ByVal MessageId As Integer)

        _Subsystem = Subsystem
        _MessageId = MessageId
        ' An empty array rather than Nothing, so GetMessage receives a parameter list with zero
        ' entries.
        _Parameters = New String() {}

    End Sub

    Public Sub New(ByVal Subsystem As String, ByVal MessageId As Integer, ByVal ParamArray Parameters() As String)

        _Subsystem = Subsystem
        _MessageId = MessageId
        _Parameters = Parameters

    End Sub

    Public Overridable Property Subsystem() As String
        Get
            Return _Subsystem
        End Get
        Set(ByVal Value As String)
            _Subsystem = Value
        End Set
    End Property

    Public Overridable Property MessageId() As Integer
        Get
            Return _MessageId
        End Get
        Set(ByVal Value As Integer)
            _MessageId = Value
        End Set
    End Property
    Public Overrides ReadOnly Property Message() As String
        Get
            Return AppMessages.GetMessage(_Subsystem, _MessageId, _Parameters)
        End Get
    End Property

End Class

End Namespace
