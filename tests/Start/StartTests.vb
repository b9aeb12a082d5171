Imports Xunit
Imports CALNENIX.API.ApplicationInfo

Namespace Start
  ''' <summary>
  ''' The start: the initializer brings the API up on the start's configuration and seat, and the
  ''' application parameters fill through Global as the start program reads them.
  ''' </summary>
  Public Class StartTests
    <Fact>
    Public Sub InitializerBringsTheApiUpAndFillsTheApplicationParameters()
      Assert.True(PersonifyInitializer.Initialize(AppDomain.CurrentDomain.BaseDirectory, New SeatInformationProvider()))
      Assert.True(PersonifyInitializer.SystemWasInitialized)
      Dim parameters As IApplicationParameters = CType([Global].GetCollection("STARTUP", "STARTUP", Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationParameters"), IApplicationParameters)
      parameters.Fill(True)
      Dim length As IApplicationParameter = parameters.Cast(Of IApplicationParameter)().Single(Function(p) p.ParameterName = "CUSTOMER_ID_LENGTH")
      Assert.Equal("CUS", length.SubsystemString)
      Assert.Equal("12", length.ParameterValue)
    End Sub
  End Class
End Namespace
