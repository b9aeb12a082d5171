' Declares a read-only row linking a subgroup customer to a ship-to customer through an order
' number and line. The row also carries cycle dates, a label name, a line status and the ship
' customer object.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerSubgroupMember classes implement.
  ''' </summary>
  Public Interface ICustomerSubgroupMember
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property SubgroupMasterCustomer() As String
    ReadOnly Property SubgroupSubCustomer() As Integer
    ReadOnly Property ShipMasterCustomerId() As String
    ReadOnly Property ShipSubCustomerId() As Integer
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is a Decimal rather than an Integer, and none of these members has a setter,
    ''' so the row can only be read through this interface.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property CycleBeginDate() As DateTime
    ReadOnly Property CycleEndDate() As DateTime
    ReadOnly Property LabelName() As String
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ShipInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property LastFirstName() As String
  End Interface
End Namespace
