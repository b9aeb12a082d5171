' Describes a certification program of an organization unit. It covers type, customer type,
' category, effective date and minimum GPA, completion and expiration options, recertification and
' credential settings, required product, web registration window and images, and its requirements
' collection. Two functions act on it: one copies it under a new code and one checks for its
' product.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the Certification classes implement.
  ''' </summary>
  Public Interface ICertification
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Description() As String
    Property CertificationTypeCode() As CALNENIX.API.Core.ICode
    Property CustomerTypeCode() As CALNENIX.API.Core.ICode
    Property EffectiveDate() As DateTime
    Property MinimumGpa() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Requirements() As CALNENIX.API.CertificationInfo.ICertificationRequirements
    ''' <summary>
    ''' Completion is an option code with a months count. Expiration adds a cut-off month-day string
    ''' and a fixed date. The interface does not say which value applies for a given option code.
    ''' </summary>
    Property CompletionOptionMonths() As Integer
    Property CompletionOptionCode() As CALNENIX.API.Core.ICode
    Property CategoryCode() As CALNENIX.API.Core.ICode
    Property ExpirationOptionCode() As CALNENIX.API.Core.ICode
    Property ExpirationOptionMonths() As Integer
    Property ExpirationCutOffMonthDay() As String
    Property ExpirationOptionDate() As DateTime
    Property RecertificationProgram() As CALNENIX.API.Core.ICode
    Property CreateRecertProgramFlag() As Boolean
    Property MarkCompletionManuallyFlag() As Boolean
    Property ProductRequiredFlag() As Boolean
    Property ApplicationProcessFlag() As Boolean
    Property RequiredParentProduct() As String
    Property RequiredProductCode() As String
    Property GraceMonths() As Integer
    Property EnrollmentExpirationDate() As DateTime
    Property UpdateCredentialsFlag() As Boolean
    Property ReplacesCredentials() As CALNENIX.API.Core.ICode
    Property CertificationCode() As String
    Property Credential() As CALNENIX.API.Core.ICode
    Property ExpirationDateMask() As CALNENIX.API.Core.ICode
    Property AllowWebRegistrationFlag() As Boolean
    Property MembersOnlyFlag() As Boolean
    Property WebStartDate() As DateTime
    Property WebEndDate() As DateTime
    Property SmallImageFile() As String
    Property LargeImageFile() As String
    Property WebText() As String
    ''' <summary>
    ''' The four image update and delete flags and the two full-path properties are all settable
    ''' beside SmallImageFile and LargeImageFile. When they are read is left to the implementing
    ''' class.
    ''' </summary>
    Property IsLargeImageUpdateRequired() As Boolean
    Property IsSmallImageUpdateRequired() As Boolean
    Property IsLargeImageDeleteRequired() As Boolean
    Property IsSmallImageDeleteRequired() As Boolean
    Property SmallImageFullPath() As String
    Property LargeImageFullPath() As String
    ''' <summary>
    ''' Takes the new code, description and effective begin date, plus an optional expiration date
    ''' passed as a String that defaults to Nothing. The outcome comes back only as a Boolean.
    ''' </summary>
    Function CopyCertification(ByVal CertCode As String, ByVal CertDesc As String, ByVal EffectiveBeginDate As Date, Optional ByVal ExpirationDate As String = Nothing) As Boolean
    Function IsCertificationProductExist() As Boolean
    ''' <summary>
    ''' The bracketed names are escaped identifiers that behave like plain names. Each gives a
    ''' String form of a code property declared above as ICode.
    ''' </summary>
    Property [CertificationTypeCodeString]() As String
    Property [CompletionOptionCodeString]() As String
    Property [CustomerTypeCodeString]() As String
  End Interface
End Namespace
