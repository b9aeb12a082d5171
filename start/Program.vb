''' <summary>
''' Starts the CALNENIX API in this process: signs in with the seat in the appSettings of
''' CALNENIX.Start.exe.config, runs the initializer on Resources\Config beside the program and
''' tells whether the API came up.
''' </summary>
Module Program

  Function Main() As Integer
    Dim seatProvider As New SeatInformationProvider()
    Dim seat As Security.Network.SeatInformation = seatProvider.GetSeatInformation()
    Try
      If PersonifyInitializer.Initialize(AppDomain.CurrentDomain.BaseDirectory, seatProvider) Then
        Dim parameters As API.ApplicationInfo.IApplicationParameters = CType([Global].GetCollection("STARTUP", "STARTUP", Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationParameters"), API.ApplicationInfo.IApplicationParameters)
        parameters.Fill(True)
        Console.WriteLine("CALNENIX API started for {0}: {1} application parameters", seat.Login, parameters.Count)
        Return 0
      End If
      Console.WriteLine("CALNENIX API did not start: no application parameters were found")
    Catch ex As Exception
      Dim reason As String = ex.Message
      Dim inner As Exception = ex.InnerException
      While inner IsNot Nothing
        If Not TypeOf inner Is Reflection.TargetInvocationException Then reason &= ": " & inner.Message
        inner = inner.InnerException
      End While
      Console.WriteLine("CALNENIX API did not start: " & reason)
    End Try
    Return 1
  End Function

End Module
