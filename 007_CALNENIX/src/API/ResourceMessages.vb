Namespace API
  ''' <summary>
  ''' Message texts the business objects name in their attributes.
  ''' </summary>
  Public NotInheritable Class ResourceMessages
    Public Const OrderDetailBadge_Name As String = "Order Detail Badge"
  End Class
End Namespace
