' Flattened search row that pairs an employer customer with one of its employees. For each side it
' gives the ids, name parts, salutations, class and status codes, status date, record type and
' primary search group. It also gives the job function code, primary job title, employment dates
' and flags. Almost every member is read-only; the only settable ones are the code properties and
' their String twins. EmployerInfo and EmployeeInfo return the full customer records behind the
' two sides.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEmployeeSearchByCompanyView classes implement.
  ''' </summary>
  Public Interface ICustomerEmployeeSearchByCompanyView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The employer side is keyed by a String master id and an Integer sub id, the same customer
    ''' key pair used throughout these interfaces.
    ''' </summary>
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    ReadOnly Property EmployerSearchName() As String
    ReadOnly Property EmployerLabelName() As String
    ReadOnly Property EmployerNamePrefix() As String
    ReadOnly Property EmployerFirstName() As String
    ReadOnly Property EmployerMiddleName() As String
    ReadOnly Property EmployerLastName() As String
    ReadOnly Property EmployerNameSuffix() As String
    ReadOnly Property EmployerNameCredentials() As String
    ReadOnly Property EmployerNickname() As String
    ReadOnly Property EmployerFormalSalutation() As String
    ReadOnly Property EmployerInformalSalutation() As String
    ''' <summary>
    ''' Each code comes as an ICode and a String twin, and both can be set. The ten code members
    ''' here are the only writable ones in the view.
    ''' </summary>
    Property EmployerCustomerClassCode() As CALNENIX.API.Core.ICode
    Property EmployerCustomerClassCodeString() As String
    Property EmployerCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property EmployerCustomerStatusCodeString() As String
    ReadOnly Property EmployerCustomerStatusDate() As Date
    ReadOnly Property EmployerRecordType() As String
    ReadOnly Property EmployerPrimaryPhone() As String
    ReadOnly Property EmployerPrimaryUrl() As String
    ''' <summary>
    ''' Location and contact fields (phone, URL, city, state, postal code, country) exist only on
    ''' the employer side.
    ''' </summary>
    ReadOnly Property EmployerCity() As String
    ReadOnly Property EmployerState() As String
    ReadOnly Property EmployerPostalCode() As String
    ReadOnly Property EmployerCountryCode() As String
    ''' <summary>
    ''' The employee side has counterparts for the employer's name, salutation, class, status and
    ''' record type fields. It adds a primary job title and a reciprocal code, and has no phone, URL
    ''' or address fields.
    ''' </summary>
    ReadOnly Property EmployeeMasterCustomerId() As String
    ReadOnly Property EmployeeSubCustomerId() As Integer
    ReadOnly Property EmployeeSearchName() As String
    ReadOnly Property EmployeeLabelName() As String
    ReadOnly Property EmployeeNamePrefix() As String
    ReadOnly Property EmployeeFirstName() As String
    ReadOnly Property EmployeeMiddleName() As String
    ReadOnly Property EmployeeLastName() As String
    ReadOnly Property EmployeeNameSuffix() As String
    ReadOnly Property EmployeeNameCredentials() As String
    ReadOnly Property EmployeeNickname() As String
    ReadOnly Property EmployeeFormalSalutation() As String
    ReadOnly Property EmployeeInformalSalutation() As String
    ''' <summary>
    ''' Although named for the employer, this job function code sits among the employee fields.
    ''' </summary>
    Property EmployerJobFunctionCode() As CALNENIX.API.Core.ICode
    Property EmployerJobFunctionCodeString() As String
    ReadOnly Property EmployeePrimaryJobTitle() As String
    Property EmployeeCustomerClassCode() As CALNENIX.API.Core.ICode
    Property EmployeeCustomerClassCodeString() As String
    Property EmployeeCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property EmployeeCustomerStatusCodeString() As String
    ReadOnly Property EmployeeCustomerStatusDate() As Date
    ReadOnly Property EmployeeRecordType() As String
    ReadOnly Property EmployeeReciprocalCode() As String
    ''' <summary>
    ''' The primary employer and current employment flags are read-only Booleans given beside the
    ''' begin and end dates. Callers can read whether the employment is current without comparing
    ''' the dates themselves.
    ''' </summary>
    ReadOnly Property PrimaryEmployerFlag() As Boolean
    ReadOnly Property EmploymentBeginDate() As Date
    ReadOnly Property EmploymentEndDate() As Date
    ReadOnly Property CurrentEmploymentFlag() As Boolean
    ReadOnly Property EmployeePrimarySearchGroup() As String
    ReadOnly Property EmployerPrimarySearchGroup() As String
    ''' <summary>
    ''' These return full ICustomer objects for the two key pairs, reaching beyond the flat columns
    ''' of the view.
    ''' </summary>
    ReadOnly Property EmployeeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property EmployerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
