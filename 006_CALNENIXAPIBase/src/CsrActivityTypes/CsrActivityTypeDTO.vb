Imports CALNENIX.UTILS.JSONDTO

Namespace CsrActivityTypes
   Partial Public Class CsrActivityTypeDTO
      Inherits DTOBase

#Region " Constructors "

#End Region

#Region " SelfCodeId Property "
#End Region

   End Class

End Namespace
