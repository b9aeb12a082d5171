' Describes one band of a cancellation-fee schedule: a minimum and a maximum unit count with an
' amount and a percentage. It carries the same three String key members as
' IProductCancelFeeSchedule, and MasterScheduleInfo returns that schedule. The bounds are Decimal,
' so fractional unit counts can be stored.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCancelFeeScheduleDetail classes implement.
  ''' </summary>
  Public Interface IProductCancelFeeScheduleDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ScheduleId() As String
    Property MinimumUnitsFromBasisDate() As Decimal
    Property MaximumUnitsToBasisDate() As Decimal
    Property CancelAmount() As Decimal
    Property CancelPCT() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property MasterScheduleInfo() As CALNENIX.API.ProductInfo.IProductCancelFeeSchedule
  End Interface
End Namespace
