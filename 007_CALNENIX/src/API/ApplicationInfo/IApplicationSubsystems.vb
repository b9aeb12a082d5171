' Typed collection of IApplicationSubsystem objects over IBusinessObjectCollection, whose Fill
' overload takes a single subsystem string. The indexer, Add, AddNew, CreateNew and Remove are
' redeclared so callers pass and receive the subsystem type. Add returns an Integer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSubsystems classes implement.
  ''' </summary>
  Public Interface IApplicationSubsystems
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSubsystem
    Overloads Sub Fill(ByVal Subsystem As String)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationSubsystem) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSubsystem
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSubsystem
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationSubsystem)
  End Interface
End Namespace
