Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

#Region "ApplicationCode Issues"

#End Region
End Namespace
