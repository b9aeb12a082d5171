' Describes one badge field entry (its line, position, delimiter, font and display flags)
' belonging to the master whose MeetingBadgeConfigMasterId it carries. Each coded setting comes as
' an ICode plus a settable String twin.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingBadgeConfigDetail classes implement.
  ''' </summary>
  Public Interface IMeetingBadgeConfigDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MeetingBadgeConfigDetailId() As Long
    ''' <summary>
    ''' Matches IMeetingBadgeConfigMaster.MeetingBadgeConfigMasterId; the master exposes its entries
    ''' through ConfigDetails.
    ''' </summary>
    Property MeetingBadgeConfigMasterId() As Long
    Property BadgeFieldCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' BadgeFieldCode and BadgeFieldCodeString are both settable, and the interface does not fix
    ''' which one wins when they disagree; the same holds for each Code/CodeString pair below.
    ''' </summary>
    Property BadgeFieldCodeString() As String
    Property LineNumberCode() As CALNENIX.API.Core.ICode
    Property LineNumberCodeString() As String
    Property PositionCode() As CALNENIX.API.Core.ICode
    Property PositionCodeString() As String
    Property Delimiter() As String
    Property RequiredFlag() As Boolean
    Property DisplayOnWeb() As Boolean
    Property DisplayForInternationalOnlyFlag() As Boolean
    Property FontSizeCode() As CALNENIX.API.Core.ICode
    Property FontSizeCodeString() As String
    Property FontTypeCode() As CALNENIX.API.Core.ICode
    Property FontTypeCodeString() As String
    Property BoldFlag() As Boolean
    Property ItalicsFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ''' <summary>
    ''' DateTime is the same type as the Date used by the other interfaces here, so these audit
    ''' values compare directly with theirs.
    ''' </summary>
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property FieldCaptionOnScreen() As String
  End Interface
End Namespace
