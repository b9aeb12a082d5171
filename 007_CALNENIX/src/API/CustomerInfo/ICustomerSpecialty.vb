' Declares a customer specialty with a specialty code and a status code, each in ICode and String
' form, a recorded date, comments and read-only audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSpecialty classes implement.
  ''' </summary>
  Public Interface ICustomerSpecialty
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32 and Int64 are the same types as Integer and Long, so these ids line up with the
    ''' Integer SubCustomerId and Long ConcurrencyId used elsewhere.
    ''' </summary>
    Property SubCustomerId() As Int32
    Property CustomerSpecialtyCode() As CALNENIX.API.Core.ICode
    Property CustomerSpecialtyCodeString() As String
    Property SpecialtyStatusCode() As CALNENIX.API.Core.ICode
    Property SpecialtyStatusCodeString() As String
    Property RecordedDate() As DateTime
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
