' Declares the typed collection of nomination view rows. Item shadows the base collection's
' indexer so that an Integer index yields ICommitteeNominationView, and the Add, AddNew, CreateNew
' and Remove overloads take or return that same type.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeNominationViewList classes implement.
  ''' </summary>
  Public Interface ICommitteeNominationViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeNominationView
    Overloads Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeNominationView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeNominationView
    Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeNominationView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeNominationView)
  End Interface
End Namespace
