Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

Namespace API.Core
''' <summary>
''' Binding metadata only; it carries no behavior of its own.
''' </summary>
<Bindable(True), ListBindable(True)>
Public Interface IOrderTransferSubProduct

    Property Container() As IOrderTransferSubProducts

    ''' <summary>
    ''' Sub-product ids are Long, matching TransferToProductID on IOrderTransfer.
    ''' </summary>
    Property SubProductID() As Long

    Property SubProductName() As String

    Property SubProductCode() As String

    Property ParentProductCode() As String

    ''' <summary>
    ''' Set when user selects a item to transfer in the tree grid, allows management
    ''' of transfer to available product by on order by order basis.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TransferToNewOrder() As Boolean

    ''' <summary>
    ''' When transfer to the order is actually to a new order and order line, that order line number
    ''' is stored here.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TransferredToNewOrder() As Boolean

    ''' <summary>
    ''' When a new order line is created during the transfer process, the order line number it was
    ''' assigned is stored here. This information can then be used to locate the recor after the
    ''' new (transfer to) order has been written.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property TransferredFromOrderLineNumber() As Integer

    ''' <summary>
    ''' IsPriceUpdateRequired is read-write here, unlike the Function of the same name on
    ''' IOrderTransfer. UpdatedNewLinePrice pairs with it per sub-product.
    ''' </summary>
    Property UpdatedNewLinePrice() As Decimal

    Property IsPriceUpdateRequired() As Boolean


End Interface
End Namespace
