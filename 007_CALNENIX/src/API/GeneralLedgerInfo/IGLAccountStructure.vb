' Defines one segment of an organization's general ledger account layout: its number, start
' position, length, description and segment type. It also has read-only audit fields, a read-only
' list of the segment's detail values, and account mask strings.
Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLAccountStructure classes implement.
  ''' </summary>
  Public Interface IGLAccountStructure
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property SegmentNumber() As Long
    Property SegmentStartPosition() As Long
    Property SegmentLength() As Long
    Property SegmentDescription() As String
    Property GLSegmentTypeCode() As CALNENIX.API.Core.ICode
    Property GLSegmentTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.GeneralLedgerInfo.IGLAccountDetails
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ''' <summary>
    ''' GLAccountMaskByLine is read-only while GLAccountMask is settable.
    ''' </summary>
    ReadOnly Property GLAccountMaskByLine() As String
    Property GLAccountMask() As String
    ''' <summary>
    ''' CompanySegmentFlag is settable on each segment; IGLAccountStructures declares
    ''' ResetCompanySegmentFlagOnOtherAccountStructures, which takes one IGLAccountStructure.
    ''' </summary>
    Property CompanySegmentFlag() As Boolean
  End Interface
End Namespace
