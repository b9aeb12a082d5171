' Records one customer's social action on a product, identified by its own ID and typed by a
' social control code.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSocialUsage classes implement.
  ''' </summary>
  Public Interface IProductSocialUsage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductSocialUsageId() As Long
    Property ProductId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SocialControlType() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' AddedBy is settable here, unlike AddedOn and unlike the read-only audit fields of sibling
    ''' types.
    ''' </summary>
    Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
  End Interface
End Namespace
