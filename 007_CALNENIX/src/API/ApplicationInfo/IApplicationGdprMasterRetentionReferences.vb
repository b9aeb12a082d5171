Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprMasterRetentionReferences classes implement.
  ''' </summary>
  Public Interface IApplicationGdprMasterRetentionReferences
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
