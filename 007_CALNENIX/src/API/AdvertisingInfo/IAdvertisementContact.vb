' Declares one contact attached to an advertisement: its own Long id, the owning AdvertisementId,
' a contact type in ICode and String form, free-text name, phone, fax, email and comments, plus
' read-only audit and concurrency stamps.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementContact classes implement.
  ''' </summary>
  Public Interface IAdvertisementContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdvertisingAdvertisementContactId() As Long
    Property AdvertisementId() As Long
    Property ContactTypeCode() As CALNENIX.API.Core.ICode
    Property ContactTypeCodeString() As String
    Property ContactName() As String
    Property ContactPhone() As String
    Property ContactFax() As String
    Property ContactEmailAddress() As String
    Property ContactComments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
