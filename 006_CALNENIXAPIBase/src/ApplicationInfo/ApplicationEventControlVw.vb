Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
Partial Public Class ApplicationEventControlVw

End Class  'ApplicationEventControlVw
End Namespace
