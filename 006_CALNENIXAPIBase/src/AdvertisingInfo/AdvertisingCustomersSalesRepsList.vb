Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects

Namespace AdvertisingInfo
Partial Public Class AdvertisingCustomersSalesRepsList

End Class
End Namespace
