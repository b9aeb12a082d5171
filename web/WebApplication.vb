''' <summary>
''' The web application (Global.asax): starts the CALNENIX API once, as the start program does, with
''' the seat in Web.config and the start's configuration in bin/Resources/Config.
''' </summary>
Public Class WebApplication
  Inherits System.Web.HttpApplication

  Sub Application_Start()
    PersonifyInitializer.Initialize(System.Web.HttpRuntime.BinDirectory, New SeatInformationProvider())
  End Sub
End Class
