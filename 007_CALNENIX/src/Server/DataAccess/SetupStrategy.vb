' Configures data access for this process: the connection string named CALNENIX goes into the
' shared DataAccessProcessor.ConnectionString, then each of five request types is mapped to one
' processor instance in the dispatcher's singleton, keyed by that type's full name.
Imports System.Configuration
Imports CALNENIX.Messaging.Dispatching

Namespace Server.DataAccess
  ''' <summary>
  ''' Registers the PostgreSQL processors for the data-access messages Global sends and gives them
  ''' the connection string named CALNENIX in the process's configuration file.
  ''' </summary>
  Public Class SetupStrategy
    Implements ExecutionEnvironment.IEnvironmentSetupStrategy

    Public Sub SetUp() Implements ExecutionEnvironment.IEnvironmentSetupStrategy.SetUp
      Dim setting As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("CALNENIX")
      ' A missing entry stops setup here, before any processor is registered.
      If setting Is Nothing Then Throw New ConfigurationErrorsException("The configuration file has no connection string named CALNENIX.")
      DataAccessProcessor.ConnectionString = setting.ConnectionString
      With DictionaryBasedMessageDispatchingStrategy.Instance
        ' Keys are full type names, so one processor instance serves every message of that type.
        .Associate(New OldGetDataProcessor(), GetType(BusinessMessages.DataAccess.OldGetDataRequest).FullName)
        .Associate(New OldSaveDataProcessor(), GetType(BusinessMessages.DataAccess.OldSaveDataRequest).FullName)
        .Associate(New GetNextNumberProcessor(), GetType(BusinessMessages.DataAccess.GetNextNumberRequest).FullName)
        .Associate(New QueryRequestExecutionProcessor(), GetType(BusinessMessages.DataAccess.QueryRequestExecutionRequest).FullName)
        .Associate(New QueryBatchExecutionProcessor(), GetType(BusinessMessages.DataAccess.QueryBatchExecutionRequest).FullName)
      End With
    End Sub
  End Class
End Namespace
