' Describes one period of volunteer service for a customer id pair. It holds type, class, security
' level, volunteer level, termination reason and source codes, each as ICode with a String twin,
' plus start and end dates.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerServiceHistory classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerServiceHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ContainerType is read-only, returns a System.Type, and is marked Overloads against any
    ''' same-named inherited member.
    ''' </summary>
    Overloads ReadOnly Property ContainerType() As Type
    Property CustomerVolunteerServiceHistoryId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property VolunteerTypeCode() As CALNENIX.API.Core.ICode
    Property VolunteerTypeCodeString() As String
    Property VolunteerClassCode() As CALNENIX.API.Core.ICode
    Property VolunteerClassCodeString() As String
    ''' <summary>
    ''' Both service dates are non-nullable Dates, so an open-ended period has no Nothing value to
    ''' use.
    ''' </summary>
    Property ServiceStartDate() As Date
    Property ServiceEndDate() As Date
    Property SecurityLevelCode() As CALNENIX.API.Core.ICode
    Property SecurityLevelCodeString() As String
    Property VolunteerLevelCode() As CALNENIX.API.Core.ICode
    Property VolunteerLevelCodeString() As String
    Property TerminationReasonCode() As CALNENIX.API.Core.ICode
    Property TerminationReasonCodeString() As String
    Property VolunteerServiceSourceCode() As CALNENIX.API.Core.ICode
    Property VolunteerServiceSourceCodeString() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The end date also has a read-only String form, and only the Date form is settable.
    ''' </summary>
    ReadOnly Property ServiceEndDateString() As String
  End Interface
End Namespace
