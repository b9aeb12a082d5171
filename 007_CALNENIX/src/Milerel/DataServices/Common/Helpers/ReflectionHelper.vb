Imports System.Reflection

Namespace Global.Milerel.DataServices.Common.Helpers

  ''' <summary>
  ''' Finds a data model's assembly and entity types by the model's namespace.
  ''' </summary>
  Public NotInheritable Class ReflectionHelper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The loaded assembly that declares types in DataModelNameSpace, else the assembly of that
    ''' name; Nothing when there is none.
    ''' </summary>
    Public Shared Function GetModelAssembly(ByVal DataModelNameSpace As String) As [Assembly]
      For Each LoadedAssembly As [Assembly] In AppDomain.CurrentDomain.GetAssemblies()
        If ModelTypes(LoadedAssembly, DataModelNameSpace).Any() Then Return LoadedAssembly
      Next
      Try
        Return [Assembly].Load(DataModelNameSpace)
      Catch ex As IO.FileNotFoundException
        Return Nothing
      End Try
    End Function

    ''' <summary>
    ''' The full name of the model type named EntityName (any case); DataModelNameSpace.EntityName
    ''' when the model has no such type.
    ''' </summary>
    Public Shared Function GetBusinessEntityTypeName(ByVal EntityName As String, ByVal DataModelNameSpace As String) As String
      Dim ModelAssembly As [Assembly] = GetModelAssembly(DataModelNameSpace)
      If ModelAssembly IsNot Nothing Then
        Dim EntityType As Type = ModelTypes(ModelAssembly, DataModelNameSpace).FirstOrDefault(Function(t) String.Equals(t.Name, EntityName, StringComparison.OrdinalIgnoreCase))
        If EntityType IsNot Nothing Then Return EntityType.FullName
      End If
      Return DataModelNameSpace & "." & EntityName
    End Function

    Private Shared Function ModelTypes(ByVal ModelAssembly As [Assembly], ByVal DataModelNameSpace As String) As IEnumerable(Of Type)
      Dim Types() As Type
      Try
        Types = ModelAssembly.GetTypes()
      Catch ex As ReflectionTypeLoadException
        Types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
      End Try
      Return Types.Where(Function(t) String.Equals(t.Namespace, DataModelNameSpace, StringComparison.Ordinal))
    End Function

  End Class

End Namespace
