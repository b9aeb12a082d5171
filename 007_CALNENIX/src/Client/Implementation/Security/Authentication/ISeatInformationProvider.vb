Namespace Client.Implementation.Security.Authentication
  ''' <summary>
  ''' Supplies the seat the client works from; the start program passes one to the initializer.
  ''' </summary>
  Public Interface ISeatInformationProvider
    Function GetSeatInformation() As CALNENIX.Security.Network.SeatInformation
  End Interface
End Namespace
