Namespace Enumerations
  ''' <summary>
  ''' Payment application; the member name is the PaymentApplication parameter value.
  ''' </summary>
  Public Enum PaymentAppTypeEnum
    FAR010
  End Enum
End Namespace
