' Typed collection contract for IApplicationState items, built on IBusinessObjectCollection. Its
' Fill overload takes a country code and a state code. The indexer and the Add, AddNew, CreateNew
' and Remove members are redeclared with the state type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationStates classes implement.
  ''' </summary>
  Public Interface IApplicationStates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal CountryCode As String, ByVal StateCode As String)
    ''' <summary>
    ''' Default plus Shadows hides the base indexer, so indexing through this interface yields
    ''' IApplicationState without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationState
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationState) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationState
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationState
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationState)
  End Interface
End Namespace
