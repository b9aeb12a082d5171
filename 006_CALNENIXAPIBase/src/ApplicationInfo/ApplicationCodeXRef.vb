Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer

Namespace ApplicationInfo
Partial Public Class ApplicationCodeXRef

End Class  'ApplicationCodeXRef
End Namespace
