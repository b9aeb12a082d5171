' A collection of schedule detail years. It offers typed add, add-new and remove, but no typed
' indexer or Fill.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingScheduleDetailYears classes implement.
  ''' </summary>
  Public Interface IAdvertisingScheduleDetailYears
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Because no typed Item is declared, reading elements goes through the base collection's
    ''' indexer, and the result needs casting to IAdvertisingScheduleDetailYear.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYear)
  End Interface
End Namespace
