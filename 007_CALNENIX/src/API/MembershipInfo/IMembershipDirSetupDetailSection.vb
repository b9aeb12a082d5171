' Describes one detail section of a membership directory, linked back by MembershipDirSetupId. It
' has a table index and table name, a relationship type code, a title, a sort order, and its own
' column settings in SectionDetailParameterList.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupDetailSection classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupDetailSection
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MembershipDirSetupDetailSectionId() As Long
    Property MembershipDirSetupId() As Long
    Property TableIndex() As Integer
    Property RelationshipType() As CALNENIX.API.Core.ICode
    Property SectionTitle() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    Property SortOrder() As Integer
    ReadOnly Property SectionDetailParameterList() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetails
    Property TableName() As String
  End Interface
End Namespace
