' Contract for a customer's qualification record in an organization and unit: date, batch, method
' and source, responder details, and five demographic codes (industry, company size, job title,
' job function, SIC). Each of those codes appears as an ICode, a string and a separate date. Audit
' stamps are read-only, and everything else is settable.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAuditDefault classes implement.
  ''' </summary>
  Public Interface ICustomerAuditDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property QualificationDate() As DateTime
    Property QualificationBatch() As String
    ''' <summary>
    ''' Each Code and CodeString pair is two independent properties, and the interface leaves
    ''' keeping them consistent to the implementation.
    ''' </summary>
    Property QualificationMethodCode() As CALNENIX.API.Core.ICode
    Property QualificationMethodCodeString() As String
    Property QualificationSourceCode() As CALNENIX.API.Core.ICode
    Property QualificationSourceCodeString() As String
    Property ResponderName() As String
    Property PersonalInfo() As String
    Property IndustryCode() As CALNENIX.API.Core.ICode
    Property IndustryCodeString() As String
    Property CompanySizeCode() As CALNENIX.API.Core.ICode
    Property CompanySizeCodeString() As String
    Property JobTitleCode() As CALNENIX.API.Core.ICode
    Property JobTitleCodeString() As String
    Property JobFunctionCode() As CALNENIX.API.Core.ICode
    Property JobFunctionCodeString() As String
    Property SicCode() As CALNENIX.API.Core.ICode
    Property SicCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' These five dates are read-write even though they are declared after the audit block;
    ''' QualificationMethod and QualificationSource have no matching date.
    ''' </summary>
    Property IndustryDate() As DateTime
    Property CompanySizeDate() As DateTime
    Property JobTitleDate() As DateTime
    Property JobFunctionDate() As DateTime
    Property SicCodeDate() As DateTime
  End Interface
End Namespace
