' Collection contract for IApplicationType items on IBusinessObjectCollection. The default indexer
' is shadowed, and Add, AddNew, CreateNew and Remove are declared so that each one takes or
' returns the type interface.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationTypes classes implement.
  ''' </summary>
  Public Interface IApplicationTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationType
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationType) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationType
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationType)
  End Interface
End Namespace
