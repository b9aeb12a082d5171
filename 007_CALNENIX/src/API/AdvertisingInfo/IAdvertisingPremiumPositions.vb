' A typed collection of premium positions, filled by their String position code.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingPremiumPositions classes implement.
  ''' </summary>
  Public Interface IAdvertisingPremiumPositions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The shadowing Default indexer returns IAdvertisingPremiumPosition from list(i).
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition
    Overloads Sub Fill(ByVal PremiumPositionCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingPremiumPosition)
  End Interface
End Namespace
