' Specifies a stored file resource: its id, file name, upload root and subfolder, type, display
' text, and system, overridable and fixed-name flags. It also covers image handling: current and
' maximum size, resize code, reading the bytes, and setting the image from a path. File operations
' download or open a resource, each offered with and without an explicit local path. ICode
' properties come paired with String forms, and the audit fields are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationResource classes implement.
  ''' </summary>
  Public Interface IApplicationResource
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ResourceId() As String
    Property FileName() As String
    Property UploadRoot() As CALNENIX.API.Core.ICode
    Property UploadRootString() As String
    Property Subfolder() As String
    Property ResourceTypeCode() As CALNENIX.API.Core.ICode
    Property ResourceTypeCodeString() As String
    Property Description() As String
    Property SystemFlag() As Boolean
    Property OverridableFlag() As Boolean
    Property UserFriendlyName() As String
    Property TooltipText() As String
    Property ImageResizeCode() As CALNENIX.API.Core.ICode
    Property ImageResizeCodeString() As String
    Property Command() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As String
    ''' <summary>
    ''' This gives the resource type as the read-only UploadResourceType enum from the server
    ''' message layer. It sits alongside the ICode and String forms in ResourceTypeCode and
    ''' ResourceTypeCodeString.
    ''' </summary>
    ReadOnly Property UploadResourceTypeEnum() As CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType
    ReadOnly Property IsImageResource() As Boolean
    Property FullLocalPath() As String
    ReadOnly Property ImageHeight() As Integer
    ''' <summary>
    ''' ImageHeight and ImageWidth are read-only, while MaxImageHeight and MaxImageWidth below can
    ''' be set.
    ''' </summary>
    ReadOnly Property ImageWidth() As Integer
    Property MaxImageHeight() As Integer
    Property MaxImageWidth() As Integer
    Property FixedNameFlag() As Boolean
    Property CopyFrom() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Overloads Function GetImageBytes() As Byte()
    ''' <summary>
    ''' This overload adds a SuppressError Boolean to the parameterless GetImageBytes above.
    ''' </summary>
    Overloads Function GetImageBytes(ByVal SuppressError As Boolean) As Byte()
    Overloads Function SetImage(ByVal ImagePath As String) As Boolean
    Overloads Function DownloadResource(LocalFullPath As String) As String
    Overloads Function DownloadResource() As String
    Overloads Function SetImage() As Boolean
    Overloads Function OpenFile() As Boolean
    Overloads Function OpenFile(LocalFullPath As String) As Boolean
  End Interface
End Namespace
