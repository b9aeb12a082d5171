' A typed collection of media contacts, filled by a Long media-contact ID.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMediaContacts classes implement.
  ''' </summary>
  Public Interface IAdvertisingMediaContacts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so list(i) returns IAdvertisingMediaContact.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContact
    ''' <summary>
    ''' Fill takes only the contact ID, not a media code.
    ''' </summary>
    Overloads Sub Fill(ByVal MediaContactId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContact) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContact
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContact
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContact)
  End Interface
End Namespace
