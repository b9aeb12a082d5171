Namespace API.Core
  ''' <summary>
  ''' Kinds of property value named by PropertyDescriptionAttribute.
  ''' </summary>
  Public Enum PropertyType
    [String]
    [Integer]
    Int64
    [Decimal]
    [Date]
    Blob
    FacilityMaster
  End Enum
End Namespace
