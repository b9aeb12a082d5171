' Asks whether to go on when a bill, master ship or detail ship customer on a new order has a bad
' address. The constructor only stores the customer type, name and order line. Severity, message
' and the Yes/No responses are set up only when IsNewOrder is set to True, so callers must set it
' after construction. The attributes describe the same two options and texts as metadata.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Namespace OrderInfo

<ValidationIssueOption(StandardResponseEnum.No, "Do not place an order for this customer.")> _
<ValidationIssue(Name:="InvalidCustomerAddressIssueForNewOrder", _
    Caption:="Invalid Customer Address", _
    Message:="When customer creates a new order with bad address. Do you want to proceed?", Subsystem:="ORD,CUS")> _
<ValidationIssueOption(StandardResponseEnum.Yes, "Continue placing an order for this customer.")> _
<Serializable()> Public Class InvalidCustomerAddressIssueForNewOrder
    Inherits IssueBase

    Private oResponse As IssueResponse

    Sub New(ByVal BusinessObject As IBusinessObject, ByVal CurrentCustomerName As String, ByVal CurrentCustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer, OrderLineNo As Integer)
        MyBase.New(BusinessObject, CurrentCustomerType)
        Caption = "Invalid Customer Address"
        Me.CustomerType = CurrentCustomerType
        Me.CustomerName = CurrentCustomerName
        _OrderLineNo = OrderLineNo
        ' Reference holds the order line number, and both responses created later carry it too.
        Me.Reference = _OrderLineNo
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer) As String
        ' CStr on the enum gives its numeric value, so the key ends in a number rather than the
        ' enum name.
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCustomerAddressIssueForNewOrder).FullName, CStr(CustomerType))
    End Function

    Private _CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer
    Private _strCustomerType As String
    Public Property CustomerType() As CALNENIX.Enumerations.OrderInfo.OrderCustomer
        Get
            Return _CustomerType
        End Get
        Set(value As CALNENIX.Enumerations.OrderInfo.OrderCustomer)
            _CustomerType = value
            ' Maps the type to the label that starts the message; any other value leaves the
            ' previous label, which is initially Nothing.
            Select Case CustomerType
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.BillTo
                    _strCustomerType = "Bill"
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.MasterShipTo
                    _strCustomerType = "Master Ship"
                Case CALNENIX.Enumerations.OrderInfo.OrderCustomer.DetailShipTo
                    _strCustomerType = "Detail Ship"
            End Select
        End Set
    End Property

    Public Property CustomerName As String
    Private _OrderLineNo As Integer
    Private _IsNewOrder As Boolean

    Public Property IsNewOrder As Boolean
        Get
            Return _IsNewOrder
        End Get
        Set(value As Boolean)
            _IsNewOrder = value
            ' Setting False changes nothing, leaving the issue without severity, message or
            ' responses from this class.
            If _IsNewOrder Then
                Severity = IssueSeverityEnum.Error
                ResponseRequired = True
                Message = _strCustomerType & " Customer: " & CustomerName & " has a bad address. What do you want to do?"
                ' Yes is added first and made the default, then No; oResponse is just reused for
                ' each.
                oResponse = New IssueResponse(StandardResponseEnum.Yes, _OrderLineNo, "Continue placing an order for this customer.")
                Responses.Add(oResponse)
                Responses.DefaultResponse = oResponse
                oResponse = New IssueResponse(StandardResponseEnum.No, _OrderLineNo, "Do not place an order for this customer.")
                Responses.Add(oResponse)
            End If
        End Set
    End Property
End Class
End Namespace
