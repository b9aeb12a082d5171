' Describes an advertising schedule: String ID, description, active flag and schedule type code.
' It also gives read-only access to its per-year detail rows.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingSchedule classes implement.
  ''' </summary>
  Public Interface IAdvertisingSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The detail rows are reached only through this get-only collection.
    ''' </summary>
    ReadOnly Property DetailYears() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears
    Property ActiveFlag() As Boolean
    Property AdvertisingScheduleId() As String
    Property Description() As String
    Property ScheduleTypeCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
