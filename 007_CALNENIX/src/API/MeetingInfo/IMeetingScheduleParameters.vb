' A typed collection of recurrence parameters. Its Fill takes a single MeetingScheduleParameterId,
' and Item, Add, AddNew, CreateNew and Remove all take or return IMeetingScheduleParameter.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingScheduleParameters classes implement.
  ''' </summary>
  Public Interface IMeetingScheduleParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingScheduleParameter
    Overloads Sub Fill(ByVal MeetingScheduleParameterId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingScheduleParameter) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingScheduleParameter
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingScheduleParameter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingScheduleParameter)
  End Interface
End Namespace
