' Declares a collection of IPersonaSecurityUserLoginHistory records that Fill loads by a Long
' history id. Unlike its sibling lists it declares no typed Item, so indexing goes through
' whatever IBusinessObjectCollection exposes.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUserLoginHistories classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUserLoginHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(PersonaSecurityUserLoginHistoryId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistory) As Integer
    Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistory
    Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistory)
  End Interface
End Namespace
