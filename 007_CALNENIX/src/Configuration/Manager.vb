Imports System.Xml
Imports CALNENIX.Enumerations.Configuration

Namespace Configuration
  ''' <summary>
  ''' The configuration of the process, read from the sources added at start. A source of type
  ''' FileSystem is a folder of XML files; the child elements of each file's root element are the
  ''' sections. A section found in an earlier source (or earlier file, by name) wins.
  ''' </summary>
  Public NotInheritable Class Manager
    Private Shared ReadOnly _Instance As New Manager
    Private ReadOnly _Sections As New List(Of XmlElement)

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Instance As Manager
      Get
        Return _Instance
      End Get
    End Property

    ''' <summary>
    ''' Reads the source's files and adds their sections after those already read. All layers
    ''' share one view of the settings.
    ''' </summary>
    Public Sub AddSource(name As String, path As String, sourceType As ConfigurationSourceType, layerType As ConfigurationLayerType)
      If Not IO.Directory.Exists(path) Then Throw New IO.DirectoryNotFoundException("Configuration source " & name & ": folder " & path & " not found.")
      Dim files As String() = IO.Directory.GetFiles(path, "*.xml")
      Array.Sort(files, StringComparer.OrdinalIgnoreCase)
      SyncLock _Sections
        For Each file As String In files
          Dim document As New XmlDocument
          document.Load(file)
          For Each node As XmlNode In document.DocumentElement.ChildNodes
            If TypeOf node Is XmlElement Then _Sections.Add(CType(node, XmlElement))
          Next
        Next
      End SyncLock
    End Sub

    ''' <summary>The first section of that name, or Nothing.</summary>
    Public Function GetSection(name As String) As XmlElement
      SyncLock _Sections
        For Each section As XmlElement In _Sections
          If section.Name = name Then Return section
        Next
      End SyncLock
      Return Nothing
    End Function

    ''' <summary>
    ''' The value at a dotted path: the first part names the section, the middle parts child
    ''' elements, and the last an attribute, or else a child element whose Value attribute (or
    ''' text) is the value. E.g. "Caching.MonitoredKeys.Value" reads
    ''' &lt;Caching&gt;&lt;MonitoredKeys Value="..."/&gt;&lt;/Caching&gt;. Missing values read as "".
    ''' </summary>
    Public Function GetValue(path As String) As String
      Dim parts As String() = path.Split("."c)
      Dim element As XmlElement = GetSection(parts(0))
      For i As Integer = 1 To parts.Length - 2
        If element Is Nothing Then Exit For
        element = TryCast(element.Item(parts(i)), XmlElement)
      Next
      If element Is Nothing Then Return String.Empty
      If parts.Length > 1 Then
        Dim last As String = parts(parts.Length - 1)
        If element.HasAttribute(last) Then Return element.GetAttribute(last)
        element = TryCast(element.Item(last), XmlElement)
        If element Is Nothing Then Return String.Empty
      End If
      If element.HasAttribute("Value") Then Return element.GetAttribute("Value")
      Return element.InnerText
    End Function
  End Class
End Namespace
