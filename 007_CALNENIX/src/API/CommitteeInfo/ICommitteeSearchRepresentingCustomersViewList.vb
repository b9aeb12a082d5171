' Declares the typed collection of representing-customer search rows. Fill takes a master and a
' sub-customer id, and the indexer and the Add, AddNew, CreateNew and Remove members work on
' ICommitteeSearchRepresentingCustomersView.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeSearchRepresentingCustomersViewList classes implement.
  ''' </summary>
  Public Interface ICommitteeSearchRepresentingCustomersViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView
    ''' <summary>
    ''' Both ids are Strings, as SubCustomerId is in the row type.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView
    Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeSearchRepresentingCustomersView)
  End Interface
End Namespace
