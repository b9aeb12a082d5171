' Declares one extra subject for a customer activity. It holds the Long CustomerActivityId it
' belongs to, a call topic code and subcode each as ICode plus String, and audit fields.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerActivitySubject classes implement.
  ''' </summary>
  Public Interface ICustomerActivitySubject
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerActivityId() As Long
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicCodeString() As String
    Property CallTopicSubcode() As CALNENIX.API.Core.ICode
    Property CallTopicSubcodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The subject's own id is settable here, unlike the read-only ConcurrencyId above.
    ''' </summary>
    Property CustomerActivitySubjectId() As Long
  End Interface
End Namespace
