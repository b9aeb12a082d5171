' Declares one file record for an advertisement: its id, the owning AdvertisementId, received
' date, file type in ICode and String form, name, description, read-only audit stamps, and an
' upload flag with a path.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisementFile classes implement.
  ''' </summary>
  Public Interface IAdvertisementFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdvertisementFileId() As Long
    Property AdvertisementId() As Long
    Property ReceivedDate() As Date
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    Property FileName() As String
    Property FileDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' FilePath is a settable string separate from FileName, so the two values can differ.
    ''' </summary>
    Property IsFileUploadRequired() As Boolean
    Property FilePath() As String
  End Interface
End Namespace
