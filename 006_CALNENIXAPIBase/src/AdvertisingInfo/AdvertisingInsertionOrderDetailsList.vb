Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace AdvertisingInfo
Partial Public Class AdvertisingInsertionOrderDetailsList

End Class
End Namespace
