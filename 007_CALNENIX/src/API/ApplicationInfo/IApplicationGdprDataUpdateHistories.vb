Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataUpdateHistories classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataUpdateHistories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationGdprDataUpdateHistory
  End Interface
End Namespace
