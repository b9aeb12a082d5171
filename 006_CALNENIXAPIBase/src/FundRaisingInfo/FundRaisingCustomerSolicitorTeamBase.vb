Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports SF = SFBulkAPIConnector
Imports PD = Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.API.DataCache
Imports CALNENIX.Shared

Namespace FundRaisingInfo

#Region "FundRaisingCustomerSolicitorTeam"

    Partial Public Class FundRaisingCustomerSolicitorTeam
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCustomerSolicitorTeam

    End Class

#End Region

End Namespace
