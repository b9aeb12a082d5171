Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace ApplicationInfo
Partial Public Class ApplicationContactTypes

End Class
End Namespace
