' Typed collection contract for interface parameters. It can be filled by a four-part key. It
' offers lookups of single values or whole sets, either by interface and parameter name or by
' interface and extension for detail values.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameters classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameter
    ''' <summary>
    ''' Fill takes organization, organization unit, interface name and parameter name, the same
    ''' fields that scope IApplicationInterfaceParameter.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal InterfaceName As String, ByVal ParameterName As String)
    ''' <summary>
    ''' The bracketed [Item] escapes the name so that it can serve as a parameter name beside the
    ''' Item property.
    ''' </summary>
    Overloads Function Add([Item] As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameter) As Int32
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameter
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameter
    Overloads Sub Remove([Item] As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameter)
    ''' <summary>
    ''' GetParamValue returns one value as a String for an interface and parameter name.
    ''' </summary>
    Function GetParamValue(InterfaceName As String, ParameterName As String) As String
    ''' <summary>
    ''' GetParamValues returns a non-generic Hashtable. Keys and values come back as Object and need
    ''' conversion by the caller.
    ''' </summary>
    Function GetParamValues(InterfaceName As String) As Hashtable
    ''' <summary>
    ''' The detail lookups add InterfaceExt, matching the InterfaceExt property on
    ''' IApplicationInterfaceParameterMaster.
    ''' </summary>
    Function GetParamDetailValue(InterfaceName As String, InterfaceExt As String, ParameterName As String) As String
    Function GetParamDetailValues(InterfaceName As String, InterfaceExt As String) As Hashtable
    Function GetInterfaceParamDetailValues(InterfaceName As String, ParameterName As String) As Hashtable
  End Interface
End Namespace
