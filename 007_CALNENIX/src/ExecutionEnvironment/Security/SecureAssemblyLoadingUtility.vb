Imports System.Reflection

Namespace ExecutionEnvironment.Security
  ''' <summary>
  ''' Holds the process-wide assembly loading strategy, which the host sets at start.
  ''' </summary>
  Public NotInheritable Class SecureAssemblyLoadingUtility
    Private Sub New()
    End Sub

    Public Shared Property SecureAssemblyLoadingStrategy As ISecureAssemblyLoadingStrategy

    Public Shared Function LoadAssembly(path As String) As [Assembly]
      Return SecureAssemblyLoadingStrategy.LoadAssembly(path)
    End Function
  End Class
End Namespace
