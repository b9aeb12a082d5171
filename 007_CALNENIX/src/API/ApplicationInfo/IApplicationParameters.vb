' Sets out a typed collection of application parameters over IBusinessObjectCollection. Add,
' AddNew, CreateNew, Remove and the indexer work with IApplicationParameter. Fill takes a
' subsystem and a parameter name.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationParameters classes implement.
  ''' </summary>
  Public Interface IApplicationParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited member named item, so an index on this interface returns
    ''' IApplicationParameter with no cast.
    ''' </summary>
    Default Shadows ReadOnly Property item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationParameter
    Overloads Sub Fill(ByVal Subsystem As String, ByVal ParameterName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationParameter) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationParameter
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationParameter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationParameter)
  End Interface
End Namespace
