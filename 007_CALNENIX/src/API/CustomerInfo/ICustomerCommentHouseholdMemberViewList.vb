' Typed collection contract for the household member views of a customer comment. It narrows the
' base business-object collection so items go in and come out as
' ICustomerCommentHouseholdMemberView, and it adds a Fill keyed by a Long comment id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommentHouseholdMemberViewList classes implement.
  ''' </summary>
  Public Interface ICustomerCommentHouseholdMemberViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item, so indexing through this interface yields the typed view.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView
    ''' <summary>
    ''' Overloads keeps any inherited Fill reachable beside this Long-keyed one instead of hiding
    ''' it.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerCommentId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerCommentHouseholdMemberView)
  End Interface
End Namespace
