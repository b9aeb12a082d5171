Imports System.Reflection
Imports System.Xml
Imports System.Text
Imports CALNENIX.Configuration
Imports CALNENIX.Exceptions

Namespace API.Core
  ''' <summary>
  ''' Cache the libraries, classes, properties and schemas
  ''' </summary>
  <Serializable> _
  Public Class TypeCache
    Implements IDisposable

    ''' <summary>
    ''' Each table has its own lock, taken only by writers; reads are unlocked, which Hashtable
    ''' supports for many readers with one writer.
    ''' </summary>
    Private _Libraries As LibraryList
    Private _Classes As Hashtable
    Private _Layers As ArrayList
    Private _Properties As Hashtable
    Private _PropertyInfos As Hashtable
    Private _APISchemas As Hashtable
    Private _PLock As New Object
    Private _PILock As New Object
    Private _ALock As New Object
    Private _CsLock As New Object

    ''' <summary>Default constructor</summary>
    Public Sub New()
      _Classes = New Hashtable
      _Properties = New Hashtable
      _PropertyInfos = New Hashtable
      _APISchemas = New Hashtable
      _Layers = New ArrayList
      ' Throws CalnenixException when no libraries are configured, so an instance cannot exist
      ' without APILibraries items.
      LoadLibraries()
    End Sub

    ''' <summary>
    ''' The live table is returned, not a copy; GetAPISchema fills it.
    ''' </summary>
    Public ReadOnly Property APISchemas() As Hashtable
      Get
        Return _APISchemas
      End Get
    End Property

    ''' <summary>Returns the Libraries list</summary>
    Public ReadOnly Property Libraries() As LibraryList
      Get
        Return _Libraries
      End Get
    End Property

    ''' <summary>
    ''' A Hashtable of object property descriptor collections keyed by the object type's FullName
    ''' </summary>
    ''' <value>The properties.</value>
    Public ReadOnly Property Properties() As Hashtable
      Get
        Return _Properties
      End Get
    End Property

    ''' <summary>
    ''' A Hashtable of property information objects keyed by the object type's FullName and the property name
    ''' </summary>
    ''' <value>The property information objects.</value>
    Public ReadOnly Property PropertyInfos() As Hashtable
      Get
        Return _PropertyInfos
      End Get
    End Property

    ''' <summary>
    ''' Returns the property information object for a given property.
    ''' </summary>
    ''' <param name="oType">The o type.</param>
    ''' <param name="propertyName">Name of the property.</param>
    ''' <param name="returnType">Type of the return.</param>
    ''' <returns>PropertyInfo.</returns>
    Public Function GetPropertyInfo(ByVal oType As Type, ByVal propertyName As String, Optional ByVal returnType As Type = Nothing) As System.Reflection.PropertyInfo

      ' For example, type Ns.Person and property Name give the key "Ns.Person_Name".
      Dim key As String = String.Format("{0}_{1}", oType.FullName, propertyName)

      If Not PropertyInfos.ContainsKey(key) Then
        Dim pi As System.Reflection.PropertyInfo
        SyncLock _PILock
          If Not PropertyInfos.ContainsKey(key) Then
            ' GetProperty gives Nothing when no public property matches, and that Nothing is
            ' cached, so later calls skip reflection and still return Nothing. returnType plays no
            ' part.
            pi = oType.GetProperty(propertyName)
            PropertyInfos.Add(key, pi)
          End If
        End SyncLock
      End If

      Return CType(PropertyInfos(key), System.Reflection.PropertyInfo)

    End Function

    ''' <summary>
    ''' Returns the property descriptor collection for an Object.
    ''' </summary>
    ''' <param name="oType">The o type.</param>
    ''' <returns>PropertyDescriptorCollection.</returns>
    Public Function GetProperties(ByVal oType As Type) As ComponentModel.PropertyDescriptorCollection

      If Not Me.Properties.ContainsKey(oType.FullName) Then
        Dim props As ComponentModel.PropertyDescriptorCollection
        Dim pi As MethodInfo

        SyncLock _PLock
          If Not Me.Properties.Contains(oType.FullName) Then
            ' A public static PropertyDescriptors method, on the type or a base class, takes
            ' precedence over TypeDescriptor.
            pi = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If pi Is Nothing Then
              props = ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
              props = CType(pi.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
            End If
            Me.Properties.Add(oType.FullName, props)
          End If
        End SyncLock

      End If


      Return CType(Me.Properties(oType.FullName), ComponentModel.PropertyDescriptorCollection)

    End Function

    ''' <summary>
    ''' Gets the properties.
    ''' </summary>
    ''' <param name="oType">The o type.</param>
    ''' <param name="attr">The attr.</param>
    ''' <returns>PropertyDescriptorCollection.</returns>
    Public Function GetProperties(ByVal oType As Type, ByVal attr() As Attribute) As ComponentModel.PropertyDescriptorCollection

      Dim key As String
      Dim sb As New StringBuilder(oType.FullName)
      Dim props As ComponentModel.PropertyDescriptorCollection

      ' Attribute types and their value hash codes go into the key, e.g.
      ' "Ns.Person_System.ComponentModel.BrowsableAttribute_1". With an empty array the key is just
      ' the FullName, shared with the single-argument overload.
      For Each a As Attribute In attr
        sb.Append("_")
        sb.Append(a.GetType.FullName)
        sb.Append("_")
        sb.Append(a.GetHashCode())
      Next

      key = sb.ToString

      If Not Me.Properties.ContainsKey(key) Then
        SyncLock _PLock
          If Not Me.Properties.Contains(key) Then
            props = ComponentModel.TypeDescriptor.GetProperties(oType, attr)
            Me.Properties.Add(key, props)
          End If
        End SyncLock
      End If

      Return CType(Me.Properties(key), ComponentModel.PropertyDescriptorCollection)

    End Function

    ''' <summary>
    ''' Return the ISchema implementation for the type associated with the specified Entity Collection name.
    ''' </summary>
    ''' <param name="TargetCollection">Name of the Entity Collection to get an Entity Type for.</param>
    ''' <returns>ISchema.</returns>
    Public Function GetAPISchema(ByVal TargetCollection As String) As ISchema
      ' An unresolved name gives Nothing, and the Type overload then throws NullReferenceException
      ' on oType.FullName.
      Return GetAPISchema(GetAPIType(TargetCollection))
    End Function

    ''' <summary>
    ''' Return the ISchema implementation for the specified Entity Type
    ''' </summary>
    ''' <param name="oType">The Entity type Get-Schema for.</param>
    ''' <returns>ISchema.</returns>
    Public Function GetAPISchema(ByVal oType As Type) As ISchema

      Dim key As String = oType.FullName
      If Not APISchemas.Contains(key) Then
        SyncLock _ALock
          If Not APISchemas.Contains(key) Then
            ' A collection is built only to read its schema; this happens once per type.
            APISchemas.Add(key, [Global].GetCollection("STARTUP", "STARTUP", oType).Schema)
          End If
        End SyncLock
      End If

      Return CType(APISchemas(key), ISchema)

    End Function

    ''' <summary>
    ''' Returns the class type associated with a given object. This method
    ''' uses a cache to store previously referenced class types and avoids
    ''' the cumbersome reflection activities when possible.
    ''' </summary>
    ''' <param name="strTypeName">Name of the object type to search for.</param>
    ''' <returns>Type.</returns>
    Public Function GetAPIType(ByVal strTypeName As String) As Type

      Dim t As System.Type = Nothing
      Dim strType As String
      Dim lAsm As Assembly

      If Not _Classes.Contains(strTypeName) Then
        SyncLock _CsLock
          If Not _Classes.Contains(strTypeName) Then
            ' Libraries are tried in configuration order and the first match wins. The match
            ' ignores case and a miss does not throw.
            For idx As Integer = 0 To _Libraries.Count - 1
              strType = _Libraries(idx).FullTypeName(strTypeName)
              lAsm = _Libraries(idx).Assembly
              If Not lAsm Is Nothing Then
                t = lAsm.GetType(strType, False, True)
                If Not t Is Nothing Then
                  Exit For
                End If
              End If
            Next
            ' A miss is stored as Nothing, so later calls return Nothing without searching again.
            _Classes.Add(strTypeName, t)
          End If
        End SyncLock
      End If

      Return CType(_Classes(strTypeName), Type)

    End Function

    ''' <summary>Load the application libraries specified in the configuration file.</summary>
    Private Sub LoadLibraries()
      Dim element As XmlElement
      Dim itm As LibraryItem

      _Libraries = New LibraryList

      element = CType(Settings.GetSection("APILibraries"), XmlElement)
      If Not element Is Nothing Then
        ' An absent attribute reads as an empty string. Any Type other than exactly "Generated" is
        ' treated as Custom.
        For Each n As XmlElement In element.GetElementsByTagName("Item")
          itm = New LibraryItem
          With itm
            .Key = n.GetAttribute("Name")
            .RootNamespace = n.GetAttribute("RootNamespace")
            .FileName = n.GetAttribute("FileName")
            .Layer = n.GetAttribute("Layer")
            If Not _Layers.Contains(.Layer) Then _Layers.Add(.Layer)
            ' The index is first-seen order: layers Base then Custom give 0 and 1.
            .LayerIndex = _Layers.IndexOf(.Layer)
            If n.GetAttribute("Type") = "Generated" Then
              .LibraryType = LibraryItem.LibraryAssemblyType.Generated
            Else
              .LibraryType = LibraryItem.LibraryAssemblyType.Custom
            End If
          End With
          _Libraries.Add(itm)
        Next
      End If
      ' Indexes were assigned before this, so after reversing, _Layers reads Custom, Base while
      ' Base keeps LayerIndex 0.
      _Layers.Reverse()
      If _Libraries.Count = 0 Then
        Throw New CalnenixException("No API libaries configured.", CALNENIXExceptionSeverityLevel.CONFIGURATION_PROBLEM_SEVERITY)
      End If

    End Sub

    ''' <summary>
    ''' Only these three are released. Later calls that use _Classes or _Libraries throw
    ''' NullReferenceException.
    ''' </summary>
    Friend Overridable Sub Dispose() Implements IDisposable.Dispose
      _Libraries = Nothing
      _Classes = Nothing
      _Properties = Nothing
    End Sub

  End Class
End Namespace
