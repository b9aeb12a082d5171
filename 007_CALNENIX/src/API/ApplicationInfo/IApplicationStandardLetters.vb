Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationStandardLetters classes implement.
  ''' </summary>
  Public Interface IApplicationStandardLetters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal LetterId As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
  End Interface
End Namespace
