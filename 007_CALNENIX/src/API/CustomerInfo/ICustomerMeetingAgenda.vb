' Describes one appointment on a customer's meeting agenda, keyed by organization, customer and
' appointment id. It holds the type, start and end, title and text, meeting and session products,
' speaker, track, session type, location and fee. It also has an orders flag and audit and
' concurrency values. Besides IBusinessObject, it inherits ICustomerInfoObject, which adds
' ContainerType.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerMeetingAgenda classes implement.
  ''' </summary>
  Public Interface ICustomerMeetingAgenda
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.CustomerInfo.ICustomerInfoObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Decimal
    Property AppointmentId() As Decimal
    Property AppointmentTypeCode() As CALNENIX.API.Core.ICode
    Property AppointmentTypeCodeString() As String
    Property AppointmentStartDateTime() As DateTime
    Property AppointmentEndDateTime() As DateTime
    Property AppointmentTitle() As String
    Property AppointmentDescription() As String
    Property MeetingProductId() As Decimal
    Property MeetingProductCode() As String
    Property MeetingParentProductCode() As String
    Property SessionProductId() As Decimal
    Property SessionProductCode() As String
    Property SessionParentProductCode() As String
    Property SpeakerName() As String
    Property SessionTrackCode() As String
    Property SessionTypeCode() As String
    Property SessionLocation() As String
    Property SessionFee() As Decimal
    Property AvailableToOrders() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' These five members are read-only, so callers can change start and end only through
    ''' AppointmentStartDateTime and AppointmentEndDateTime.
    ''' </summary>
    ReadOnly Property AppointmentStartDate() As DateTime
    ReadOnly Property AppointmentStartTime() As TimeSpan
    ReadOnly Property AppointmentEndDate() As DateTime
    ReadOnly Property AppointmentEndTime() As TimeSpan
    ReadOnly Property AppointmentStartDayOfTheWeek() As DayOfWeek
  End Interface
End Namespace
