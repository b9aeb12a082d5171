Namespace Enumerations
  ''' <summary>
  ''' Answer recorded in OrderMaster.ExpiredOrdersMessageResponse about renewing expired orders.
  ''' </summary>
  Public Enum ExpiredOrdersMessageResponseEnum
    NobutallowMSDchangestoexpiredOrders = 1
  End Enum
End Namespace
