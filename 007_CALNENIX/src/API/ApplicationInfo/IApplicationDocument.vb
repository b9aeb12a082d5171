' Defines the contract for one document record held by file name, with a typed document code,
' descriptive and flag fields, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationDocument classes implement.
  ''' </summary>
  Public Interface IApplicationDocument
    Inherits CALNENIX.API.Core.IBusinessObject
    Property DocumentFileName() As String
    Property Description() As String
    ''' <summary>
    ''' The document type is an ICode and has no string twin.
    ''' </summary>
    Property DocumentTypeCode() As CALNENIX.API.Core.ICode
    Property CompanyNumber() As String
    Property ActiveFlag() As Boolean
    Property PersonalizationFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
