Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace ApplicationInfo
Partial Public Class ApplicationContactOrg
End Class  'ApplicationContactOrg
End Namespace
