' Stand-in for the Genuine Channels remoting library (namespace Belikov.GenuineChannels): only the
' stream helper that the reporting interface calls.
Namespace Belikov.GenuineChannels
  Public NotInheritable Class GenuineUtility
    Private Sub New()
    End Sub

    ''' <summary>Copies the rest of the input stream to the output stream.</summary>
    Public Shared Sub CopyStreamToStream(inputStream As IO.Stream, outputStream As IO.Stream)
      inputStream.CopyTo(outputStream)
    End Sub
  End Class
End Namespace
