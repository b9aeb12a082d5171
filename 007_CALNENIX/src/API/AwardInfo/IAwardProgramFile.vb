' Contract for one file attached to an award through an application resource. ResourceId
' identifies it, ResourceInfo returns it as IApplicationResource, and FileDescription, DisplayName
' and FileName are read-only.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramFile classes implement.
  ''' </summary>
  Public Interface IAwardProgramFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AwardProgramFileId() As Long
    Property AwardId() As Long
    Property ResourceId() As Long
    Property SortOrder() As Integer
    Property WebEnabledFlag() As Boolean
    ''' <summary>
    ''' Unlike most records in these contracts, the audit fields and ConcurrencyId here are settable
    ''' rather than read-only.
    ''' </summary>
    Property AddedBy() As String
    Property AddedOn() As Date
    Property ChangedBy() As String
    Property ChangedOn() As Date
    Property ConcurrencyId() As Long
    ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
    ReadOnly Property FileDescription() As String
    ReadOnly Property DisplayName() As String
    ReadOnly Property FileName() As String
  End Interface
End Namespace
