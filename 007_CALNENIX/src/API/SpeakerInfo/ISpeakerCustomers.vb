Namespace API.SpeakerInfo
  ''' <summary>
  ''' The members that the SpeakerCustomers classes implement.
  ''' </summary>
  Public Interface ISpeakerCustomers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
