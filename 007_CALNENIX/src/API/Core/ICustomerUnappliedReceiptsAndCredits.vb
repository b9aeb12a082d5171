' One selectable row of a customer's unapplied receipts and credits. It holds the date, the order
' and line, subsystem and status, description, exchange rate, available amount and ship-to
' customer.
Imports System.ComponentModel

Namespace API.Core
    <Bindable(True)>
    <ListBindable(True)>
    Public Interface ICustomerUnappliedReceiptsAndCredits

#Region " Properties "

        Property Selected As Boolean
        Property OrderOrReceiptDate As Date
        Property OrderNumber As String
        Property OrderLineNumber As Integer
        Property Subsystem As String
        Property LineStatusCode As String
        Property Description As String
        Property ActualXRate As Decimal
        Property AvailableAmount As Decimal

        Property ShipMasterCustomerID As String
        Property ShipSubCustomerID As Integer
        Property ShiptoCustomer As String

        ''' <summary>
        ''' The row stores its own position in a settable RowIndex.
        ''' </summary>
        Property RowIndex As Integer

#End Region

    End Interface
End Namespace
