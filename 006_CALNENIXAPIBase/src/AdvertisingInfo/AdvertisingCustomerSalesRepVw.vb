Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects


Namespace AdvertisingInfo
Partial Public Class AdvertisingCustomerSalesRepVw


End Class
End Namespace
