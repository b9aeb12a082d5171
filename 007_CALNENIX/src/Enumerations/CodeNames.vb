Namespace Enumerations
  ''' <summary>
  ''' Code lists whose member names are application codes.
  ''' </summary>
  Public NotInheritable Class CodeNames
    ''' <summary>
    ''' Codes of the APP PROD_MOBILE_IMAGE_SIZE list.
    ''' </summary>
    Public Enum MobileImageSize
      SMALL
      LARGE
    End Enum
  End Class
End Namespace
