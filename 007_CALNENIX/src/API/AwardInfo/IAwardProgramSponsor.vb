' Describes one sponsor of an award: the sponsoring customer and a contact, each given as a master
' and sub customer id pair, with an amount, a description, read-only audit and concurrency fields,
' and lookups for the related customer objects and name strings.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramSponsor classes implement.
  ''' </summary>
  Public Interface IAwardProgramSponsor
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardSponsorId() As Long
    Property AwardId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Amount() As Decimal
    Property ContactMasterCustomerId() As String
    Property ContactSubCustomerId() As Integer
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Sponsor and ContactInfo have no setter, so through this interface the sponsor or contact can
    ''' only be changed through the id properties.
    ''' </summary>
    ReadOnly Property Sponsor() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ContactInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property SponsorLastFirstName() As String
    ReadOnly Property SponsorLabelName() As String
  End Interface
End Namespace
