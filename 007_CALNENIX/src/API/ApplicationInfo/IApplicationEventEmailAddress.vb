' Defines the contract for one event email address entry. It holds the address, its recipient type
' and an internal flag under an organization, unit, subsystem and event, with read-only audit
' fields and a read-only product collection.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventEmailAddress classes implement.
  ''' </summary>
  Public Interface IApplicationEventEmailAddress
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationEventEmailAddressId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Subsystem() As String
    ''' <summary>
    ''' The event code and the recipient type code each appear as an ICode and as a string.
    ''' </summary>
    Property EventCode() As CALNENIX.API.Core.ICode
    Property EventCodeString() As String
    Property RecipientTypeCode() As CALNENIX.API.Core.ICode
    Property RecipientTypeCodeString() As String
    Property EmailAddress() As String
    Property InternalFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Products() As CALNENIX.API.ApplicationInfo.IApplicationEventProducts
  End Interface
End Namespace
