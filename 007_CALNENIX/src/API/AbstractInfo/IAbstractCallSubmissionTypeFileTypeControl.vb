' Declares one allowed file type for a call and submission type. It holds an id, organization
' scope, call and type codes, the file type as both an ICode and a String, and read-only audit
' fields.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeFileTypeControl classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeFileTypeControl
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeFileTypeControlId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
