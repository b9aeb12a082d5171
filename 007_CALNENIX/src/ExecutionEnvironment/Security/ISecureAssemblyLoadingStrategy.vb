Imports System.Reflection

Namespace ExecutionEnvironment.Security
  ''' <summary>
  ''' Loads an assembly by file name, checking it as the strategy requires.
  ''' </summary>
  Public Interface ISecureAssemblyLoadingStrategy
    Function LoadAssembly(path As String) As [Assembly]
  End Interface
End Namespace
