Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' A product quantity discount as shown on the web.
  ''' </summary>
  <Serializable()>
  Public Class Discount
    Public Property DiscountId As String
    Public Property Description As String
    Public Property ActiveFlag As Boolean
    Public Property CanDisplayOnline As Boolean
    Public Property Percentage As Decimal
    Public Property ProductClassCode As String
    Public Property QuantityFrom As Long
    Public Property QuantityTo As Long
    Public Property Subsystem As String
  End Class

End Namespace
