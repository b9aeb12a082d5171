Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace AdvertisingInfo
Partial Public Class AdvertisingInsertionOrderMasterList

End Class
End Namespace
