Partial Public Module Common

  ''' <summary>
  ''' Who the current application session runs for: the user id and the language of messages.
  ''' </summary>
  <Serializable()>
  Public Class ApplicationContext

    Private ReadOnly _UserId As String
    Private _Language As String = "EN-US"

    Public Sub New(ByVal UserId As String)
      _UserId = UserId
    End Sub

    Public ReadOnly Property UserId() As String
      Get
        Return _UserId
      End Get
    End Property

    ''' <summary>
    ''' Language code of application messages (APP_MESSAGE.LANGUAGE); EN-US unless set.
    ''' </summary>
    Public Property Language() As String
      Get
        Return _Language
      End Get
      Set(ByVal Value As String)
        _Language = Value
      End Set
    End Property

  End Class

End Module
