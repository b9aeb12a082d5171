Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardCustomerActivitiesView classes implement.
  ''' </summary>
  Public Interface IAwardCustomerActivitiesView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property HasNominations() As Boolean
    ReadOnly Property HasAssignedReviews() As Boolean
  End Interface
End Namespace
