''' <summary>
''' The start's sign-in: always gives the one seat it was made with, so the updates the initializer
''' makes to it (instance id, login) stay with the seat.
''' </summary>
Public Class SeatInformationProvider
  Implements Client.Implementation.Security.Authentication.ISeatInformationProvider

  ''' <summary>
  ''' The seat in the appSettings of the program's configuration (App.config, or Web.config).
  ''' </summary>
  Private ReadOnly _Seat As New Security.Network.SeatInformation With {
    .AssociationName = System.Configuration.ConfigurationManager.AppSettings("AssociationName"),
    .EnvironmentName = System.Configuration.ConfigurationManager.AppSettings("EnvironmentName"),
    .AppTypeName = System.Configuration.ConfigurationManager.AppSettings("AppTypeName"),
    .VersionName = System.Configuration.ConfigurationManager.AppSettings("VersionName"),
    .Login = System.Configuration.ConfigurationManager.AppSettings("Login")}

  Public Function GetSeatInformation() As Security.Network.SeatInformation Implements Client.Implementation.Security.Authentication.ISeatInformationProvider.GetSeatInformation
    Return _Seat
  End Function
End Class
