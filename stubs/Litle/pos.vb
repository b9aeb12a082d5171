' Stand-in for Litle.Sdk.pos of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>Point-of-sale details.</summary>
  Public Class pos
    Public Property capability As posCapabilityTypeEnum
    Public Property entryMode As posEntryModeTypeEnum
    Public Property cardholderId As posCardholderIdTypeEnum
    Public Property terminalId As String
    Public Property catLevel As posCatLevelEnum
  End Class
End Namespace
