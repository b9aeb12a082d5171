' Declares a typed collection of IAdvertisingCompetitorJournal entries built on
' IBusinessObjectCollection.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCompetitorJournals classes implement.
  ''' </summary>
  Public Interface IAdvertisingCompetitorJournals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write journals(i), and Shadows hides any inherited Item, so the result
    ''' is already typed as IAdvertisingCompetitorJournal.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal
    ''' <summary>
    ''' Overloads keeps these typed Add, AddNew and Remove members alongside inherited ones that
    ''' share their names.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCompetitorJournal)
  End Interface
End Namespace
