' Declares a typed collection of meeting agenda items with a shadowed Item indexer returning
' ICustomerMeetingAgenda. Fill takes an appointment id, organization and unit ids, and master and
' sub customer ids. Both numeric keys are Decimal, matching the agenda item's own properties.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerMeetingAgendas classes implement.
  ''' </summary>
  Public Interface ICustomerMeetingAgendas
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerMeetingAgenda
    Overloads Sub Fill(AppointmentId As Decimal, OrganizationId As String, OrganizationUnitId As String, MasterCustomerId As String, SubCustomerId As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerMeetingAgenda) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerMeetingAgenda
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerMeetingAgenda
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerMeetingAgenda)
  End Interface
End Namespace
