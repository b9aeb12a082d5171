' Declares a special need recorded against a customer, made of a subsystem, a need code and a need
' type code, with a description, comments and read-only audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSpecialNeed classes implement.
  ''' </summary>
  Public Interface ICustomerSpecialNeed
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Subsystem is a plain String, while the two codes are ICode only, with no String twins as
    ''' several other entities here have.
    ''' </summary>
    Property Subsystem() As String
    Property NeedCode() As CALNENIX.API.Core.ICode
    Property NeedTypeCode() As CALNENIX.API.Core.ICode
    Property Description() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
