' Describes one requirement option on an order line, keyed by a Long id. It holds requirement code
' and subcode, comments, a Long quantity, option begin and end dates, setup and teardown dates,
' and read-only audit fields.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityOrderDetailOption classes implement.
  ''' </summary>
  Public Interface IFacilityOrderDetailOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityOrderDetailOptionId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    ''' <summary>
    ''' Code and subcode are ICode only here, with no String twins, unlike the product option
    ''' contract.
    ''' </summary>
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property Quantity() As Long
    Property OptionBeginDate() As Date
    Property OptionEndDate() As Date
    Property SetupDate() As Date
    Property TeardownDate() As Date
  End Interface
End Namespace
