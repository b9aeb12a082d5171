Namespace Security.Network
  ''' <summary>
  ''' The network access token of a user: the seat the user works from.
  ''' </summary>
  Public Interface IMilerelUserToken
    ReadOnly Property SeatInformation As SeatInformation
  End Interface
End Namespace
