Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRequirementActuals classes implement.
  ''' </summary>
  Public Interface IMeetingRequirementActuals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementActual) As Integer
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementActual
  End Interface
End Namespace
