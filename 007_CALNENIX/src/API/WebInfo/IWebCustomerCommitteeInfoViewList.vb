' Declares a typed collection of committee entries: a default typed indexer, a Fill keyed by two
' customer pairs, and a typed AddNew. It declares no typed Add or Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerCommitteeInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerCommitteeInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerCommitteeInfoView
    ''' <summary>
    ''' The four arguments match the member and committee key pairs that
    ''' IWebCustomerCommitteeInfoView exposes.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Integer)
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerCommitteeInfoView
  End Interface
End Namespace
