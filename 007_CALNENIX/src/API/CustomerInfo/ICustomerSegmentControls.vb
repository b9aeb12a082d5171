' Declares a typed collection of segment control records, with typed Item, Add, AddNew, CreateNew
' and Remove members and a Fill overload.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentControls classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSegmentControl
    ''' <summary>
    ''' Fill takes a Long, the same type as the element's CustomerSegmentControlId property; how the
    ''' collection is loaded from that id is left to the implementation.
    ''' </summary>
    Overloads Sub Fill(ByVal CustomerSegmentControlId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSegmentControl) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentControl
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerSegmentControl)
  End Interface
End Namespace
