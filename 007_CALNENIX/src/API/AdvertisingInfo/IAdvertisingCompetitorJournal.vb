' Declares a competitor-journal lookup entry keyed by the string CompetitorJournalCode, with a
' description, active flag, comments, read-only audit and concurrency stamps, and a read-only
' collection of related customer competitor ads.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCompetitorJournal classes implement.
  ''' </summary>
  Public Interface IAdvertisingCompetitorJournal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property Comments() As String
    Property CompetitorJournalCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CompetitorAds() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAds
  End Interface
End Namespace
