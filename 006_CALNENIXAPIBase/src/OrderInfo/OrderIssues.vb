Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.Enumerations.OrderInfo
Imports System.Environment
Imports CALNENIX.API.Core

Namespace OrderInfo

	<Serializable(), ValidationIssue(Name:="InvalidCustomerAddressIssue",
	Caption:="Invalid Customer Address Issue For New Order",
	Message:="When customer updates an exisitng order with bad address. How do you want to proceed?",
	Subsystem:="ORD,CUS"
	),
    ValidationIssueOption(StandardResponseEnum.AddressProgateChange, "Use this address and propogate to matching detail lines."),
    ValidationIssueOption(StandardResponseEnum.AddressChangeAfterDelete, "Do not use this address. I will change to a valid address.")
    >
	Public Class InvalidCustomerAddressIssue : Inherits IssueBase


		Private oResponse As IssueResponse
		Private _IsBadAddress As Boolean
        Private _IsAddressNotFound As Boolean
        Private _IsNewOrder As Boolean
		Private _AddressNotFound As Boolean

		Private _CustomerName As String
		Private _CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer
        Private _ChangedAddressId As Int64
        Private _PreviousAddressId As Int64
        Private _PreviousAddressType As String
        Private _ChangedAddressType As String
        Private _strCustomerType As String
        Private _OrderLineNo As Integer
        Private _AddressNotFoundForTypeCode As Boolean

        Public Property AddressNotFoundForTypeCode() As Boolean
            Get
                Return _AddressNotFoundForTypeCode
            End Get
            Set(value As Boolean)
                _AddressNotFoundForTypeCode = value
                If _IsAddressNotFound And _AddressNotFoundForTypeCode Then
                    Severity = IssueSeverityEnum.Warning
                    ResponseRequired = False
                    Message = "Address not available for " & _strCustomerType & " customer: " & CustomerName & " AddressTypeCode: " & _ChangedAddressType & " Order cannot be created without an address."
                End If
            End Set
        End Property

        Public Sub New(BusinessObject As IBusinessObject, CurrentCustomerName As String, CurrentCustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer, OrderLineNo As Integer)
            MyBase.New(BusinessObject, CurrentCustomerType)
            MyBase.Caption = "Invalid Customer Address"
            Me.CustomerType = CurrentCustomerType
            Me.CustomerName = CurrentCustomerName
            _OrderLineNo = OrderLineNo
            Me.Reference = _OrderLineNo
        End Sub

		Public Shared Function GetKey(BusinessObject As IBusinessObject, CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer) As String
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCustomerAddressIssue).FullName, CStr(CustomerType))
		End Function

		Public Property CustomerType() As CALNENIX.Enumerations.OrderInfo.OrderCustomer
			Get
				Return _CustomerType
			End Get
			Set(ByVal value As CALNENIX.Enumerations.OrderInfo.OrderCustomer)
				_CustomerType = value
                Select Case CustomerType
                    Case 1
                        _strCustomerType = "Bill"
                    Case 0
                        _strCustomerType = "Master Ship"
                    Case 2
                        _strCustomerType = "Detail Ship"
                End Select
            End Set
		End Property

        Public Property ChangedAddressType() As String
            Get
                Return _ChangedAddressType
            End Get
            Set(ByVal value As String)
                _ChangedAddressType = value
            End Set
        End Property

        Public Property PreviousAddressType() As String
            Get
                Return _PreviousAddressType
            End Get
            Set(ByVal value As String)
                _PreviousAddressType = value
            End Set
        End Property

        Public Property CustomerName() As String
			Get
				Return _CustomerName
			End Get
			Set(ByVal value As String)
				_CustomerName = value
			End Set
        End Property

        Public Property ChangedAddressId() As Int64
            Get
                Return _ChangedAddressId
            End Get
            Set(ByVal value As Int64)
                _ChangedAddressId = value
            End Set
        End Property

        Public Property PreviousAddressId() As Int64
            Get
                Return _PreviousAddressId
            End Get
            Set(ByVal value As Int64)
                _PreviousAddressId = value
            End Set
        End Property

        Public Property IsAddressNotFound() As Boolean
            Get
                Return _IsAddressNotFound
            End Get
            Set(ByVal value As Boolean)
                _IsAddressNotFound = value
                If _IsAddressNotFound Then
                    Severity = IssueSeverityEnum.Warning
                    ResponseRequired = False
                    Message = "Address not available for " & _strCustomerType & " customer: " & CustomerName & " Order cannot be created without an address."
                End If
            End Set
        End Property

        Public Property IsBadAddress() As Boolean
            Get
                Return _IsBadAddress
            End Get
            Set(ByVal value As Boolean)
                _IsBadAddress = value
                If _IsBadAddress Then
                    If CustomerType = 4 Then
                        Severity = IssueSeverityEnum.Warning
                    Else
                        Severity = IssueSeverityEnum.Confirmation
                    End If
                    ResponseRequired = True

                    Message = _strCustomerType & " Customer: " & CustomerName & " has a bad address. What do you want to do?"
                    oResponse = New IssueResponse(StandardResponseEnum.AddressProgateChange, _OrderLineNo, "Use this address and propogate to matching detail lines.")
                    Me.Responses.Add(oResponse)
                    Me.Responses.DefaultResponse = oResponse
                    oResponse = New IssueResponse(StandardResponseEnum.AddressChangeAfterDelete, _OrderLineNo, "Do not use this address. I will change to a valid address.")
                    Me.Responses.Add(oResponse)
                End If
            End Set
        End Property

    End Class

	<Serializable()>
	Public Class CustomerNotActiveIssue : Inherits IssueBase
		Private _CustomerName As String
        Public Sub New(BusinessObject As IBusinessObject, CustName As String, CustomerType As Enumerations.OrderInfo.OrderCustomer)
            MyBase.New(BusinessObject, CustomerType)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Customer Not Active Issue"
            Message = "Customer status is not active. Orders cannot be created for " & CustName
            CustomerName = CustName
        End Sub

		Public Shared Function GetKey(BusinessObject As IBusinessObject, CustomerType As Enumerations.OrderInfo.OrderCustomer) As String
			Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CustomerNotActiveIssue).FullName, CStr(CustomerType))
		End Function
		Public Property CustomerName() As String
			Get
				Return _CustomerName
			End Get
			Set(ByVal value As String)
				_CustomerName = value
				Message = "Status for Customer " & CustomerName & " is not active therefore order cannot be created"
			End Set
		End Property
	End Class

    <Serializable()> _
    Public Class OrderLinesNotEnteredIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Order Detail(s) not entered Issue"
            Message = "Please check your order as one of your products is not eligible to be purchased."
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderLinesNotEnteredIssue).FullName)
        End Function

    End Class

    <Serializable()>
    Public Class RegistrationExistsForCustomerIssue : Inherits IssueBase
		Private oResponse As IssueResponse

        Public Sub New(BusinessObject As IBusinessObject, Product As String, CustomerName As String, OrderLineNumber As Integer)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Confirmation
            ResponseRequired = True
            Caption = "Multiple Registration Issue"
            Message = String.Format("'{1}' has already registered for the '{0}'. If you do not remove the product, the result will be the creation of a duplicate order for it. {2}What do you want to do?", Product, CustomerName, Environment.NewLine)
            oResponse = New IssueResponse(StandardResponseEnum.LineContinue, OrderLineNumber, "Continue")
            Me.Responses.Add(oResponse)
            Me.Responses.DefaultResponse = oResponse
            oResponse = New IssueResponse(StandardResponseEnum.LineRemove, OrderLineNumber, "Remove (The product will be removed from the order)")
            Me.Responses.Add(oResponse)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RegistrationExistsForCustomerIssue).FullName)
        End Function

    End Class

    <Serializable()>
    Public Class DuplicateMembershipInOrderIssue : Inherits IssueBase
		Private oResponse As IssueResponse

        Public Sub New(BusinessObject As IBusinessObject, Product As String, CustomerName As String, OrderLineNumber As Integer)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Confirmation
            ResponseRequired = True
            Caption = "Duplicate Membership Product Issue"
            Message = CustomerName & " has duplicate membership of " & Product & " in this order. If you choose to remove Northwind will automatically remove the line on Save. What do you want to do?"
            oResponse = New IssueResponse(StandardResponseEnum.LineContinue, OrderLineNumber, "Retain duplicate membership product.")
            Me.Responses.Add(oResponse)
            Me.Responses.DefaultResponse = oResponse
            oResponse = New IssueResponse(StandardResponseEnum.LineRemove, OrderLineNumber, "Remove duplicate membership product.")
            Me.Responses.Add(oResponse)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateMembershipInOrderIssue).FullName)
        End Function

    End Class

    <Serializable()> _
    Public Class PointOfSaleBatchNotOpenIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, PosBatchName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid batch issue "
            Message = "This order belongs to a point of sale batch, in order to continue, please open the appropriate Point of Sale Batch: " & PosBatchName
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PointOfSaleBatchNotOpenIssue).FullName)
        End Function

	End Class

    <Serializable()> _
    Public Class InvalidParameterIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, ParameterName As String, FunctionName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Parameter Issue"
            Message = "The parmeter " & ParameterName & " to the function " & FunctionName & " is invalid."
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing Then
                Return ":" & GetType(InvalidParameterIssue).FullName & ":"
            End If
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidParameterIssue).FullName)
        End Function

    End Class

    <Serializable()>
    Public Class ComponentsMissingIssue : Inherits IssueBase
        Private _PackageName As String
        Public Sub New(BusinessObject As IBusinessObject, CurrentPackageName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Components Missing Issue"
            Me.PackageName = CurrentPackageName
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ComponentsMissingIssue).FullName)
        End Function

        Public Property PackageName() As String
            Get
                Return _PackageName
            End Get
            Set(ByVal value As String)
                _PackageName = value
                Message = "Order cannot be created for the package " & PackageName & ". No valid components available."
            End Set
        End Property

    End Class

    <Serializable()> _
    Public Class MasterCustomerChangeIssue : Inherits IssueBase
        Private _ProductName As String
        Private oResponse As IssueResponse
        Private _PreviousCustomer As String
        Private _PreviousSubCustomer As Integer
        Private _PreviousAddressId As Integer
        Private _PreviousAddressTypeCode As String

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Confirmation
            ResponseRequired = True
            Caption = "Master ship customer change issue"
            Message = "Ship customer at the master level has been changed. This may impact the order amount . What do you want to do?)"
            oResponse = New IssueResponse(StandardResponseEnum.CustomerChangeAndPropogate, Nothing, "Change customer and  propogate changes to detail lines for matching ship customer.")
            Me.Responses.Add(oResponse)
            Me.Responses.DefaultResponse = oResponse
            oResponse = New IssueResponse(StandardResponseEnum.Cancel, Nothing, "Cancel customer change and revert back to the previous customer")
            Me.Responses.Add(oResponse)
        End Sub
        Public Property PreviousCustomer() As String
            Get
                Return _PreviousCustomer
            End Get
            Set(ByVal Value As String)
                _PreviousCustomer = Value
            End Set
        End Property
        Public Property PreviousSubCustomer() As Integer
            Get
                Return _PreviousSubCustomer
            End Get
            Set(ByVal Value As Integer)
                _PreviousSubCustomer = Value
            End Set
        End Property
        Public Property PreviousAddressId() As Integer
            Get
                Return _PreviousAddressId
            End Get
            Set(ByVal Value As Integer)
                _PreviousAddressId = Value
            End Set
        End Property
        Public Property PreviousAddressTypeCode() As String
            Get
                Return _PreviousAddressTypeCode
            End Get
            Set(ByVal Value As String)
                _PreviousAddressTypeCode = Value
            End Set
        End Property
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MasterCustomerChangeIssue).FullName)
        End Function
    End Class

    <Serializable,
    ValidationIssueOption(StandardResponseEnum.Cancel, "Cancel customer change and revert back to the previous customer."),
    ValidationIssueOption(StandardResponseEnum.CustomerChangeNoRecalculation, "Change customer and do not recalculate the order amount."),
    ValidationIssueOption(StandardResponseEnum.CustomerChange, "Change customer and recalculate the order amount."),
    ValidationIssue(Name:="MasterBillCustomerChangeIssue",
    Caption:="Master bill customer change issue",
    Message:="Bill customer has been changed. This may impact the order amount.  Also, auto payment information, such as credit card or direct-debit information, will be cleared from this order, along with Auto Pay Method, if that has been entered for the previous bill customer. These details will need to be updated for the new bill customer, if applicable. What do you want to do?",
    Subsystem:="ORD")>
    Public Class MasterBillCustomerChangeIssue : Inherits IssueBase
        Private oResponse As IssueResponse
        Private _PreviousCustomer As String
        Private _PreviousSubCustomer As Integer
        Private _PreviousAddressId As Integer

        Public Property PreviousCustomer() As String
            Get
                Return _PreviousCustomer
            End Get
            Set(ByVal Value As String)
                _PreviousCustomer = Value
            End Set
        End Property

        Public Property PreviousSubCustomer() As Integer
            Get
                Return _PreviousSubCustomer
            End Get
            Set(ByVal Value As Integer)
                _PreviousSubCustomer = Value
            End Set
        End Property

        Public Property PreviousAddressId() As Integer
            Get
                Return _PreviousAddressId
            End Get
            Set(ByVal Value As Integer)
                _PreviousAddressId = Value
            End Set
        End Property

        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Confirmation
            ResponseRequired = True
            Caption = "Master bill customer change issue"
            Message = "Bill customer has been changed. This may impact the order amount.  Also, auto payment information, such as credit card or direct-debit information, will be cleared from this order, along with Auto Pay Method, if that has been entered for the previous bill customer. These details will need to be updated for the new bill customer, if applicable. What do you want to do?"
            oResponse = New IssueResponse(StandardResponseEnum.CustomerChange, Nothing, "Change customer and recalculate the order amount.")
            Me.Responses.Add(oResponse)
            Me.Responses.DefaultResponse = oResponse
            oResponse = New IssueResponse(StandardResponseEnum.CustomerChangeNoRecalculation, Nothing, "Change customer and do not recalculate the order amount.")
            Me.Responses.Add(oResponse)
            oResponse = New IssueResponse(StandardResponseEnum.Cancel, Nothing, "Cancel customer change and revert back to the previous customer.")
            Me.Responses.Add(oResponse)
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MasterBillCustomerChangeIssue).FullName)
        End Function

    End Class

    <Serializable()> _
    Public Class InvalidPaymentScheduleIssue : Inherits IssueBase
        Private _ProductName As String
        Private _OrderLineNumber As String

        Public Sub New(BusinessObject As IBusinessObject, ProductNameForLine As String, OrderLineNumber As Integer)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False

            Caption = "Invalid Payment Schedule Issue"
            Me.ProductName = ProductNameForLine
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPaymentScheduleIssue).FullName)
        End Function

        Public Property ProductName() As String
            Get
                Return _ProductName
            End Get
            Set(ByVal value As String)
                _ProductName = value
                Message = "Payment schedule total does not sum up to base total amount for " & ProductName & ". Please correct the payment schedule and then save the order."
            End Set
        End Property

    End Class

    <Serializable()> _
    Public Class InvalidCustomerIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer)
            MyBase.New(BusinessObject, CustomerType)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Invalid Customer Issue"
            Dim stCustomer As String
            If CustomerType = Enumerations.OrderInfo.OrderCustomer.Serviced Then
                stCustomer = "Detail Ship Customer"
            ElseIf CustomerType = Enumerations.OrderInfo.OrderCustomer.Master Then
                stCustomer = "Master Ship Customer"
            ElseIf CustomerType = Enumerations.OrderInfo.OrderCustomer.BillTo Then
                stCustomer = "Bill Customer"
            ElseIf CustomerType = Enumerations.OrderInfo.OrderCustomer.Agency Then
                stCustomer = "Agency Customer"
            Else
                stCustomer = "Customer"
            End If
            Message = "This " & stCustomer & " does not exists in the database."
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject, CustomerType As Enumerations.OrderInfo.OrderCustomer) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName, CStr(CustomerType))
        End Function

    End Class

    <Serializable()> _
    Public Class InvalidCustomerForContractIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, CustomerType As CALNENIX.Enumerations.OrderInfo.OrderCustomer)
            MyBase.New(BusinessObject, CustomerType)
            Severity = IssueSeverityEnum.Information
            ResponseRequired = False

            Caption = "Invalid Customer for Contract Issue"
            Dim stCustomer As String
            If CustomerType = Enumerations.OrderInfo.OrderCustomer.Master Then
                stCustomer = "Advertiser"
            ElseIf CustomerType = Enumerations.OrderInfo.OrderCustomer.BillTo Then
                stCustomer = "Bill Customer"
            ElseIf CustomerType = Enumerations.OrderInfo.OrderCustomer.Agency Then
                stCustomer = "Agency"
            Else
                stCustomer = "Customer"
            End If
            Message = "This " & stCustomer & " is invalid. The " & stCustomer & " must be the same " & stCustomer & " on the contract"
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject, CustomerType As Enumerations.OrderInfo.OrderCustomer) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidCustomerForContractIssue).FullName, CStr(CustomerType))
        End Function

    End Class

    <Serializable()> _
    Public Class InvalidEndDateIssue : Inherits IssueBase

        Public Sub New(BusinessObject As IBusinessObject, strBeginDate As String, strEndDate As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False

            Caption = "Invalid End Date Issue"
            Message = "End Date (" & strEndDate & ") must be greater than Begin Date (" & strBeginDate & ")"
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidEndDateIssue).FullName)
        End Function

    End Class

    <Serializable()> _
    Public Class CustomerCannotPlaceOrderIssue : Inherits IssueBase
        Private _IsShipCustomer As Boolean
        Private _OrderLineNumber As Integer
        Private _CanPlaceOrder As Boolean
        Private _CreditStatusWarn As Boolean
        Private _CreditStatusReject As Boolean
        Private _CustomerDoesNotExists As Boolean
        Private _CustomerType As Enumerations.OrderInfo.OrderCustomer
        Private _CustomerName As String

        Public Sub New(BusinessObject As IBusinessObject, CustomerLabelName As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "Customer cannot place order issue"
            Me.CustomerName = CustomerLabelName
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerCannotPlaceOrderIssue).FullName)
        End Function

        Public Property CustomerName() As String
            Get
                Return _CustomerName
            End Get
            Set(ByVal value As String)
                _CustomerName = value
                Message = CustomerName & " is not allowed to place order."
            End Set
        End Property
	End Class

	<Serializable()>
	Public Class CustomerCreditIssue : Inherits IssueBase
        Private _IsWarn As Boolean
        Private _IsStop As Boolean
        Private _CustomerLimit As Decimal
        Private _CustomerName As String
        Public Sub New(BusinessObject As IBusinessObject, CustomerLabelName As String)
            MyBase.New(BusinessObject)
            ResponseRequired = False
            Caption = "Customer Credit Issue"
            _CustomerName = CustomerLabelName
        End Sub

        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerCreditIssue).FullName)
        End Function

        Public Property CustomerLimit() As Decimal
            Get
                Return _CustomerLimit
            End Get
            Set(ByVal value As Decimal)
                _CustomerLimit = value
            End Set
        End Property

        Public Property IsWarn() As Boolean
            Get
                Return _IsWarn
            End Get
            Set(ByVal value As Boolean)
                _IsWarn = value
                If _IsWarn Then
                    Severity = CType(2, IssueSeverityEnum)
                    Message = "The selected bill customer " & _CustomerName & " has a credit limit of " & CustomerLimit & ". If the order value placed by this customer exceeds the credit limit. Northwind will create this order as Proforma and can only be activated on payment."
                End If
            End Set
        End Property

        Public Property IsStop() As Boolean
            Get
                Return _IsStop
            End Get
            Set(ByVal value As Boolean)
                _IsStop = value
				If _IsStop Then
					Severity = IssueSeverityEnum.Warning
                    Message = "The selected  bill customer " & _CustomerName & " has a credit status of 'STOP', therefore it is not possible to create order at this  time for this customer."
                End If
            End Set
        End Property

    End Class
    <Serializable()>
    Public Class CreditTermsInvalidIssue : Inherits IssueBase
        Private _IsDefaultCreditTermDefined As Boolean = True
        Private _IsCreditTermPeriodDefined As Boolean = True
        Private _CreditTermName As String
        Public Sub New(BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            ResponseRequired = False

            Caption = "Credit Terms Invalid Issue"
        End Sub
        Public Sub New(BusinessObject As IBusinessObject, CreditTermName As String)
            Me.New(BusinessObject)
            Me._CreditTermName = CreditTermName
        End Sub
        Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject IsNot Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditTermsInvalidIssue).FullName)
            End If
            Return String.Empty
        End Function
        Public Property IsDefaultCreditTermDefined() As Boolean
            Get
                Return _IsDefaultCreditTermDefined
            End Get
            Set(ByVal value As Boolean)
                _IsDefaultCreditTermDefined = value

                If _IsDefaultCreditTermDefined = False Then
                    Severity = IssueSeverityEnum.Warning
                    Message = "Default Credit term not set up for the organization. Unable to generate due date for the order."

                End If

            End Set
        End Property
        Public Property CreditTermName() As String
            Get
                Return _CreditTermName
            End Get
            Set(ByVal value As String)
                _CreditTermName = value
            End Set
        End Property

        Public Property IsCreditTermPeriodDefined() As Boolean
            Get
                Return _IsCreditTermPeriodDefined
            End Get
            Set(ByVal value As Boolean)
                _IsCreditTermPeriodDefined = value

                If _IsCreditTermPeriodDefined = False Then
                    Severity = IssueSeverityEnum.Warning

                    Message = "Credit term period not defined for " & Me.CreditTermName & ". Unable to generate due date for the order."

                End If

            End Set
        End Property


    End Class
End Namespace
