' Describes a cancellation-fee schedule keyed by String organization, unit and ScheduleId, with a
' basis code and a basis unit code, each also available as a String. ScheduleDetail returns its
' detail rows. ProductScheduleInfo returns IProductCancelFees, the type whose entries carry a
' ScheduleId of their own.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFeeSchedule classes implement.
  ''' </summary>
  Public Interface IProductCancelFeeSchedule
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ScheduleId() As String
    Property ActiveFlag() As Boolean
    Property Description() As String
    Property CancelFeeBasisCode() As CALNENIX.API.Core.ICode
    Property CancelFeeBasisCodeString() As String
    Property CancelFeeBasisUnitCode() As CALNENIX.API.Core.ICode
    Property CancelFeeBasisUnitCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ScheduleDetail() As CALNENIX.API.ProductInfo.IProductCancelFeeScheduleDetails
    ReadOnly Property ProductScheduleInfo() As CALNENIX.API.ProductInfo.IProductCancelFees
  End Interface
End Namespace
