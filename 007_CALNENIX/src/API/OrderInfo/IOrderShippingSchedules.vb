' Typed collection contract for IOrderShippingSchedule rows. It has a shadowing indexer, a Fill
' keyed by six values, typed Add, AddNew, CreateNew and Remove members, and a CreateNewDetail that
' takes a ship-via, a country and a weight flag.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderShippingSchedules classes implement.
  ''' </summary>
  Public Interface IOrderShippingSchedules
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderShippingSchedule
    ''' <summary>
    ''' EffectiveBeginDate is DateTime here, the same type as the item's Date property. Together
    ''' with LowLimit, the six parameters line up with item properties of the same names.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ShipViaCode As String, ByVal CountryCode As String, ByVal EffectiveBeginDate As DateTime, ByVal LowLimit As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingSchedule) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderShippingSchedule
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderShippingSchedule
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderShippingSchedule)
    ''' <summary>
    ''' This CreateNewDetail takes a ScheduleByWeight Boolean, where IOrderShippingSimpleDetails
    ''' takes a calculation code String.
    ''' </summary>
    Function CreateNewDetail(ByVal ShipViaCode As String, ByVal CountryCode As String, ByVal ScheduleByWeight As Boolean) As CALNENIX.API.OrderInfo.IOrderShippingSchedule
  End Interface
End Namespace
