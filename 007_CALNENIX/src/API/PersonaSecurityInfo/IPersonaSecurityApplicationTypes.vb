' Typed collection contract for IPersonaSecurityApplicationType records, with a Fill by code and
' typed members for adding, creating and removing items.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplicationTypes classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplicationTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill takes one ApplicationTypeCode String, the same key the items carry.
    ''' </summary>
    Overloads Sub Fill(ApplicationTypeCode As String)
    Overloads Function Add(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType
    Overloads Sub Remove(Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationType)
  End Interface
End Namespace
