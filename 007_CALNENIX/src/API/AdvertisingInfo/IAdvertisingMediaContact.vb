' Describes one contact for an advertising medium: type, name, title, company, phone, fax and
' email. It has a Long ID, organization keys, a media code and read-only audit fields.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMediaContact classes implement.
  ''' </summary>
  Public Interface IAdvertisingMediaContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MediaContactId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Unlike most code-backed values in this namespace, the contact type has no String twin.
    ''' </summary>
    Property ContactTypeCode() As CALNENIX.API.Core.ICode
    Property ContactName() As String
    Property ContactTitle() As String
    Property ContactCompany() As String
    Property ContactPhone() As String
    Property ContactFax() As String
    Property ContactEmailAddress() As String
    ''' <summary>
    ''' The audit stamps and concurrency value have no setter here.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property MediaCode() As String
  End Interface
End Namespace
