Namespace Enumerations
  ''' <summary>
  ''' Which product image a file name is built for.
  ''' </summary>
  Public Enum ProductImageType
    DefaultProductImageType
    Alternate1ProductImageType
    Alternate2ProductImageType
  End Enum
End Namespace
