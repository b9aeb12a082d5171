' Contract for one application type record, identified by ApplicationTypeCode, with a description,
' an active flag, read-only audit fields and its applications.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityApplicationType classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityApplicationType
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationTypeDescription() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ApplicationTypeCode() As String
    ''' <summary>
    ''' Applications is read-only and returns the IPersonaSecurityApplications collection.
    ''' </summary>
    ReadOnly Property Applications() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications
  End Interface
End Namespace
