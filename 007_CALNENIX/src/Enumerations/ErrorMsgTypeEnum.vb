Namespace Enumerations
  ''' <summary>
  ''' Kind of error message.
  ''' </summary>
  Public Enum ErrorMsgTypeEnum
    Technical
  End Enum
End Namespace
