' Typed collection contract for attendance view rows, offering Add, AddNew, CreateNew and Remove
' for the element type. It shadows no Item, so indexing uses the Item inherited from
' IBusinessObjectCollection, and callers may need to cast the result.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailMeetingAttendanceViewList classes implement.
  ''' </summary>
  Public Interface IOrderDetailMeetingAttendanceViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailMeetingAttendanceView)
  End Interface
End Namespace
