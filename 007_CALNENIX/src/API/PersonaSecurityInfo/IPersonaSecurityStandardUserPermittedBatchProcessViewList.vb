Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityStandardUserPermittedBatchProcessViewList classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityStandardUserPermittedBatchProcessViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
