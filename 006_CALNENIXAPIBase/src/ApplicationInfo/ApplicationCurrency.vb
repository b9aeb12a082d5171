Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationCurrency

End Class  'ApplicationCurrency
End Namespace
