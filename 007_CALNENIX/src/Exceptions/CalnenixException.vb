' Adds a severity level to BaseException. Constructors without a severity keep the field's Error
' default. GetObjectData writes the level as an integer under "SeverityLevel", and the protected
' constructor reads it back, so both must use the same key.
Imports System.Runtime.Serialization

Namespace Exceptions

  ''' <summary>
  ''' Exception raised by the business rules, with its severity. Without a severity it is an Error.
  ''' </summary>
  <Serializable()>
  Public Class CalnenixException
    Inherits BaseException

    ''' <summary>
    ''' Error is 2 in CALNENIXExceptionSeverityLevel; the initializer runs before each constructor
    ''' body, and a body may overwrite it.
    ''' </summary>
    Private ReadOnly _SeverityLevel As CALNENIXExceptionSeverityLevel = CALNENIXExceptionSeverityLevel.Error

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub

    Public Sub New(ByVal Message As String, ByVal SeverityLevel As CALNENIXExceptionSeverityLevel)
      MyBase.New(Message)
      _SeverityLevel = SeverityLevel
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception)
      MyBase.New(Message, InnerException)
    End Sub

    Public Sub New(ByVal Message As String, ByVal InnerException As Exception, ByVal SeverityLevel As CALNENIXExceptionSeverityLevel)
      MyBase.New(Message, InnerException)
      _SeverityLevel = SeverityLevel
    End Sub

    Protected Sub New(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.New(Info, Context)
      ' GetInt32 throws if the key is absent, so the data must have been written by GetObjectData
      ' below.
      _SeverityLevel = CType(Info.GetInt32("SeverityLevel"), CALNENIXExceptionSeverityLevel)
    End Sub

    Public ReadOnly Property SeverityLevel() As CALNENIXExceptionSeverityLevel
      Get
        Return _SeverityLevel
      End Get
    End Property

    Public Overrides Sub GetObjectData(ByVal Info As SerializationInfo, ByVal Context As StreamingContext)
      MyBase.GetObjectData(Info, Context)
      Info.AddValue("SeverityLevel", CInt(_SeverityLevel))
    End Sub

  End Class

End Namespace
