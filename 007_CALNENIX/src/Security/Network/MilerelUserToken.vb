' Holds the seat given at construction and never replaces it; SeatInformation returns that same
' object, so later changes to the seat show through the token.
Namespace Security.Network
  <Serializable()>
  Public Class MilerelUserToken
    Implements IMilerelUserToken

    Private ReadOnly _SeatInformation As SeatInformation

    Public Sub New(seatInformation As SeatInformation)
      _SeatInformation = seatInformation
    End Sub

    Public ReadOnly Property SeatInformation As SeatInformation Implements IMilerelUserToken.SeatInformation
      Get
        Return _SeatInformation
      End Get
    End Property
  End Class
End Namespace
