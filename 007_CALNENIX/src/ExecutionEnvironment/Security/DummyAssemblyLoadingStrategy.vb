Imports System.Reflection

Namespace ExecutionEnvironment.Security
  ''' <summary>
  ''' Loads assemblies without checking them. A relative path is taken from the application's
  ''' base folder; an assembly already loaded under that name is reused.
  ''' </summary>
  Public Class DummyAssemblyLoadingStrategy
    Implements ISecureAssemblyLoadingStrategy

    Public Function LoadAssembly(path As String) As [Assembly] Implements ISecureAssemblyLoadingStrategy.LoadAssembly
      Dim name As String = IO.Path.GetFileNameWithoutExtension(path)
      For Each loaded As [Assembly] In AppDomain.CurrentDomain.GetAssemblies()
        If String.Equals(loaded.GetName().Name, name, StringComparison.OrdinalIgnoreCase) Then Return loaded
      Next
      Dim fullPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, path)
      Return [Assembly].LoadFrom(fullPath)
    End Function
  End Class
End Namespace
