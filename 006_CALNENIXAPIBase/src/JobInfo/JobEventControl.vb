Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer

Namespace JobInfo
Partial Public Class JobEventControl

End Class  'JobEventControl
End Namespace
