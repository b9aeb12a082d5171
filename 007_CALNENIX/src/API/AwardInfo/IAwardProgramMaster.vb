' Contract for an awards program whose Details property returns its awards as IAwardPrograms. It
' holds a code, name and type, active and web flags, short and long web descriptions, and an image
' held as an application resource, plus read-only audit fields.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramMaster classes implement.
  ''' </summary>
  Public Interface IAwardProgramMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardProgramId() As Int64
    Property AwardsProgramName() As String
    Property AwardProgramTypeCode() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
    Property WebEnabledFlag() As Boolean
    Property WebShortDescription() As String
    Property WebLongDescription() As String
    Property ResourceId() As Int64
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property AwardsProgramCode() As String
    ReadOnly Property Details() As CALNENIX.API.AwardInfo.IAwardPrograms
    Property IgnoreDetailsValidation() As Boolean
    ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Property FullLocalPath() As String
    Property ImageResizeCode() As String
    ''' <summary>
    ''' These two methods pair with ResourceInfo; AddImageResource takes a file path, and
    ''' FullLocalPath and ImageResizeCode are settable String values beside them.
    ''' </summary>
    Sub DeleteImageResource()
    Sub AddImageResource(ByVal FilePath As String)
  End Interface
End Namespace
