' One discount on an order line or on the whole order. It holds the ID, description, percentage
' and amount, flags for order level, manual override and qualification, and the line and order
' quantities. A QuantityFrom to QuantityTo range goes with them.
#Region " Imports "

Imports System.ComponentModel


#End Region

Namespace API.Core

    <System.ComponentModel.Bindable(True)> _
   <System.ComponentModel.ListBindable(True)> _
    Public Interface IDiscount

        Property LineNumber() As Integer
        Property DiscountID() As String
        Property DiscountDescription() As String
        Property DiscountPercentage() As Decimal
        Property DiscountAmount() As Decimal
        Property IsOrderLevelDiscount() As Boolean
        Property IsManualOverride() As Boolean
        Property LineQuantity() As Integer
        Property IsQualified() As Boolean
        Property OrderQuantity() As Integer
        Property QuantityFrom() As Integer
        Property QuantityTo() As Integer

    End Interface

End Namespace
