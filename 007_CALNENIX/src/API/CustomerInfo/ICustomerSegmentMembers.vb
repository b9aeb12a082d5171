' Declares the typed collection of segment members, with typed Item, Add, AddNew, CreateNew and
' Remove and a Fill overload keyed by segment id.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSegmentMembers classes implement.
  ''' </summary>
  Public Interface ICustomerSegmentMembers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerSegmentMember
    ''' <summary>
    ''' Int64 is the same type as Long, matching CustomerSegmentMember.CustomerSegmentId; these
    ''' parameters omit ByVal, which Visual Basic assumes by default.
    ''' </summary>
    Overloads Sub Fill(CustomerSegmentId As Int64)
    Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentMember) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentMember
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerSegmentMember
    Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerSegmentMember)
  End Interface
End Namespace
