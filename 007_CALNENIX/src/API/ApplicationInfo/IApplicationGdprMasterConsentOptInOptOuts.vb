Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprMasterConsentOptInOptOuts classes implement.
  ''' </summary>
  Public Interface IApplicationGdprMasterConsentOptInOptOuts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
