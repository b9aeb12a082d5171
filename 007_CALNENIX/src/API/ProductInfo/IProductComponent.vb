' Describes one component line of a product. It records the included product and its quantity, the
' rate method, structure and code, and standing-order settings, each code as an ICode and a
' String. It also offers validity checks and read-only links to the parent, component and related
' products.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductComponent classes implement.
  ''' </summary>
  Public Interface IProductComponent
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' ProductId and ComponentProductId are Long ids; Parent and ComponentProduct expose IProduct
    ''' objects read-only.
    ''' </summary>
    Property ProductId() As Long
    Property ComponentProductId() As Long
    Property ComponentQuantity() As Long
    Property ActiveFlag() As Boolean
    Property RateMethodCode() As CALNENIX.API.Core.ICode
    Property WaiveShippingFlag() As Boolean
    Property StandingOrderStatusCode() As CALNENIX.API.Core.ICode
    Property StandingOrderShipDate() As Date
    Property OrderLinesToBeCreated() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PrioritySeq() As Long
    ReadOnly Property Subsystem() As String
    ReadOnly Property Parent() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' IsComponentValid, IsRateStructureValid, IsRateCodeValid and IsComponentValidForParent are
    ''' read-only, while IsProductValidated below is settable.
    ''' </summary>
    ReadOnly Property IsComponentValid() As Boolean
    Property ProductCode() As String
    Property ParentProduct() As String
    Property Description() As String
    ReadOnly Property IsRateStructureValid() As Boolean
    ReadOnly Property IsRateCodeValid() As Boolean
    Property IsProductValidated() As Boolean
    ReadOnly Property IsComponentValidForParent() As Boolean
    Property RelatedProductComponentId() As Long
    ReadOnly Property ComponentProduct() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property ComponentProductChooserView() As CALNENIX.API.ProductInfo.IProductChooserView
    Property RateStructure() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' RateCodeList is a single read-only ICode, not a collection, even though the RateCode beside
    ''' it is settable.
    ''' </summary>
    ReadOnly Property RateCodeList() As CALNENIX.API.Core.ICode
    Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property IsRateMethodCodeSpecific() As Boolean
    ReadOnly Property RelatedComponentProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Sub MovePrioritySequenceUp()
    Sub MovePrioritySequenceDown()
    ''' <summary>
    ''' VB names are case-insensitive, so this lower-case string is the same System.String type used
    ''' elsewhere.
    ''' </summary>
    Property RateCodeString() As string
    Property RateMethodCodeString() As string
    Property RateStructureString() As string
    Property StandingOrderStatusCodeString() As string
  End Interface
End Namespace
