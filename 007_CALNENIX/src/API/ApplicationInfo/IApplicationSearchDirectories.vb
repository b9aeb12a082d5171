' Sets out the typed collection of search directories. The indexer, Add, AddNew, CreateNew and
' Remove are narrowed to IApplicationSearchDirectory, which itself adds no members to
' IBusinessObject.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSearchDirectories classes implement.
  ''' </summary>
  Public Interface IApplicationSearchDirectories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows changes the indexer's return type for callers that hold this interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSearchDirectory)
  End Interface
End Namespace
