' Declares the bindable, disposable collection of shipping-maintenance order lines, together with
' the filter values that select them: warehouse, order type, order number, dates, customers,
' product and fulfil status. Fill comes in a parameterless form and in a form that takes the
' warehouse id and order type directly. Item returns lines by index, and ValidationIssues exposes
' an IIssuesCollection. The pick-list, packing-slip, label and invoice functions each return a
' string array, and MarkAsShipped and MarkAsBackOrder return a Boolean.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace API.Core
<System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True)> _
Public Interface IShippingMaintenanceOrders
    Inherits ICollection, IDisposable

#Region " Public Properties "

    Property ProductWarehouse() As IBusinessObject

    Property WarehouseId() As String

    Property OrderType() As ShippingMaintenanceOrderType

    Property OrderNumber() As String

    Property OrderDate() As Date

    Property ShipDate() As Date

    Property ShipVia() As String

    Property ShipMasterCustomerId() As String

    Property ShipSubCustomerId() As String

    Property ProcessId() As Integer

    Property ProductCode() As String

    Property ParentProductCode() As String

    Property FulfillStatus() As String

    Property ItemShipmentStatus() As ShippingMaintenanceItemShipmentStatus

#End Region

#Region " Public Read Only Properties "

    ''' <summary>
    ''' Exposes a DataSet directly, beside the typed items returned by Item.
    ''' </summary>
    ReadOnly Property SourceDataset() As DataSet

#End Region

#Region " Public Methods "

    Function Add(ByVal ShippingMaintenanceOrder As IShippingMaintenanceOrder) As Integer

    Function AddNew() As IShippingMaintenanceOrder

    Function CreateNew() As IShippingMaintenanceOrder

    Sub Fill()

    ''' <summary>
    ''' Takes the warehouse and order type as arguments, the same two values that WarehouseId and
    ''' OrderType also hold.
    ''' </summary>
    Sub Fill(ByVal WarehouseId As String, ByVal OrderType As ShippingMaintenanceOrderType)

    Sub Reset()

    Default ReadOnly Property Item(ByVal Index As Integer) As IShippingMaintenanceOrder

    ReadOnly Property ValidationIssues() As IIssuesCollection

    Function GeneratePickList() As String()

    Function GeneratePackingSlip() As String()

    Function PrintLabel() As String()

    ''' <summary>
    ''' Each of the four invoice functions takes a flag for whether bad-address orders exist,
    ''' alongside the OrderWithABadAddressIsSelected property below.
    ''' </summary>
    Function PrintInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String()

    Function MarkAsBackOrder() As Boolean

    Function ReGeneratePackingSlip() As String()

    Function GenerateInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String()

    Function GenerateInvoiceAndMarkAsShipped(ByVal boolBadAddressOrdersExist As Boolean) As String()

    Function RegeneratePickList() As String()

    Function ReprintInvoice(ByVal boolBadAddressOrdersExist As Boolean) As String()

    Function MarkAsShipped() As Boolean

#End Region

    '********************************************************************************
    '** 
    '** BusinessContext %CATEGORY% - Returns the Business Context if any associated 
    '**                              with this interface.
    '** 
    '********************************************************************************
    ReadOnly Property BusinessContext() As BusinessContext

#Region " New 4.2 "

    ReadOnly Property OrderWithABadAddressIsSelected() As Boolean

    ReadOnly Property AtLeastOneOrderIsSelectedForProcessing() As Boolean

#End Region
End Interface
End Namespace
