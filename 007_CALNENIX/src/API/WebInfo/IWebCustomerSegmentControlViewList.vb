' Declares a typed collection of segment control entries: a default indexer and typed Add, AddNew,
' CreateNew and Remove. It declares no Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSegmentControlViewList classes implement.
  ''' </summary>
  Public Interface IWebCustomerSegmentControlViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default plus Shadows means list(i) returns IWebCustomerSegmentControlView and hides any
    ''' inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerSegmentControlView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSegmentControlView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerSegmentControlView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerSegmentControlView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerSegmentControlView)
  End Interface
End Namespace
