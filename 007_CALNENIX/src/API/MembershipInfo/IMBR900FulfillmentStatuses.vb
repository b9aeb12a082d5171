Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MBR900FulfillmentStatuses classes implement.
  ''' </summary>
  Public Interface IMBR900FulfillmentStatuses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
