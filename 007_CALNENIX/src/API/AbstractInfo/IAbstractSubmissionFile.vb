' Holds one file attached to a submission: Long ids, description, file name, a type code in ICode
' and String form, size and upload date. It also has a read-only FilePath and a settable
' IsFileUploadRequired flag.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionFile classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionFile
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The lower-case long, string and date are the same types as Long, String and Date, because
    ''' Visual Basic keywords ignore case.
    ''' </summary>
    Property AbstractSubmissionFileId() As long
    Property AbstractSubmissionId() As long
    Property Description() As string
    Property FileName() As string
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As string
    Property FileSizeMB() As long
    Property UploadDate() As date
    ReadOnly Property AddedOn() As date
    ReadOnly Property AddedBy() As string
    ReadOnly Property ChangedOn() As date
    ReadOnly Property ChangedBy() As string
    ReadOnly Property ConcurrencyId() As long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    ReadOnly Property FilePath() As String
    Property IsFileUploadRequired() As Boolean
  End Interface
End Namespace
