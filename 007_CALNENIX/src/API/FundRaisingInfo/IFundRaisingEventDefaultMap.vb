' Declares one default mapping record. It holds organization, organization unit and search group
' strings, six coded values and product id, parent and code fields. DefaultProduct returns an
' IProduct, and the audit fields are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDefaultMap classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDefaultMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventDefaultMapId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PrimarySearchGroup() As String
    ''' <summary>
    ''' The six coded values (function type, event type, map category, map subcategory, map type,
    ''' subsystem) are each declared twice. One form is an ICode and the other a String-suffixed
    ''' String, and both can be set, so neither form is marked as the source of the value.
    ''' </summary>
    Property FunctionTypeCode() As CALNENIX.API.Core.ICode
    Property FunctionTypeCodeString() As String
    Property EventTypeCode() As CALNENIX.API.Core.ICode
    Property EventTypeCodeString() As String
    Property MapCategoryCode() As CALNENIX.API.Core.ICode
    Property MapCategoryCodeString() As String
    Property MapCategorySubcode() As CALNENIX.API.Core.ICode
    Property MapCategorySubcodeString() As String
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    Property MapTypeCodeString() As String
    Property MapDescription() As String
    Property Subsystem() As CALNENIX.API.Core.ICode
    Property SubsystemString() As String
    Property ProductId() As Long
    Property ParentProduct() As String
    Property ProductCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property DefaultProduct() As CALNENIX.API.ProductInfo.IProduct
  End Interface
End Namespace
