Option Explicit On
Option Strict On

Imports System
Imports System.Runtime.Serialization
Namespace API.Core
''' <summary>
''' Serializable, together with the info/context constructor, lets this exception be serialized
''' across boundaries such as remoting.
''' </summary>
<Serializable()> _
Public Class XmlDeserializationException
    Inherits ApplicationException
    ''' <summary>
    ''' Initializes a new instance of the <see cref="XmlDeserializationException" /> class.
    ''' </summary>
    ''' <param name="message">The error message.</param>
    ''' <param name="innerException">The inner exception.</param>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    ''' <summary>
    ''' Initializes a new instance of the <see cref="XmlDeserializationException" /> class.
    ''' </summary>
    ''' <param name="info">The SerializationInfo that holds the serialized object data about the exception being thrown.</param>
    ''' <param name="context">The StreamingContext that contains contextual information about the source or destination.</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' The runtime calls this when deserializing the exception, so the signature must stay as
        ' it is.
        MyBase.New(info, context)
    End Sub
End Class
End Namespace
