Imports CALNENIX.UTILS.JSONDTO

Namespace CsrActivityTypes
   ''' <summary>
   ''' For backward compatibility
   ''' </summary>
   Public Partial Class CsrActivityTypeDTO
      Inherits DTOBase

   End Class

End Namespace
