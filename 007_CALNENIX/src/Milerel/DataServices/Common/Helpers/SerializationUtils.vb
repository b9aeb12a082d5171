Imports System.Reflection
Imports System.Xml.Serialization

Namespace Global.Milerel.DataServices.Common.Helpers

  ''' <summary>
  ''' Reads the ServiceInformation of a data model: the XML resource ending in
  ''' "ServiceInformation.xml" embedded in the model assembly.
  ''' </summary>
  Public NotInheritable Class SerializationUtils

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Nothing when the model assembly or its resource is missing.
    ''' </summary>
    Public Shared Function GetServiceInformation(ByVal DataModelNameSpace As String) As ServiceInfoDefinition.ServiceInformation
      Dim ModelAssembly As [Assembly] = ReflectionHelper.GetModelAssembly(DataModelNameSpace)
      If ModelAssembly Is Nothing Then Return Nothing

      Dim ResourceName As String = ModelAssembly.GetManifestResourceNames().FirstOrDefault(Function(n) n.EndsWith("ServiceInformation.xml", StringComparison.OrdinalIgnoreCase))
      If ResourceName Is Nothing Then Return Nothing

      Using Stream As IO.Stream = ModelAssembly.GetManifestResourceStream(ResourceName)
        Return CType(New XmlSerializer(GetType(ServiceInfoDefinition.ServiceInformation)).Deserialize(Stream), ServiceInfoDefinition.ServiceInformation)
      End Using
    End Function

  End Class

End Namespace
