' Declares the typed collection of event controls, filled by organization, unit, subsystem and
' event code, with a function that creates default setups for an event.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventControls classes implement.
  ''' </summary>
  Public Interface IApplicationEventControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationEventControl
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, Subsystem As String, EventCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventControl
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventControl)
    ''' <summary>
    ''' CreateDefaultSetups returns a Boolean and takes the event code before the subsystem, which
    ''' is the reverse of the order in Fill.
    ''' </summary>
    Function CreateDefaultSetups(ByVal EventCode As String, ByVal Subsystem As String) As Boolean
  End Interface
End Namespace
