' Contract for one before-and-after record of a booth change. Each booth attribute (location,
' booth number, product, type, dimensions, adjustment and square units) appears once as it stands
' and once with a New prefix, alongside a change date and a change type code.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothHistory classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderExhibitionBoothHistoryId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ChangeDate() As Date
    Property Location() As CALNENIX.API.Core.ICode
    Property LocationString() As String
    Property BoothNumber() As String
    Property BoothProductId() As Long
    Property BoothTypeCode() As CALNENIX.API.Core.ICode
    Property BoothTypeCodeString() As String
    Property Length() As Decimal
    Property Width() As Decimal
    Property AdjustmentSquareUnits() As Decimal
    ''' <summary>
    ''' SizeChange is ReadOnly, so it can be read through this interface but never assigned.
    ''' </summary>
    ReadOnly Property SizeChange() As Decimal
    Property SquareUnits() As Decimal
    Property NewLocation() As CALNENIX.API.Core.ICode
    Property NewLocationString() As String
    Property NewBoothNumber() As String
    Property NewBoothProductId() As Long
    Property NewBoothTypeCode() As CALNENIX.API.Core.ICode
    Property NewBoothTypeCodeString() As String
    ''' <summary>
    ''' NewLength and NewWidth are Integer while Length and Width are Decimal, so fractional new
    ''' dimensions cannot be stored through these members.
    ''' </summary>
    Property NewLength() As Integer
    Property NewWidth() As Integer
    Property NewAdjustmentSquareUnits() As Decimal
    Property NewSquareUnits() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property ChangeTypeCode() As String
  End Interface
End Namespace
