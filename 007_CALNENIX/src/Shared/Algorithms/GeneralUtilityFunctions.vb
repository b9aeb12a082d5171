Imports System.Reflection

Namespace [Shared].Algorithms

  ''' <summary>
  ''' Late-bound creation of classes from assemblies named by file.
  ''' </summary>
  Public NotInheritable Class GeneralUtilityFunctions

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Loads AssemblyFileName from the application's folders (base directory, then the private
    ''' bin path) and creates ClassName (full name, case as declared) with the constructor matching
    ''' CtorArgs. Returns Nothing when the file or the class is not found.
    ''' </summary>
    Public Shared Function InstantiateClassInstance(ByVal AssemblyFileName As String, ByVal ClassName As String, ByVal CtorArgs() As Object) As Object
      Dim Folders As New List(Of String) From {AppDomain.CurrentDomain.BaseDirectory}
      If Not String.IsNullOrEmpty(AppDomain.CurrentDomain.RelativeSearchPath) Then
        For Each Folder As String In AppDomain.CurrentDomain.RelativeSearchPath.Split(";"c)
          Folders.Add(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Folder))
        Next
      End If

      Dim AssemblyPath As String = Folders.Select(Function(f) IO.Path.Combine(f, AssemblyFileName)).FirstOrDefault(Function(p) IO.File.Exists(p))
      If AssemblyPath Is Nothing Then Return Nothing

      Dim ClassType As Type = [Assembly].LoadFrom(AssemblyPath).GetType(ClassName, False, False)
      If ClassType Is Nothing Then Return Nothing
      Return Activator.CreateInstance(ClassType, CtorArgs)
    End Function

  End Class

End Namespace
