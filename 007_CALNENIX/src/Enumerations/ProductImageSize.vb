Namespace Enumerations
  ''' <summary>
  ''' Size of a product image.
  ''' </summary>
  Public Enum ProductImageSize
    LargeProductImageSize
    SmallProductImageSize
  End Enum
End Namespace
