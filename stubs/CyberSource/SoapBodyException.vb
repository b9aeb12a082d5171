' Stand-in for CyberSource.Clients.SoapBodyException of the CyberSource client (the gateway
' answered with a fault), with only the members the CyberSource handler reads; written from that
' handler.
Imports System.Xml

Namespace CyberSource.Clients
  Public Class SoapBodyException
    Inherits Exception

    Public Sub New(code As XmlQualifiedName, message As String, requestID As String)
      MyBase.New(message)
      Me.Code = code
      Me.RequestID = requestID
    End Sub

    Public ReadOnly Property Code As XmlQualifiedName
    Public ReadOnly Property RequestID As String
  End Class
End Namespace
