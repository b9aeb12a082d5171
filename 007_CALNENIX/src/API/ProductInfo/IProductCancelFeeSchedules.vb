' Declares the typed collection of cancel-fee schedules. It is loaded by organization,
' organization unit and schedule id, and it can copy an existing schedule under a new id and
' description.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFeeSchedules classes implement.
  ''' </summary>
  Public Interface IProductCancelFeeSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's default Item, so indexing returns an
    ''' IProductCancelFeeSchedule without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, ScheduleId As String)
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule)
    ''' <summary>
    ''' Takes the schedule to copy plus the id and description for the copy, and returns an
    ''' IProductCancelFeeSchedule.
    ''' </summary>
    Function CopyCancellationSchedule(SourceSchedule As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule, NewScheduleId As String, NewScheduleDescr As String) As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
  End Interface
End Namespace
