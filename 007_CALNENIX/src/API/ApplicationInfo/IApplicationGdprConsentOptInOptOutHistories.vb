' Typed collection contract for consent opt-in/opt-out history entries. It offers indexed reads,
' Add, Remove and two ways to obtain a fresh item.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprConsentOptInOptOutHistories classes implement.
  ''' </summary>
  Public Interface IApplicationGdprConsentOptInOptOutHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes this the indexer. Shadows replaces the base collection's Item so that callers
    ''' receive IApplicationGdprConsentOptInOptOutHistory directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory) As Integer
    ''' <summary>
    ''' AddNew and CreateNew both return a new item typed as the history interface. Which of them
    ''' also inserts that item is not fixed by this contract.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationGdprConsentOptInOptOutHistory)
  End Interface
End Namespace
