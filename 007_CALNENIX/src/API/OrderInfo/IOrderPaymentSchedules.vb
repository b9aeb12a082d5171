' Declares the typed collection of payment schedule rows, with typed item, add, create and remove
' members.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderPaymentSchedules classes implement.
  ''' </summary>
  Public Interface IOrderPaymentSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPaymentSchedule
    ''' <summary>
    ''' Fill keys on the schedule number and sequence, the same pair that OrderPaymentScheduleNumber
    ''' and OrderPaymentScheduleSequence expose.
    ''' </summary>
    Overloads Sub Fill(ByVal OrderPaymentScheduleNumber As Long, ByVal OrderPaymentScheduleSequence As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPaymentSchedule) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderPaymentSchedule
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPaymentSchedule
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
  End Interface
End Namespace
