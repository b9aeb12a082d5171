' Declares the text block of an advertisement, which has no id of its own beyond AdvertisementId
' and holds the ad text, special instructions and comments as strings, along with read-only audit
' and concurrency stamps.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementText classes implement.
  ''' </summary>
  Public Interface IAdvertisementText
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdvertisementId() As Long
    Property AdvertisementText() As String
    Property SpecialInstructions() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
