Namespace SubscriptionInfo

Partial Public Class SubscriptionAuditHistories
    Inherits API.Core.BusinessObjectCollection
    Implements API.SubscriptionInfo.ISubscriptionAuditHistories
#Region "Contructors"
#End Region ' New
#Region "Initialization Methods"
#End Region ' Initialization Methods

#Region "Properties"

#End Region ' Properties

#Region "Methods"

#End Region ' Methods
End Class
End Namespace
