' Warns that a quantity change on an order line is not allowed, with the reason picked from an
' enumeration value and the product name folded into most messages. The constructor sets a fixed
' warning severity and caption, then leaves the wording to SetMessage. GetKey has no
' reason-specific part, so all reasons on one object share one key string.
Imports Microsoft.VisualBasic
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
<Serializable()> Public Class QuantityChangeInvalidIssue
    Inherits IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal IssueType As CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue, ByVal ProductName As String)
        MyBase.New(BusinessObject)
        Severity = IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Quantity Change Invalid Issue"
        SetMessage(IssueType, ProductName)
    End Sub

    ''' <summary>
    ''' Only the reason value chooses the text. ProductName is ignored by the inventory,
    ''' associate-member, quantity-above-one and product-only cases.
    ''' </summary>
    Private Sub SetMessage(ByVal IssueType As CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue, ByVal ProductName As String)

        ' A value with no Case leaves Message untouched by this class.
        Select Case IssueType
            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.ActiveInventoryOrder
                ' The remedy given is to enter a new order line for the extra quantity rather than
                ' increase this one.
                Message = "Increase of quantity for Active inventory order line restricted. Please enter a new orderline for the addtional quantity"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.AlreadyInvoiced
                Message = ProductName & " is already Invoiced. Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.AlreadyShipped
                Message = ProductName & " is already shipped.  Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.Cancelled
                Message = ProductName & " is Cancelled . Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.CapacityAlreadyFilled
                ' Unlike most cases, this one and the waitlist case speak of extra quantity being
                ' unavailable rather than of the change being blocked.
                Message = "Capacity has already been filled for " & ProductName & ". Additional quantity will not be available."

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.EmailCancelled
                Message = "Cancellation email has been sent for " & ProductName & ". Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.InvoiceHold
                Message = ProductName & " is on Invoice Hold. Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.MoreCapacityOnWaitListOnly
                Message = "Additional quantity are only available on waitlist for " & ProductName & ". Enter a new line for the customer if you wish to waitlist."

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.PackingSlipProcess
                Message = "Packing Slip process for " & ProductName & " has already begun. Quantity for this line cannot be changed."

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.PaymentReceived
                Message = "Payment already recieved for " & ProductName & ". Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.PreShipped
                Message = ProductName & " is Pre-Shipped.  Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.Returned
                Message = ProductName & " has been Returned. Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.QuantityAvailableLessThanRequested
                ' Example: product P yields "Quantity requested for P is greater than the quantity
                ' available for sale. Quantity cannot be changed".
                Message = "Quantity requested for " & ProductName & " is greater than the quantity available for sale. Quantity cannot be changed"

            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.AssociateMembers
                Message = "Quantity cannot be changed when Associate members are linked to the order line you are trying to change."
            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.IncrezedQuantity
                ' This limit is fixed at one, whatever the product.
                Message = "Quantity cannot be greater than one."
            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.SomeComponentsAlreadyShipped
                ' Same wording pattern as the other cases, built with String.Format instead of
                ' concatenation.
                Message = String.Format("One or more Components of {0} is already shipped. Quantity cannot be changed", ProductName)
            Case CALNENIX.Enumerations.OrderInfo.InvalidQuantityChangeIssue.ProductOnlyLine
                Message = "Pricing method of Component line is Product Only. Quantity cannot be changed"
        End Select

    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Example: "<guid>:<type full name>:" for every reason, so AlreadyShipped and Cancelled
        ' give the same key.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuantityChangeInvalidIssue).FullName)
    End Function

End Class
End Namespace
