' Holds the balance picture of one order line: order identity and status, billing customer,
' invoice, contract, and a set of base and actual amounts. Almost every property is a plain get
' and set over its field, with no validation and no amount derived from another, so values are
' whatever the loading code assigned. The exception is OrderDetailShipSummaryViewList, which on
' first read builds a collection through GetCollection, filters it by the current order number and
' fills it. That lazy load reads the org and org unit from Container.BusinessContext, so Container
' and OrderNumber must be assigned before that first read.
Imports CALNENIX.API.Core

Namespace AccountingInfo
    ''' <summary>
    ''' The balance of a single order/invoice line comprised of the individual transactions.
    ''' </summary>
    <Serializable()>
    <ComponentModel.ToolboxItem(False)>
    <ComponentModel.ListBindable(True)> <ComponentModel.Bindable(True)>
    Public Class OrderTransactionAnalysis
        Implements IOrderTransactionAnalysis

        ''' <summary>
        ''' Also the filter value for the lazily loaded ship summary collection, read once at the
        ''' moment that collection first loads.
        ''' </summary>
        Private _OrderNumber As String
        Private _OrderDate As Date
        ''' <summary>
        ''' Held separately from _OrderStatusCodeString; neither setter updates the other, so the
        ''' two can disagree if only one is assigned.
        ''' </summary>
        Private _OrderStatusCode As ICode
        Private _OrderStatusCodeString As String
        Private _OrderCurrencyCode As String
        Private _Batch As String
        Private _PONumber As String
        Private _BillMasterCustomerId As String
        ''' <summary>
        ''' An Integer that defaults to 0 when never assigned, unlike the String master id beside
        ''' it, which defaults to Nothing.
        ''' </summary>
        Private _BillSubCustomerId As Integer
        Private _BillLabelName As String
        Private _ShipMasterCustomerId As String
        Private _ShipSubCustomerId As Integer
        Private _SubSystem As String
        ''' <summary>
        ''' The base amounts are independent stored values; nothing here checks that the balance
        ''' equals billed less paid or any other combination of them.
        ''' </summary>
        Private _BaseBalanceAmount As Decimal
        Private _BaseBilledAmount As Decimal
        Private _BasePaidAmount As Decimal
        Private _BaseScheduledAmount As Decimal
        Private _BaseRefundAmount As Decimal
        Private _BaseTransferAmount As Decimal
        Private _BaseAdjustment As Decimal
        Private _BaseWriteoff As Decimal
        ''' <summary>
        ''' Stored apart from the base amounts, with no conversion or recalculation between the two
        ''' sets.
        ''' </summary>
        Private _ActualBalanceAmount As Decimal
        Private _ActualBilledAmount As Decimal
        ''' <summary>
        ''' Cache for the lazy ship summary collection; Nothing means it has not been loaded yet.
        ''' </summary>
        Private _OrderDetailShipSummaryViewList As IBusinessObjectCollection
        Private _InvoiceNumber As String
        ''' <summary>
        ''' A Long that stays 0 when no contract is assigned.
        ''' </summary>
        Private _ContractId As Long
        ''' <summary>
        ''' Back-reference to the owning list, whose BusinessContext supplies the org and org unit
        ''' used by GetCollection.
        ''' </summary>
        Private _Container As IOrderTransactionAnalysisList

#Region "Object Reference Properties"

        Public Property OrderDetailShipSummaryViewList As IBusinessObjectCollection Implements IOrderTransactionAnalysis.OrderDetailShipSummaryViewList
            Get
                ' Loads only while the cache is Nothing; once loaded, the same collection is
                ' returned on every read, even if OrderNumber changes afterwards.
                If _OrderDetailShipSummaryViewList Is Nothing Then
                    ' GetCollection dereferences Container, so a Nothing Container raises a
                    ' NullReferenceException here.
                    _OrderDetailShipSummaryViewList = GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderDetailShipSummaryViewList")
                    ' The filter is added before Fill so the fill is restricted to this order
                    ' number; a Nothing order number is passed through unchanged.
                    _OrderDetailShipSummaryViewList.Filter.Add("OrderNumber", _OrderNumber)
                    _OrderDetailShipSummaryViewList.Fill()
                End If
                Return _OrderDetailShipSummaryViewList
            End Get
            Set(Value As IBusinessObjectCollection)
                ' Assigning Nothing clears the cache, so the next read loads and fills a fresh
                ' collection using the current OrderNumber.
                _OrderDetailShipSummaryViewList = Value
            End Set
        End Property

#End Region

#Region "IOrderTransactionAnalysis"

        Public Property OrderNumber As String Implements IOrderTransactionAnalysis.OrderNumber
            Get
                Return _OrderNumber
            End Get
            Set(value As String)
                _OrderNumber = value
            End Set
        End Property

        ''' <summary>
        ''' A Date value type, so it reads as 1/1/0001 when never assigned rather than as Nothing.
        ''' </summary>
        Public Property OrderDate As Date Implements IOrderTransactionAnalysis.OrderDate
            Get
                Return _OrderDate
            End Get
            Set(value As Date)
                _OrderDate = value
            End Set
        End Property

        Public Property OrderStatusCode As ICode Implements IOrderTransactionAnalysis.OrderStatusCode
            Get
                Return _OrderStatusCode
            End Get
            Set(value As ICode)
                _OrderStatusCode = value
            End Set
        End Property

        ''' <summary>
        ''' Plain string form of the status, kept apart from OrderStatusCode.
        ''' </summary>
        Public Property OrderStatusCodeString As String Implements IOrderTransactionAnalysis.OrderStatusCodeString
            Get
                Return _OrderStatusCodeString
            End Get
            Set(value As String)
                _OrderStatusCodeString = value
            End Set
        End Property

        Public Property OrderCurrencyCode As String Implements IOrderTransactionAnalysis.OrderCurrencyCode
            Get
                Return _OrderCurrencyCode
            End Get
            Set(value As String)
                _OrderCurrencyCode = value
            End Set
        End Property

        Public Property Batch As String Implements IOrderTransactionAnalysis.Batch
            Get
                Return _Batch
            End Get
            Set(value As String)
                _Batch = value
            End Set
        End Property

        Public Property PONumber As String Implements IOrderTransactionAnalysis.PONumber
            Get
                Return _PONumber
            End Get
            Set(value As String)
                _PONumber = value
            End Set
        End Property

        Public Property BillMasterCustomerId As String Implements IOrderTransactionAnalysis.BillMasterCustomerId
            Get
                Return _BillMasterCustomerId
            End Get
            Set(value As String)
                _BillMasterCustomerId = value
            End Set
        End Property

        Public Property BillSubCustomerId As Integer Implements IOrderTransactionAnalysis.BillSubCustomerId
            Get
                Return _BillSubCustomerId
            End Get
            Set(value As Integer)
                _BillSubCustomerId = value
            End Set
        End Property

        Public Property BillLabelName As String Implements IOrderTransactionAnalysis.BillLabelName
            Get
                Return _BillLabelName
            End Get
            Set(value As String)
                _BillLabelName = value
            End Set
        End Property

        Public Property SubSystem As String Implements IOrderTransactionAnalysis.SubSystem
            Get
                Return _SubSystem
            End Get
            Set(value As String)
                _SubSystem = value
            End Set
        End Property

        ''' <summary>
        ''' Returned exactly as stored; it is not computed from the billed, paid, adjustment or
        ''' writeoff amounts.
        ''' </summary>
        Public Property BaseBalanceAmount As Decimal Implements IOrderTransactionAnalysis.BaseBalanceAmount
            Get
                Return _BaseBalanceAmount
            End Get
            Set(value As Decimal)
                _BaseBalanceAmount = value
            End Set
        End Property

        Public Property BaseBilledAmount As Decimal Implements IOrderTransactionAnalysis.BaseBilledAmount
            Get
                Return _BaseBilledAmount
            End Get
            Set(value As Decimal)
                _BaseBilledAmount = value
            End Set
        End Property

        Public Property BasePaidAmount As Decimal Implements IOrderTransactionAnalysis.BasePaidAmount
            Get
                Return _BasePaidAmount
            End Get
            Set(value As Decimal)
                _BasePaidAmount = value
            End Set
        End Property

        Public Property BaseScheduledAmount As Decimal Implements IOrderTransactionAnalysis.BaseScheduledAmount
            Get
                Return _BaseScheduledAmount
            End Get
            Set(value As Decimal)
                _BaseScheduledAmount = value
            End Set
        End Property

        Public Property BaseRefundAmount As Decimal Implements IOrderTransactionAnalysis.BaseRefundAmount
            Get
                Return _BaseRefundAmount
            End Get
            Set(value As Decimal)
                _BaseRefundAmount = value
            End Set
        End Property

        Public Property BaseTransferAmount As Decimal Implements IOrderTransactionAnalysis.BaseTransferAmount
            Get
                Return _BaseTransferAmount
            End Get
            Set(value As Decimal)
                _BaseTransferAmount = value
            End Set
        End Property

        Public Property BaseAdjustment As Decimal Implements IOrderTransactionAnalysis.BaseAdjustment
            Get
                Return _BaseAdjustment
            End Get
            Set(value As Decimal)
                _BaseAdjustment = value
            End Set
        End Property

        Public Property BaseWriteoff As Decimal Implements IOrderTransactionAnalysis.BaseWriteoff
            Get
                Return _BaseWriteoff
            End Get
            Set(value As Decimal)
                _BaseWriteoff = value
            End Set
        End Property

        Public Property ActualBalanceAmount As Decimal Implements IOrderTransactionAnalysis.ActualBalanceAmount
            Get
                Return _ActualBalanceAmount
            End Get
            Set(value As Decimal)
                _ActualBalanceAmount = value
            End Set
        End Property

        Public Property ActualBilledAmount As Decimal Implements IOrderTransactionAnalysis.ActualBilledAmount
            Get
                Return _ActualBilledAmount
            End Get
            Set(value As Decimal)
                _ActualBilledAmount = value
            End Set
        End Property

        ''' <summary>
        ''' Stored apart from OrderNumber; the lazy ship summary load filters only by order number,
        ''' never by invoice.
        ''' </summary>
        Public Property InvoiceNumber As String Implements IOrderTransactionAnalysis.InvoiceNumber
            Get
                Return _InvoiceNumber
            End Get
            Set(value As String)
                _InvoiceNumber = value
            End Set
        End Property

        Public Property ContractId As Long Implements IOrderTransactionAnalysis.ContractId
            Get
                Return _ContractId
            End Get
            Set(value As Long)
                _ContractId = value
            End Set
        End Property


#Region "Parent Reference Properties"

        ''' <summary>
        ''' Must be set before OrderDetailShipSummaryViewList is first read, because GetCollection
        ''' reads Container.BusinessContext.
        ''' </summary>
        Public Property Container As IOrderTransactionAnalysisList Implements IOrderTransactionAnalysis.Container
            Get
                Return _Container
            End Get
            Set(ByVal value As IOrderTransactionAnalysisList)
                _Container = value
            End Set
        End Property

#End Region

#Region "Private Functions"

        ''' <summary>
        ''' Scopes the collection to the org and org unit of the container's business context, and
        ''' passes the namespace and type name to the global factory that builds it.
        ''' </summary>
        Private Function GetCollection(ByVal [Namespace] As CALNENIX.Enumerations.NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection
            Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
        End Function

        Private Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection
            ' Track by OrgId & OrgUnitId
            Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
        End Function
#End Region

#End Region

    End Class   'OrderTransactionAnalysis

End Namespace
