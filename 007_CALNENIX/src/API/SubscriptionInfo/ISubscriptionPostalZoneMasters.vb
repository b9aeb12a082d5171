' Declares the typed collection of postal zone master records. Their element interface adds no
' members beyond IBusinessObject.
Namespace API.SubscriptionInfo
  ''' <summary>
  ''' The members that the SubscriptionPostalZoneMasters classes implement.
  ''' </summary>
  Public Interface ISubscriptionPostalZoneMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster
    ''' <summary>
    ''' Fill is keyed by three String codes in the order ship-via, ship country, ship location. All
    ''' are String, so swapped arguments still compile.
    ''' </summary>
    Overloads Sub Fill(ByVal ShipViaCode As String, ByVal ShipCountryCode As String, ByVal ShipLocationCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster
    Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster)
  End Interface
End Namespace
