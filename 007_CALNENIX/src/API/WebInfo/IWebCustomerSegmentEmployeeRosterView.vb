' Describes one employee row in a customer segment roster. It holds the employer's and the
' employee's customer keys, name, email, phone, job title, address, status, relationship code and
' country, plus the segment and organization the row belongs to. Every value is read-only and uses
' a plain type, with no ICode members.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerSegmentEmployeeRosterView classes implement.
  ''' </summary>
  Public Interface IWebCustomerSegmentEmployeeRosterView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The employer pair and the employee pair below are both Fill arguments on the roster list.
    ''' </summary>
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property LastName() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property Name() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryJobTitle() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property Status() As String
    ReadOnly Property RelationshipCode() As String
    ReadOnly Property CountryCode() As String
    ReadOnly Property CountryDescription() As String
    ''' <summary>
    ''' CustomerSegmentID is the Long segment id that the list's Fill takes first.
    ''' </summary>
    ReadOnly Property CustomerSegmentID() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property SegmentLinkId1() As String
  End Interface
End Namespace
