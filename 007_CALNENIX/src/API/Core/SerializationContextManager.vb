Option Explicit On
Option Strict On

Imports System.Runtime.Remoting.Messaging
Imports System.Threading
Imports System.Xml.Serialization

Namespace API.Core
''' <summary>
''' Manages a thread-associated serialization context. 
''' </summary>
Public Class SerializationContextManager
    ''' <summary>
    ''' Only shared members are used; the private constructor keeps callers from creating instances.
    ''' </summary>
    Private Sub New()
        ' forbid instantiation
    End Sub

    ' the serialization context is a thread-scope "variable"
    Private Const _serializationContextSlotName As String = "__CALNENIX_CurrentSerializationManager"
    ''' <summary>
    ''' Gets or sets the current serialization context for a thread.
    ''' </summary>
    Public Shared Property SerializationContext() As SerializationContext
        Get
            ' GetNamedDataSlot returns the same slot for this name on every call, so the getter
            ' and setter share storage. Each thread sees only its own value, and a thread that
            ' never set it reads Nothing.
            Dim dataSlot As LocalDataStoreSlot = Thread.GetNamedDataSlot(_serializationContextSlotName)
            Return CType(Thread.GetData(dataSlot), SerializationContext)
        End Get
        Set(ByVal value As SerializationContext)
            Dim dataSlot As LocalDataStoreSlot = Thread.GetNamedDataSlot(_serializationContextSlotName)
            Thread.SetData(dataSlot, value)
        End Set
    End Property

    ''' <summary>
    ''' Initializes the serialization settings for the current thread.
    ''' </summary>
    Public Shared Sub InitializeSerializationContext(ByVal xmlSerializationPropertyTypes As XmlSerializationPropertyTypes, ByVal startType As Type, ByVal serializeInnerCollections As Boolean)
        Dim serializer As XmlSerializer = New XmlSerializer(startType)
        Dim context As SerializationContext = New SerializationContext(xmlSerializationPropertyTypes, serializer, serializeInnerCollections)
        ' Replaces any context already set on this thread; contexts do not nest.
        SerializationContext = context
    End Sub

    ''' <summary>
    ''' Cleans up the serialization settings for the current thread.
    ''' </summary>
    Public Shared Sub CleanUpSerializationContext()
        ' Clearing the slot keeps a reused thread from carrying this context into unrelated work.
        SerializationContext = Nothing
    End Sub
End Class
End Namespace
