Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramSponsors classes implement.
  ''' </summary>
  Public Interface IAwardProgramSponsors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
