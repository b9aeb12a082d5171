Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationCodeXRefs

End Class  'ApplicationCodeXRefs
End Namespace
