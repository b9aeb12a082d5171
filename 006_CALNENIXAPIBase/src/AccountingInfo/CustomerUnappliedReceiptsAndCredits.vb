' One row of a customer's unapplied receipts or credits, exposed as plain properties through the
' ICustomerUnappliedReceiptsAndCredits interface, with no logic of its own. The Serializable
' attribute allows instances to be serialized. The component-model attributes mark the class as
' bindable and usable in list binding.
Namespace AccountingInfo
<Serializable()>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.ToolboxItem(False)>
<System.ComponentModel.Bindable(True)>
Public Class CustomerUnappliedReceiptsAndCredits

    Implements CALNENIX.API.Core.ICustomerUnappliedReceiptsAndCredits

    ''' <summary>
    ''' Every member is an auto-implemented property without validation. Until assigned, strings are
    ''' Nothing, numbers are zero, Selected is False and OrderOrReceiptDate holds the default Date
    ''' value.
    ''' </summary>
    Public Property Selected As Boolean Implements Core.ICustomerUnappliedReceiptsAndCredits.Selected
    Public Property AvailableAmount As Decimal Implements Core.ICustomerUnappliedReceiptsAndCredits.AvailableAmount
    Public Property LineStatusCode As String Implements Core.ICustomerUnappliedReceiptsAndCredits.LineStatusCode
    Public Property Description As String Implements Core.ICustomerUnappliedReceiptsAndCredits.Description
    Public Property OrderLineNumber As Integer Implements Core.ICustomerUnappliedReceiptsAndCredits.OrderLineNumber
    Public Property ActualXRate As Decimal Implements Core.ICustomerUnappliedReceiptsAndCredits.ActualXRate
    Public Property OrderOrReceiptDate As Date Implements Core.ICustomerUnappliedReceiptsAndCredits.OrderOrReceiptDate
    Public Property OrderNumber As String Implements Core.ICustomerUnappliedReceiptsAndCredits.OrderNumber
    Public Property ShipMasterCustomerID As String Implements Core.ICustomerUnappliedReceiptsAndCredits.ShipMasterCustomerID
    Public Property ShipSubCustomerID As Integer Implements Core.ICustomerUnappliedReceiptsAndCredits.ShipSubCustomerID

    Public Property Subsystem As String Implements Core.ICustomerUnappliedReceiptsAndCredits.Subsystem

    Public Property ShiptoCustomer As String Implements Core.ICustomerUnappliedReceiptsAndCredits.ShiptoCustomer

    Public Property RowIndex As Integer Implements Core.ICustomerUnappliedReceiptsAndCredits.RowIndex
End Class


End Namespace
