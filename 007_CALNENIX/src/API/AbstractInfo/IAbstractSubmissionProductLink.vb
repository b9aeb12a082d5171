' Defines a link between an abstract submission and a product: numeric ids, string product fields,
' and read-only navigation to the submission, the product, its files and its related customers.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionProductLink classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionProductLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionId() As Long
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    ''' <summary>
    ''' The linked objects cannot be replaced through this interface, because only the id and string
    ''' fields are settable.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ProductFiles() As CALNENIX.API.ProductInfo.IProductFiles
    ReadOnly Property ProductRelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers
    ReadOnly Property AbstractTitle() As String
  End Interface
End Namespace
