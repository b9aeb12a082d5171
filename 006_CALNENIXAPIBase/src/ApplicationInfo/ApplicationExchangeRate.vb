Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationExchangeRate
End Class  'ApplicationExchangeRate
End Namespace
