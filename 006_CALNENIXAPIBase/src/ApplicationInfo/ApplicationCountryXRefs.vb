Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace ApplicationInfo
Partial Public Class ApplicationCountryXRefs

End Class
End Namespace
