' Root of the program's own exceptions, deriving from ApplicationException; each constructor
' passes its arguments straight to the base.
Imports System.Runtime.Serialization

Namespace Exceptions

  ''' <summary>
  ''' Base of the program's own exceptions.
  ''' </summary>
  <Serializable()>
  Public Class BaseException
    Inherits ApplicationException

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
      MyBase.New(Message, InnerException)
    End Sub

    ''' <summary>
    ''' Derived serializable exceptions chain to this constructor to rebuild the message and inner
    ''' exception.
    ''' </summary>
    Protected Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(Info, Context)
    End Sub

  End Class

End Namespace
