Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace ApplicationInfo
Partial Public Class ApplicationCodesList
End Class  'ApplicationCodesList
End Namespace
