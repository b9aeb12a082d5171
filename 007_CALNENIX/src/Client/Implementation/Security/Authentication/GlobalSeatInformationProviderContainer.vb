Namespace Client.Implementation.Security.Authentication
  ''' <summary>
  ''' Holds the process-wide seat information provider.
  ''' </summary>
  Public Class GlobalSeatInformationProviderContainer
    Public Shared Property SeatInformationProvider As ISeatInformationProvider
  End Class
End Namespace
