' Declares an editable business object for a document attached to one customer, keyed by a Long
' id. It holds a code and subcode as ICode objects, a path, a date and a separate Integer year,
' and its audit fields are read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerRelatedDocument classes implement.
  ''' </summary>
  Public Interface ICustomerRelatedDocument
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerRelatedDocumentId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property RelatedDocumentCode() As CALNENIX.API.Core.ICode
    Property RelatedDocumentSubcode() As CALNENIX.API.Core.ICode
    Property RelatedDocumentDescription() As String
    Property RelatedDocumentPath() As String
    Property RelatedDocumentDate() As Date
    Property RelatedDocumentYear() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' IsFileUploadRequired is a settable flag; this contract declares no upload behaviour.
    ''' </summary>
    Property IsFileUploadRequired() As Boolean
    Property RelatedDocumentComments() As String
    Property RelatedDocumentCodeString() As String
  End Interface
End Namespace
