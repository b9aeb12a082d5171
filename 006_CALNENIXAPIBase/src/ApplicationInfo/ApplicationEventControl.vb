Imports CALNENIX.API.Core

Namespace ApplicationInfo
Partial Public Class ApplicationEventControl

End Class  'ApplicationEventControl			
End Namespace
