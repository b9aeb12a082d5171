' Declares an abstract call: an organization-scoped call code with a title, a start and end date
' and a primary product. Read-only members cover audit stamps, the linked product, submission
' types and volunteer event, delete checks and submission totals. Setup values can be read and
' written, while stamps, links and counts are read-only.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCall classes implement.
  ''' </summary>
  Public Interface IAbstractCall
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' The same OrganizationId, OrganizationUnitId and AbstractCallCode trio also appears on the
    ''' submission type and author submissions view interfaces.
    ''' </summary>
    Property AbstractCallCode() As String
    Property Title() As String
    Property Description() As String
    Property CallTypeCode() As CALNENIX.API.Core.ICode
    Property CallStartDate() As DateTime
    Property CallEndDate() As DateTime
    ''' <summary>
    ''' The primary product is held both as an id and as parent product, code and subsystem strings,
    ''' while ProductInfo exposes it as a product object.
    ''' </summary>
    Property PrimaryProductId() As Long
    Property PrimaryParentProduct() As String
    Property PrimaryProductCode() As String
    Property PrimaryProductSubsystem() As String
    Property Comments() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property AbstractCallSubmissionTypes() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypes
    ReadOnly Property VolunteerEvent() As CALNENIX.API.VolunteerInfo.IVolunteerEvent
    ReadOnly Property IsCalledCanDelete() As Boolean
    ReadOnly Property IsCanDelete() As Boolean
    ReadOnly Property TotalCallSubmissions() As Long
    ReadOnly Property TotalCallAcceptedSubmissions() As Long
    ReadOnly Property ActiveFlag() As Boolean
  End Interface
End Namespace
