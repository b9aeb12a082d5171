' Holds per-application caches and settings for one application name. The factory stores an
' instance under the "PersonifyDataContext" key. Each cache is created on first read of its
' property and reused by later reads on the same instance. ClearCodeCache resets the runtime
' parameters and empties the code and data caches, leaving the schema, type and auto-response
' caches as they were.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations

Namespace API.Core
  <Serializable> _
  Public Class MilerelDataContext

    Private val_ApplicationName As ApplicationName
    Private val_ApplicationRuntimeParameters As ApplicationRuntimeParameters
    Private val_AutoResponses As AutoResponsesCollection
    Private val_CodeCache As CodeCache
    Private val_DataCache As DataCache
    Private val_SchemaCache As SchemaCache
    Private val_TypeCache As TypeCache

    ''' <summary>
    ''' The application name is fixed here and has no setter.
    ''' </summary>
    Public Sub New(ByVal applicationName As ApplicationName)
      Me.val_ApplicationName = applicationName
    End Sub

    Public ReadOnly Property ApplicationName() As ApplicationName
      Get
        Return val_ApplicationName
      End Get
    End Property

    Public ReadOnly Property ApplicationRuntimeParameters() As ApplicationRuntimeParameters
      Get
        ' After ClearCodeCache sets this field to Nothing, the next read builds a fresh
        ' ApplicationRuntimeParameters.
        If Me.val_ApplicationRuntimeParameters Is Nothing Then
          Me.val_ApplicationRuntimeParameters = New ApplicationRuntimeParameters()
        End If
        Return Me.val_ApplicationRuntimeParameters
      End Get
    End Property

    Public ReadOnly Property AutoResponses() As AutoResponsesCollection
      Get
        If Me.val_AutoResponses Is Nothing Then
          Me.val_AutoResponses = New AutoResponsesCollection()
        End If
        Return Me.val_AutoResponses
      End Get
    End Property

    Public ReadOnly Property CodeCache() As CodeCache
      Get
        If Me.val_CodeCache Is Nothing Then
          Me.val_CodeCache = New CodeCache()
        End If
        Return Me.val_CodeCache
      End Get
    End Property

    Public ReadOnly Property DataCache() As DataCache
      Get
        If Me.val_DataCache Is Nothing Then
          Me.val_DataCache = New DataCache()
        End If
        Return Me.val_DataCache
      End Get
    End Property

    Public ReadOnly Property Messages() As AppMessages
      Get
        ' Nothing is stored for this property; each read returns what AppMessages.CreateInstance
        ' gives.
        Return AppMessages.CreateInstance()
      End Get
    End Property

    Public ReadOnly Property SchemaCache() As SchemaCache
      Get
        If Me.val_SchemaCache Is Nothing Then
          Me.val_SchemaCache = New SchemaCache()
        End If
        Return Me.val_SchemaCache
      End Get
    End Property

    Public ReadOnly Property TypeCache() As TypeCache
      Get
        If Me.val_TypeCache Is Nothing Then
          ' The TypeCache constructor loads libraries from configuration and throws
          ' CalnenixException when none are configured, so the first read here can throw.
          Me.val_TypeCache = New TypeCache()
        End If
        Return Me.val_TypeCache
      End Get
    End Property


    Public Sub ClearCodeCache()
      Me.val_ApplicationRuntimeParameters = Nothing
      ' Going through the properties creates a cache that does not exist yet, so Clear is never
      ' called on Nothing.
      Me.CodeCache.Clear()
      Me.DataCache.Clear("")
    End Sub


  End Class

End Namespace
