' Describes one requirement of a certification: its descriptions, sort order and validity window.
' It also gives read-only access to the customer progress records, prerequisites and option
' details attached to it.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationRequirement classes implement.
  ''' </summary>
  Public Interface ICertificationRequirement
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    ''' <summary>
    ''' NthWithinOption is Integer and SortOrder is Long, while ICertificationCustomerRequirement
    ''' declares them the other way round. Moving values between the two widens one field and
    ''' narrows the other.
    ''' </summary>
    Property NthWithinOption() As Integer
    Property Description() As String
    Property SortOrder() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property LongDescription() As String
    ReadOnly Property CustomerRequirements() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements
    ReadOnly Property Prerequisites() As CALNENIX.API.CertificationInfo.ICertificationPrerequisites
    ReadOnly Property Details() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetails
    Property ValidFromDate() As Date
    Property ValidToDate() As Date
    Property RequirementId() As String
  End Interface
End Namespace
