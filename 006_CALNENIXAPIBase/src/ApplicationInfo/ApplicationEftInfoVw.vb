Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Security
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationEftInfoVw

End Class  'ApplicationEftInfoVw
End Namespace
