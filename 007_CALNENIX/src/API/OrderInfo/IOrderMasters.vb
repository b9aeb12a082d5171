' Declares the typed collection of orders with entry points for building and reporting orders.
' Read-write properties on the collection instance hold settings such as the validation skip
' flags, preview mode, workflow identity, segment qualifiers and a report file name.
' CreateNewOrder, PrintACKorINV, GetDeSerializedData and GetOrder are the operations.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasters classes implement.
  ''' </summary>
  Public Interface IOrderMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMaster
    Overloads Sub Fill(ByVal OrderNumber As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMaster
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMaster)
    Property ReportFileName() As String
    Property SkipPastMeetingValidation() As Boolean
    Property SkipBadAddressValidation() As Boolean
    Property SkipAlreadyRegisteredValidation() As Boolean
    Property SkipMeetingCountValidation() As Boolean
    Property CreateOrderInPreviewMode() As Boolean
    Property WorkflowId() As String
    Property WorkflowName() As String
    Property NotReadyToSaveFlag() As Boolean
    Property SegmentQualifier1() As String
    Property SegmentQualifier2() As String
    Property UpdateableMemberBenefitsString() As String
    Property IsDomesticAddress() As Boolean
    Overloads Function CreateNewOrder(ByVal ProductID As Long, ByVal CustomerID As String, ByVal SubCustomerId As Integer, Optional ByVal ContractId As Long = 0) As CALNENIX.API.OrderInfo.IOrderMaster
    ''' <summary>
    ''' Every parameter after ShipCustomerId is optional. So CreateNewOrder("C1") binds here with
    ''' ShipSubCustomerId 0, ProductID 0, Quantity 1 and the String options Nothing. The other
    ''' overload needs at least a ProductID, a CustomerID and a SubCustomerId, and its ProductID is
    ''' Long where this one's is Integer.
    ''' </summary>
    Overloads Function CreateNewOrder(ByVal ShipCustomerId As String, Optional ByVal ShipSubCustomerId As Integer = 0, Optional ByVal ProductID As Integer = 0, Optional ByVal RateStructure As String = Nothing, Optional ByVal RateCode As String = Nothing, Optional ByVal ShipVia As String = Nothing, Optional ByVal Quantity As Integer = 1, Optional ByVal BillCustomerId As String = Nothing, Optional ByVal BillSubCustomerId As Integer = 0) As CALNENIX.API.OrderInfo.IOrderMaster
    ''' <summary>
    ''' ConfirmationDate defaults to #12:00:00 AM#, the same value as an uninitialized Date.
    ''' TRSJobID defaults to 0, poDSCollOrderLineNo to Nothing and the String options to empty
    ''' strings.
    ''' </summary>
    Function PrintACKorINV(ByVal ReportTitle As String, ByVal Format As String, ByVal CalledFrom As String, Optional ByVal OrderNumber As String = "", Optional ByVal WhereClause As String = "", Optional ByVal poDSCollOrderLineNo As DataSet = Nothing, Optional ByVal TRSJobID As Long = 0, Optional ByVal ConfirmationDate As Date = #12:00:00 AM#, Optional ByVal LineStatus As String = "", Optional ByVal InvoiceNo As String = "", Optional ByVal GroupBy As String = "") As String
    Function GetDeSerializedData(ByVal OrderNumber As String, ByVal OrderLineNumber As Int32, ByVal PropertyName As String) As String
    Function GetOrder(ByVal OrderNumber As String) As CALNENIX.API.OrderInfo.IOrderMaster
  End Interface
End Namespace
