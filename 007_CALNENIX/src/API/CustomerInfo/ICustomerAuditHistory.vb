' Contract for one audit entry of a customer: audit date, change code and subcode each as ICode
' and string, free change text, and read-only audit stamps.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditHistory classes implement.
  ''' </summary>
  Public Interface ICustomerAuditHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerAuditHistoryId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AuditDate() As Date
    Property ChangeCode() As CALNENIX.API.Core.ICode
    Property ChangeCodeString() As String
    Property ChangeSubcode() As CALNENIX.API.Core.ICode
    Property ChangeSubcodeString() As String
    ''' <summary>
    ''' Typed As Object, so any value can be stored, and callers must check or convert its type
    ''' before use.
    ''' </summary>
    Property ChangeText() As Object
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
