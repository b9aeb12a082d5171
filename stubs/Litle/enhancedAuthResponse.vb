' Stand-in for Litle.Sdk.enhancedAuthResponse of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>Issuer details of an authorization; the stand-in gateway gives none.</summary>
  Public Class enhancedAuthResponse
    Public Property affluence As Nullable(Of affluenceTypeEnum)
    Public Property affluenceSpecified As Boolean
    Public Property fundingSource As fundingSource
    Public Property issuerCountry As String
    Public Property cardProductType As Nullable(Of cardProductTypeEnum)
    Public Property cardProductTypeSpecified As Boolean
  End Class
End Namespace
