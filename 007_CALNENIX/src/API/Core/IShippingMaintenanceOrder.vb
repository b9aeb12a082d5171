' Declares one order line in a shipping-maintenance list that UI grids and lists can bind to.
' Identity and product values are read-only to callers and are written through matching Set
' methods. Quantity shipped, tracking number, ship date and ship via can also be set directly as
' properties.
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations

Namespace API.Core
<System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True)> _
Public Interface IShippingMaintenanceOrder

#Region " Public Properties "

    ''' <summary>
    ''' Settable back reference to the IShippingMaintenanceOrders collection that holds this line.
    ''' </summary>
    Property Container() As IShippingMaintenanceOrders

    Property IsSelected() As Boolean

#End Region

#Region " Public Read Only Properties "

    ''' <summary>
    ''' Read-only to callers; SetOrderNumber is the only member of this interface that writes it.
    ''' </summary>
    ReadOnly Property OrderNumber() As String

    ReadOnly Property LineNumber() As Integer

    ReadOnly Property ProductCode() As String

    ReadOnly Property ParentProductCode() As String

    ReadOnly Property ProductDescription() As String

    ReadOnly Property Product() As String

    ReadOnly Property BinLocation() As String

    ReadOnly Property QuantityRequested() As Decimal

    ReadOnly Property QuantityOrdered() As Decimal

    Property QuantityShipped() As Decimal

    Property TrackingNumber() As String

    Property ShipDate() As Date

    Property ShipVia() As ICode

#End Region

#Region " Public Methods "

    Sub SetOrderNumber(ByVal value As String)

    Sub SetLineNumber(ByVal value As Integer)

    Sub SetProductCode(ByVal value As String)

    Sub SetParentProductCode(ByVal value As String)

    Sub SetProductDescription(ByVal value As String)

    Sub SetBinLocation(ByVal value As String)

    Sub SetQuantityRequested(ByVal value As Decimal)

    Sub SetQuantityOrdered(ByVal value As Decimal)

    Sub SetQuantityShipped(ByVal value As Decimal)

    Sub SetTrackingNumber(ByVal value As String)

    Sub SetShipDate(ByVal value As Date)

    ''' <summary>
    ''' Takes a plain string, while the ShipVia property is typed as ICode.
    ''' </summary>
    Sub SetShipVia(ByVal value As String)

    Property AddressStatusCode() As String

#End Region
End Interface
End Namespace
