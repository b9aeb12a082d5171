''' <summary>
''' Starts the CALNENIX API in this process: signs in with the seat in the appSettings of
''' CALNENIX.Start.exe.config, runs the initializer on Resources\Config beside the program and
''' tells whether the API came up. With --stand-ins and a folder it then runs the stand-ins of
''' stubs/ until stopped (see RunStandIns).
''' </summary>
Module Program

  Function Main(args As String()) As Integer
    Dim seatProvider As New SeatInformationProvider()
    Dim seat As Security.Network.SeatInformation = seatProvider.GetSeatInformation()
    Try
      If PersonifyInitializer.Initialize(AppDomain.CurrentDomain.BaseDirectory, seatProvider) Then
        Dim parameters As API.ApplicationInfo.IApplicationParameters = CType([Global].GetCollection("STARTUP", "STARTUP", Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationParameters"), API.ApplicationInfo.IApplicationParameters)
        parameters.Fill(True)
        Console.WriteLine("CALNENIX API started for {0}: {1} application parameters", seat.Login, parameters.Count)
        If args.Length = 2 AndAlso args(0) = "--stand-ins" Then RunStandIns(args(1))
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

  ''' <summary>
  ''' Runs the stand-ins for the outside servers the jobs reach, on the ports the program is set up
  ''' with: SMTP on the configuration's SmtpServer port, the address-quality service on the ports of
  ''' the UNIVERSAL_ADDRESS and ADVANCE_DUP_MATCH interface parameters, the reporting server over
  ''' reportsFolder on the BUSINESSOBJECTS port, the hotel reservation system on PASSKEY's test host
  ''' port. Prints each mail the SMTP stand-in receives; runs until the process is stopped.
  ''' </summary>
  Private Sub RunStandIns(reportsFolder As String)
    Dim port As Func(Of String, Integer) = Function(interfaceName) CInt([Global].InterfaceParameters.GetParamValue(interfaceName, "PORT"))
    Dim smtp As New Stubs.SmtpStandIn(CInt(Configuration.Manager.Instance.GetValue("EmailAndFax.SmtpServer.Port")))
    smtp.Start()
    For Each addressPort As Integer In {port("UNIVERSAL_ADDRESS"), port("ADVANCE_DUP_MATCH")}.Distinct()
      Dim addressQuality As New Stubs.AddressQualityStandIn(addressPort)
      addressQuality.Start()
    Next
    Dim reporting As New Stubs.ReportingServerStandIn(reportsFolder, port("BUSINESSOBJECTS"))
    reporting.Start()
    Dim hotel As New Stubs.HotelReservationStandIn(New Uri([Global].InterfaceParameters.GetParamValue("PASSKEY", "TEST_HOST_URL")).Port)
    hotel.Start()
    Console.WriteLine("Stand-ins running (SMTP, address quality, reporting server over {0}, hotel reservation); stop with Ctrl+C", IO.Path.GetFullPath(reportsFolder))
    Dim shown As Integer = 0
    Do
      Threading.Thread.Sleep(500)
      For Each mail As Stubs.ReceivedMail In smtp.Messages.Skip(shown)
        Console.WriteLine("Mail from {0} to {1}", mail.From, String.Join(", ", mail.Recipients))
        shown += 1
      Next
    Loop
  End Sub

End Module
