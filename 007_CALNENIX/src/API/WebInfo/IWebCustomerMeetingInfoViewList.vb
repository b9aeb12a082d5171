' Declares a typed collection whose members all take or return IWebCustomerMeetingInfoView. That
' interface adds no members of its own, so items expose only what IBusinessObject declares.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerMeetingInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerMeetingInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i), and Shadows hides any inherited Item by name. No typed
    ''' Fill is declared for this list.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView
    Overloads Function Add(Item As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView
    Overloads Sub Remove(Item As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView)
  End Interface
End Namespace
