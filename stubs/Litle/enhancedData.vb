' Stand-in for Litle.Sdk.enhancedData of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>Level 2 data: sales tax and customer reference.</summary>
  Public Class enhancedData
    Public Property salesTax As String
    Public Property customerReference As String
    Public Property detailTaxes As New List(Of detailTax)
  End Class
End Namespace
