' Describes one column shown in a directory detail section, carrying both the directory setup id
' and the section id, plus column name, caption, display and page-header flags, and sort order. It
' declares Int64 and Int32 where its neighbours use Long and Integer, which are the same types.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupDetailSectionDetail classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupDetailSectionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MembershipDirSetupDetailSectionDetailId() As Int64
    Property MembershipDirSetupId() As Int64
    Property MembershipDirSetupDetailSectionId() As Int64
    Property ColumnName() As String
    Property DisplayFlag() As Boolean
    Property CaptionText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As String
    Property SortOrder() As Int32
    Property AppearsInPageHeaderFlag() As Boolean
  End Interface
End Namespace
