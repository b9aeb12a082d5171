' Contract for a marketing email message keyed by organization, unit and message code. It holds a
' description, subject, body, active flag and format code, and MailMasters returns its
' IMarketingMailMasters. Audit and concurrency fields are read-only.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingEmailMessage classes implement.
  ''' </summary>
  Public Interface IMarketingEmailMessage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property EmailSubject() As String
    Property EmailBody() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property MailMasters() As CALNENIX.API.MarketingInfo.IMarketingMailMasters
    Property EmailMessageCode() As String
    ''' <summary>
    ''' MessageTextPreview is read-only, while EmailBody and EmailBodyAPICompatible are separate
    ''' settable strings; EmailAPIPropertyList is an ICodeList.
    ''' </summary>
    ReadOnly Property MessageTextPreview() As String
    ReadOnly Property EmailAPIPropertyList() As CALNENIX.API.Core.ICodeList
    Property EmailBodyAPICompatible() As String
    Property EmailFormatCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' CheckSpelling returns no value, so any outcome must be read from the object afterwards.
    ''' </summary>
    Sub CheckSpelling()
  End Interface
End Namespace
