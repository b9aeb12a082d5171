' Typed collection contract for committee-member view rows, adding element-typed indexing, add,
' create and remove members to the core collection.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSegCommitteeMembersInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebSegCommitteeMembersInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default makes this the indexer, and Shadows hides the base collection's Item, so list(i)
    ''' returns the typed row through this interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebSegCommitteeMembersInfoView
    Overloads Function Add(Item As CALNENIX.API.WebInfo.IWebSegCommitteeMembersInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSegCommitteeMembersInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebSegCommitteeMembersInfoView
    Overloads Sub Remove(Item As CALNENIX.API.WebInfo.IWebSegCommitteeMembersInfoView)
  End Interface
End Namespace
