Option Explicit On
Option Strict On

Imports System.IO

Namespace API.Core
''' <summary>
''' SnapshotHelper is a helper class supporting the improved XML serialization.
''' </summary>
Public Class SnapshotHelper
    ''' <summary>
    ''' Forbids instantiation.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Creates an XML Snapshot of the specified business object or business object collection.
    ''' </summary>
    ''' <returns>
    ''' The XML snapshot, or a message describing why the snapshot could not be taken.
    ''' </returns>
    Public Shared Function TakeSnapshot(ByVal businessObjectOrBusinessObjectCollection As Object, ByVal serializeNestedEntities As Boolean) As String
        ' Every failure, a null argument included, comes back as a message string instead of an
        ' exception, so callers cannot tell a snapshot from an error by its type.
        Try
            If (businessObjectOrBusinessObjectCollection Is Nothing) Then
                Throw New ArgumentNullException("businessObjectOrBusinessObjectCollection")
            End If
            ' The context is set up before Serialize so it is on this thread while the object
            ' graph is written.
            SerializationContextManager.InitializeSerializationContext(XmlSerializationPropertyTypes.All, businessObjectOrBusinessObjectCollection.GetType(), serializeNestedEntities)
            Dim serializer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(businessObjectOrBusinessObjectCollection.GetType())
            Dim writer As StringWriter = New StringWriter()
            serializer.Serialize(writer, businessObjectOrBusinessObjectCollection)
            Return writer.ToString()
        Catch ex As Exception
            Dim textBuilder As New Text.StringBuilder
            CALNENIX.Diagnostics.DiagnosticsServices.UnwrapExceptionStack(ex, textBuilder)
            Return "Sorry, the snapshot could not be taken due to the following cause: " & textBuilder.ToString
        Finally
            ' Runs on success and failure alike, so the thread-scoped context never outlives this
            ' call.
            SerializationContextManager.CleanUpSerializationContext()
        End Try
    End Function
End Class
End Namespace
