' Contract for a document attached to an award nomination on IBusinessObject. Its read-only
' members give the description, the web document type and the related program, nominee and
' nomination objects. Its settable members cover the upload-required flag, full path, subfolder,
' actual file name, web-upload flag, document id and ICode document type.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeDocument classes implement.
  ''' </summary>
  Public Interface IAwardNomineeDocument
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property DocumentDescription() As String
    Property IsFileUploadRequired() As Boolean
    Property FullFilePath() As String
    ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram
    ReadOnly Property AwardNominee() As CALNENIX.API.AwardInfo.IAwardNominee
    ReadOnly Property AwardNomineeNomination() As CALNENIX.API.AwardInfo.IAwardNomineeNomination
    ReadOnly Property WebDocumentType() As String
    Property FileUploadedFromWebFlag() As Boolean
    Property UploadSubFolder() As String
    Property ActualFileName() As String
    Property AwardDocumentId() As Long
    Property DocumentTypeCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
