Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataTables classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataTables
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
