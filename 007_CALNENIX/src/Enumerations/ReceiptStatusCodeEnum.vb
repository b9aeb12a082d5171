Namespace Enumerations
  ''' <summary>
  ''' Receipt status codes; the member name is the stored code.
  ''' </summary>
  Public Enum ReceiptStatusCodeEnum
    C
  End Enum
End Namespace
