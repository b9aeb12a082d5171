Namespace Server.Reporting.Messages
  ''' <summary>
  ''' Ends the reporting session of a token.
  ''' </summary>
  <Serializable()>
  Public Class LogoffBOERequest
    Inherits ReportingRequest

    Public Property Token As String
  End Class
End Namespace
