' Typed collection contract whose items are IApplicationInterfaceParameterMaster records.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterMasters classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows returns the master type from collection(i) without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster
    ''' <summary>
    ''' Add returns Int32, the same type as the Integer used by the other collections' Add.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster) As Int32
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMaster)
  End Interface
End Namespace
