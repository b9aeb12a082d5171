' Typed collection contract whose items are IApplicationInterfaceParameterDetail rows.
' IApplicationInterfaceParameterMaster.Details returns this collection type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterDetails classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows gives typed indexed reads. AddNew and CreateNew each return a new
    ''' detail row.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterDetail)
  End Interface
End Namespace
