' Declares a link between a call's submission type and a product. It carries product keys,
' ordering, default and copy flags, read-only audit fields, and a read-only ProductInfo object.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeProductLink classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeProductLink
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeProductLinkId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ''' <summary>
    ''' ProductId is a Long key, while ParentProduct, ProductCode and Subsystem are separate
    ''' strings. The interface sets no rule tying them to ProductId.
    ''' </summary>
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    Property Subsystem() As String
    Property AutoDefaultToSubmissionFlag() As Boolean
    Property PrioritySequence() As Integer
    Property IncludeSubproductsFlag() As Boolean
    Property CopyToNewCallSubmissionTypeFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace
