Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationEftInfo
End Class  'ApplicationEftInfo
End Namespace
