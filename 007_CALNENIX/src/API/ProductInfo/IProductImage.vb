' Declares the contract for one image attached to a product. It ties a ProductId to an application
' ResourceId and exposes the resource's file name and tooltip as read-only values. Int64 and Int32
' here are the same types as Long and Integer.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductImage classes implement.
  ''' </summary>
  Public Interface IProductImage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Int64
    Property ResourceId() As Int64
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
    ReadOnly Property FileName() As String
    ReadOnly Property ToolTip() As String
    ''' <summary>
    ''' The image type can be set either as an ICode object or, through ProductImageTypeCodeString,
    ''' as plain text.
    ''' </summary>
    Property ProductImageTypeCode() As CALNENIX.API.Core.ICode
    Property DisplayOrder() As Int32
    Property ProductImageTypeCodeString() As String
  End Interface
End Namespace
