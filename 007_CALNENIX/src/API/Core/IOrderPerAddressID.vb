' One order line tied to a customer address. It holds the order and line, customer IDs, address
' ID, ship-to name, product, date and status. Flags mark master ship-to, master bill-to and line
' ship-to, and a selection flag and its IOrdersPerAddressID container go with them.
Imports System.ComponentModel


Namespace API.Core

    <ListBindable(True)> _
    <Bindable(True)> _
    Public Interface IOrderPerAddressID
#Region " Properties "

        Property OrderNumber() As String
        Property MasterCustomerID() As String
        Property ShipToName() As String
        Property SubCustomerID() As Integer
        Property CusAddressID() As Long

        Property OrderLineNumber() As Integer
        Property Subsystem() As String

        Property IsMasterShipTo() As Boolean
        Property IsMasterBillTo() As Boolean
        Property IsLineShipTo() As Boolean
        Property ProductName() As String
        Property OrderDate() As Date
        Property OrderStatus() As String

        Property Selected As Boolean

        Property Container() As IOrdersPerAddressID
#End Region
    End Interface


End Namespace
