' Typed collection for IArcPurgeApplication, built on IBusinessObjectCollection. The shadowed
' default indexer returns the application interface, and Add, AddNew, CreateNew and Remove take or
' return it. Add yields an Integer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeApplications classes implement.
  ''' </summary>
  Public Interface IArcPurgeApplications
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IArcPurgeApplication) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IArcPurgeApplication
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IArcPurgeApplication)
  End Interface
End Namespace
