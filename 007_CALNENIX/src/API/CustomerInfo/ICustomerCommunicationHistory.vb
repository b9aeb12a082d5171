' Contract for one history entry of a customer communication, holding the values before and after
' a change as paired Old and New fields. It also keeps type and location codes in both ICode and
' String form. RevertToOldCommunication is the only method and reports its outcome as a Boolean.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCommunicationHistory classes implement.
  ''' </summary>
  Public Interface ICustomerCommunicationHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerCommHistoryId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    Property CommTypeCode() As CALNENIX.API.Core.ICode
    Property CommTypeCodeString() As String
    Property CommLocationCode() As CALNENIX.API.Core.ICode
    Property CommLocationCodeString() As String
    Property NewPhoneCountryCode() As String
    Property NewPhoneAreaCode() As String
    Property NewPhoneNumber() As String
    Property NewPhoneExtension() As String
    Property NewFormattedPhoneAddress() As String
    Property NewPrimaryFlag() As Boolean
    Property NewActiveFlag() As Boolean
    Property NewComments() As String
    Property NewPublishFlag() As Boolean
    Property NewCountryCode() As String
    ''' <summary>
    ''' Only the location code has an Old counterpart; there is no OldCommTypeCode, so the type is
    ''' recorded once per entry.
    ''' </summary>
    Property OldLocationCode() As CALNENIX.API.Core.ICode
    Property OldLocationCodeString() As String
    Property OldPhoneCountryCode() As String
    Property OldPhoneAreaCode() As String
    Property OldPhoneNumber() As String
    Property OldPhoneExtension() As String
    Property OldFormattedPhoneAddress() As String
    Property OldPrimaryFlag() As Boolean
    Property OldActiveFlag() As Boolean
    Property OldComments() As String
    Property OldPublishFlag() As Boolean
    Property OldCountryCode() As String
    ''' <summary>
    ''' Unlike the other Old and New pairs, the audit fields cannot be set through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ''' <summary>
    ''' The do-not-call flag and date pairs are read-only here, while every other New and Old value
    ''' is settable.
    ''' </summary>
    ReadOnly Property NewDoNotCallFlag() As Boolean
    ReadOnly Property OldDoNotCallFlag() As Boolean
    ReadOnly Property NewDoNotCallDate() As Date
    ReadOnly Property OldDoNotCallDate() As Date
    ''' <summary>
    ''' Callers must check the Boolean result to know whether the revert happened.
    ''' </summary>
    Function RevertToOldCommunication() As Boolean
  End Interface
End Namespace
