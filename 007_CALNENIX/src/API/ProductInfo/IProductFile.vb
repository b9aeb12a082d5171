' Describes a file attached to a product. It holds a type, description, paths, display name, web
' and upload flags, an abstract submission file id, and a settable Integer SortOrder beside two
' parameterless move methods.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductFile classes implement.
  ''' </summary>
  Public Interface IProductFile
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property FileSpec() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    Property IsFileUploadRequired() As Boolean
    ''' <summary>
    ''' UNCPath, FilePath and the FileSpec above are three separate settable Strings.
    ''' </summary>
    Property UNCPath() As String
    Property FilePath() As String
    Property AbstractSubmissionFileId() As Long
    Property SortOrder() As Integer
    Property DisplayName() As String
    Property WebEnabledFlag() As Boolean
    Sub MoveSortOrderUp()
    Sub MoveSortOrderDown()
  End Interface
End Namespace
