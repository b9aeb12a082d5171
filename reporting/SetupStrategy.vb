' Scans the assembly that holds ReportingRequest at setup and routes each concrete subclass, by
' full type name, to one shared processor.
Imports CALNENIX.Messaging.Dispatching

Namespace Server.Reporting
  ''' <summary>
  ''' Registers the ReportingProcessor for every reporting request of Server.Reporting.Messages.
  ''' </summary>
  Public Class SetupStrategy
    Implements ExecutionEnvironment.IEnvironmentSetupStrategy

    Public Sub SetUp() Implements ExecutionEnvironment.IEnvironmentSetupStrategy.SetUp
      Dim processor As New ReportingProcessor
      For Each messageType As Type In GetType(Messages.ReportingRequest).Assembly.GetTypes()
        ' IsSubclassOf also matches indirect subclasses; abstract types are skipped because no
        ' message of them can be created.
        If messageType.IsSubclassOf(GetType(Messages.ReportingRequest)) AndAlso Not messageType.IsAbstract Then
          ' One instance can serve all types because ReportingProcessor keeps no state between
          ' requests.
          DictionaryBasedMessageDispatchingStrategy.Instance.Associate(processor, messageType.FullName)
        End If
      Next
    End Sub
  End Class
End Namespace
