' Clears the cached appeal list after every save of the appeals collection, so later lookups
' rebuild it from current data.
Imports CALNENIX.API.Core.Attributes
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports SF = SFBulkAPIConnector
Imports PD = Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace FundRaisingInfo

#Region "FundRaisingAppeals"

    Partial Public Class FundRaisingAppeals
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingAppeals

        Private Sub FundRaisingAppeals_AfterSave(SaveSuccessful As Boolean) Handles MyBase.AfterSave

            ' Runs even when SaveSuccessful is False, so a failed save also drops the cache.
            App.CodeCache.Clear("(AppealList)")

        End Sub
    End Class

#End Region

End Namespace
