Imports System.Xml
Imports CALNENIX.Enumerations.Configuration

Namespace Configuration
  ''' <summary>
  ''' Reads settings from the configuration Manager. Missing settings read as "".
  ''' </summary>
  Public NotInheritable Class Settings
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The value at a dotted path (see Manager.GetValue). Every property type reads the same
    ''' configuration, since its layers are merged.
    ''' </summary>
    Public Shared Function GetValue(key As String, propertyType As SettingsPropertyTypeEnum) As Object
      Return Manager.Instance.GetValue(key)
    End Function

    ''' <summary>The attribute of an element in a section, e.g. ("ThirdPartyInterfaces", "CDQPGeoCoding", "Enabled").</summary>
    Public Shared Function GetStringValue(section As String, element As String, attribute As String) As String
      Return Manager.Instance.GetValue(section & "." & element & "." & attribute)
    End Function

    Public Shared Function GetSection(name As String) As XmlNode
      Return Manager.Instance.GetSection(name)
    End Function
  End Class
End Namespace
