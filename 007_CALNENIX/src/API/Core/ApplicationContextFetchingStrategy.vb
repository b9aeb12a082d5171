' Returns whatever [Global].App.Context holds at the time of the call, for code that fetches the
' application context through IApplicationContextFetchingStrategy.
Namespace API.Core

  <Serializable>
  Public Class ApplicationContextFetchingStrategy
    Implements CALNENIX.Common.IApplicationContextFetchingStrategy


    Public Function GetApplicationContext() As CALNENIX.Common.ApplicationContext Implements CALNENIX.Common.IApplicationContextFetchingStrategy.GetApplicationContext
      Return [Global].App.Context
    End Function


  End Class

End Namespace
