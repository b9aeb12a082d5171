' Declares the link between an advertising contract and a media entry: its own id, the ContractId,
' the MediaCode with its organization and unit, a media description, read-only audit stamps, and
' the read-only IAdvertisingMedia object.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractMedia classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractMedia
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ContractMediaId() As Long
    Property ContractId() As Long
    ''' <summary>
    ''' MediaCode, OrganizationId and OrganizationUnitId are three separate strings, and the Media
    ''' property exposes the matching media as an object.
    ''' </summary>
    Property MediaCode() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MediaDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Media() As CALNENIX.API.AdvertisingInfo.IAdvertisingMedia
  End Interface
End Namespace
