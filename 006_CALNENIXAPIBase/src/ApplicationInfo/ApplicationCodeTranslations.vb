Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace ApplicationInfo
Partial Public Class ApplicationCodeTranslations
End Class  'ApplicationCodeTranslations
End Namespace
