' Declares one level-one entry under a membership group. It has read-write flags and codes,
' read-only audit fields, and navigation to its products, its parent group and a product view
' list.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipGroupDetail classes implement.
  ''' </summary>
  Public Interface IMembershipGroupDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' MemberGroup and RecordTypeCode each come as an ICode with a String twin.
    ''' IMembershipGroup.MemberGroup, by contrast, is a plain String.
    ''' </summary>
    Property MemberGroup() As CALNENIX.API.Core.ICode
    Property MemberGroupString() As String
    Property Level1() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property PrimaryFlag() As Boolean
    Property IncludeZipLinksFlag() As Boolean
    Property ZipLinkedFlag() As Boolean
    Property RecordTypeCode() As CALNENIX.API.Core.ICode
    Property RecordTypeCodeString() As String
    ''' <summary>
    ''' The audit fields use DateTime and Int64 here, while sibling interfaces use Date and Long. In
    ''' VB these are the same types.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property Products() As CALNENIX.API.MembershipInfo.IMembershipProducts
    ''' <summary>
    ''' Returns the parent group as IMembershipGroup, so a caller can go from a detail back up to
    ''' group-level settings.
    ''' </summary>
    ReadOnly Property MemberGroupInfo() As CALNENIX.API.MembershipInfo.IMembershipGroup
    ReadOnly Property MemberProductsView() As CALNENIX.API.MembershipInfo.IMembershipProductViewList
  End Interface
End Namespace
