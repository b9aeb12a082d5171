' Contract for one contact attached to an exhibition booth order line. It carries a contact code,
' name, email, fax and phone, optional master and sub customer ids, read-only audit stamps and a
' link to the order detail.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothContact classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothContact
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderExhibitionBoothContactId() As Long
    Property OrderNumber() As String
    ''' <summary>
    ''' OrderLineNumber is an Integer here, whereas the hotel and info-view types use Decimal.
    ''' </summary>
    Property OrderLineNumber() As Integer
    Property ContactCode() As CALNENIX.API.Core.ICode
    Property ContactName() As String
    Property ContactEmail() As String
    Property ContactFax() As String
    Property ContactPhone() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    Property ContactType() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property MastCustSubCustID() As String
  End Interface
End Namespace
