Imports System.Xml

Namespace ApplicationSettings
  ''' <summary>
  ''' Application settings read from a configuration Manager.
  ''' </summary>
  Public Class ConfigurationSettings
    Private ReadOnly _Manager As Configuration.Manager

    Public Sub New(manager As Configuration.Manager)
      _Manager = manager
    End Sub

    ''' <summary>The value at a dotted path, e.g. "ApplicationDataCache.PollingInterval.Value"; "" when missing.</summary>
    Public Function GetValue(path As String) As String
      Return _Manager.GetValue(path)
    End Function

    Public Function GetSection(name As String) As XmlNode
      Return _Manager.GetSection(name)
    End Function
  End Class
End Namespace
