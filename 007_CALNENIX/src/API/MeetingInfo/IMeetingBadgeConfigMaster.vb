' Describes a badge configuration with its code, description, size, display flags and organization
' scope, and owns its detail entries through the read-only ConfigDetails collection.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingBadgeConfigMaster classes implement.
  ''' </summary>
  Public Interface IMeetingBadgeConfigMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MeetingBadgeConfigMasterId() As Long
    Property BadgeConfigurationCode() As String
    Property BadgeDescription() As String
    Property DefaultFlag() As Boolean
    Property BadgeSizeCode() As CALNENIX.API.Core.ICode
    Property DisplayLogoFlag() As Boolean
    Property DisplayRegistrantPhotoFlag() As Boolean
    Property DisplayBadgeOnWebFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Read-only, so callers change the detail set with the collection's Add, AddNew and Remove
    ''' rather than by assigning a new collection; each detail points back through
    ''' MeetingBadgeConfigMasterId.
    ''' </summary>
    ReadOnly Property ConfigDetails() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetails
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property BadgeFormat() As String
  End Interface
End Namespace
