' Extends the generated meeting agenda object with read-only views of its appointment date-times.
' Each property is worked out on every read from AppointmentStartDateTime or
' AppointmentEndDateTime, and the class holds no state of its own.
Imports System.Runtime.Serialization

Namespace CustomerInfo
  <Serializable()> Public Class CustomerMeetingAgenda

    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerMeetingAgenda

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#Region "Public Property"

    Public Overrides ReadOnly Property AppointmentStartDate() As Date
      Get
        ' Drops the time part, so a start at 14:30 gives that day at midnight.
        Return AppointmentStartDateTime.Date()
      End Get

    End Property
    Public Overrides ReadOnly Property AppointmentStartDayOfTheWeek() As System.DayOfWeek
      Get
        Return AppointmentStartDateTime.DayOfWeek
      End Get
    End Property
    Public Overrides ReadOnly Property AppointmentStartTime() As TimeSpan
      Get
        ' Returns the time since midnight, so a start at 14:30 gives a TimeSpan of 14 hours 30
        ' minutes.
        Return AppointmentStartDateTime.TimeOfDay()
      End Get
    End Property

    Public Overrides ReadOnly Property AppointmentEndDate() As Date
      Get
        Return AppointmentEndDateTime.Date()
      End Get
    End Property

#End Region

  End Class
End Namespace
