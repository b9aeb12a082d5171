' Defines the contract for one stored email record. It holds organization scope, subsystem and
' event code, the from, to, CC and BCC addresses, subject, body and sent date, with read-only add
' audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEmailData classes implement.
  ''' </summary>
  Public Interface IApplicationEmailData
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationEmailDataId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Subsystem() As String
    Property EventCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The event code has both an ICode form and a string form.
    ''' </summary>
    Property EventCodeString() As String
    Property EmailFromAddress() As String
    Property EmailToAddress() As String
    Property EmailCCAddress() As String
    Property EmailBccAddress() As String
    Property EmailSubject() As String
    Property EmailBody() As String
    Property EmailSentDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
  End Interface
End Namespace
