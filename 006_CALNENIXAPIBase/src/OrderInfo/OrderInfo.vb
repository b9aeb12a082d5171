' Defines validation issue types for order processing; each subclasses IssueBase and fills in
' severity, caption, message and, for some, a set of Yes/No responses the user must choose from.
' The auto adjust, cancellation fee and order transfer issues are built by the caller and then
' configured by setting a flag property or calling a method, each of which overwrites the current
' severity and message, so the last setting applied is what the issue shows. The remaining types
' expose a shared Assert that adds the issue to a business object's ValidationIssues when a
' condition holds and removes any entry under its key when it does not. GetKey joins the object's
' Guid and the issue type's full name, so the key for a given type and object is the same on every
' call.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Shared

Namespace OrderInfo

#Region "Validation Issue - Auto Adjust"
    ''' <summary>
    ''' Carries the result of an auto adjust check: each flag records whether a line on one side
    ''' exists, and clearing either flag turns the issue into a blocking error.
    ''' </summary>
    <Serializable()> Public Class AutoAdjustIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Written directly by the matching setters below, so the getters always return the last
        ''' value assigned.
        ''' </summary>
        Private _DoesLineWithCreditExist As Boolean
        Private _DoesLineWithDebitExist As Boolean

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueDescr As String)
            MyBase.New(BusinessObject, IssueDescr)
            Me.Caption = "Auto Adjust Issue"
        End Sub

        ''' <summary>
        ''' True means an overpaid line was found; the value is stored first, then used to decide
        ''' whether to turn the issue into an error.
        ''' </summary>
        Public Property DoesLineWithCreditExist As Boolean
            Get
                Return _DoesLineWithCreditExist
            End Get
            Set(value As Boolean)
                _DoesLineWithCreditExist = value
                ' Only False changes the issue; setting True stores the flag but leaves the
                ' severity and message from any earlier assignment in place.
                If value = False Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "At least one overpaid line is required."

                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as the credit flag but for underpaid lines.
        ''' </summary>
        Public Property DoesLineWithDebitExist As Boolean
            Get
                Return _DoesLineWithDebitExist
            End Get
            Set(value As Boolean)
                _DoesLineWithDebitExist = value
                ' If both flags are set to False, the message written last is the one shown, since
                ' each assignment replaces Message.
                If value = False Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "At least one underpaid line is required."

                End If
            End Set
        End Property

    End Class
#End Region

#Region "Validation Issue - Cancellation Fee"
    ''' <summary>
    ''' Issue raised while applying a cancellation fee; the caller picks one of the methods below to
    ''' choose which case it describes.
    ''' </summary>
    <Serializable()> Public Class CancellationFeeIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Reused scratch reference while building the Yes and No responses; after
        ''' PaidAmountIsLessThanCancellationFee it holds the No response.
        ''' </summary>
        Private _IssueResponse As API.Core.Validation.IssueResponse

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueDescr As String)
            MyBase.New(BusinessObject, IssueDescr)
            Me.Caption = "Cancellation Fee Issue"
        End Sub

        ''' <summary>
        ''' Shadows the base GetKey so the key names this type. For an object whose Guid is g and an
        ''' Issue text of "Fee" the result is "g:&lt;full name of CancellationFeeIssue&gt;:Fee"; a
        ''' null object gives an empty key.
        ''' </summary>
        Public Shared Shadows Function GetKey(ByVal BusinessObject As Core.IBusinessObject _
                                        , ByVal Issue As String) As String

            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CancellationFeeIssue).FullName, Issue)
            Else
                'this should never be reached
                Return String.Empty
            End If

        End Function

        ''' <summary>
        ''' The only case here that lets the user decide: it is a warning with ResponseRequired, and
        ''' Yes is made the default, so the fee is charged unless the user answers No.
        ''' </summary>
        Public Sub PaidAmountIsLessThanCancellationFee()
            Severity = Core.Validation.IssueSeverityEnum.Warning
            ResponseRequired = True
            Message = "The Amount already paid does not cover the cancellation fee. Charge it anyway?"

            ' Yes is added and marked default before No is added, so the default is the first
            ' response in the list.
            _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, Nothing, "Yes")
            Responses.Add(_IssueResponse)
            Responses.DefaultResponse = _IssueResponse

            _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, Nothing, "No")
            Responses.Add(_IssueResponse)

        End Sub

        ''' <summary>
        ''' A hard error with no responses; ResponseRequired is left as it was before this call.
        ''' </summary>
        Public Sub CancellationFeeGreaterThanOrderTotal()
            Severity = Core.Validation.IssueSeverityEnum.Error
            Message = "The cancellation fee cannot be greater than the Order Total amount."

        End Sub

        ''' <summary>
        ''' Raised when the fee is changed at order level while more than one cancellation line
        ''' exists; like the previous case it sets only severity and message.
        ''' </summary>
        Public Sub CancellationFeeChangeInvlaid()
            Severity = Core.Validation.IssueSeverityEnum.Error
            Message = "Multiple cancellation lines exist, cancellation fee has to be entered at the line level."

        End Sub

        ''' <summary>
        ''' Error for a fee applied to an order that is still uninvoiced; ResponseRequired is not
        ''' touched.
        ''' </summary>
        Public Sub CancelationFeeAppliedOnPrepaidLiablity()
            Severity = Core.Validation.IssueSeverityEnum.Error
            Message = "Cancellation fees are not charged on uninvoiced orders."
        End Sub

    End Class
#End Region

#Region "Validation Issue - Order Transfer"
    ''' <summary>
    ''' Collects every problem found while transferring an order line to another product or
    ''' customer. A caller typically sets one flag or calls one method to pick the case, and
    ''' list-style cases are then extended with AddUnfulfilledProduct and
    ''' AddRequiredProductMessageSuffix.
    ''' </summary>
    <Serializable()> _
    Public Class OrderTransferIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Backing flags for the properties below. Only some setters store their value, so for the
        ''' others the getter keeps returning False no matter what was assigned.
        ''' </summary>
        Private _WriteoffProrationIssue As Boolean
        Private _IsLastIssueFulfillDateForTransferredOrderLaterThanTransferDate As Boolean
        Private _IsRevenueDistributionOnProductIsNotAvailableAsPerTransferDate As Boolean
        Private _InvalidEndDateIssue As Boolean
        Private _IsTransferDateLessThanTransferredBeginDate As Boolean
        Private _IsTransferDateBiggerThanTransferredEndDate As Boolean
        Private _IsTransferDateLessThanTransferredMeetingInvoiceDate As Boolean
        Private _NoUnfulfilledIssues As Boolean
        Private _transferredProductHasRequiredProduct As Boolean
        Private _DoPreReqProductsExistForTransferToProduct As Boolean
        Private _OrderCantBeTransferred As Boolean
        Private _InvalidCycleBeginAndEndDate As Boolean
        Private _DoRequiredProductsExistForTransferToProduct As Boolean
        Private _CancelOrdersForWhichXferredProdREQDorPREREQ As Boolean
        Private _IsCreditToTransferBiggerThanPaidLessRefund As Boolean
        Private _RequiredorPrereqProductsSuccessfullyAdded As Boolean
        Private _NewTransferToProductSuccessfullyAdded As Boolean
        Private _AddressNotValid As Boolean
        Private _IsTransferredOrderSaved As Boolean
        Private _IsTransferToOrderSaved As Boolean
        Private _IssueResponse As API.Core.Validation.IssueResponse

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IssueDescr As String)
            MyBase.New(BusinessObject, IssueDescr)
            Me.Caption = "Order Transfer Issue"
        End Sub

        Public Shared Shadows Function GetKey(ByVal BusinessObject As Core.IBusinessObject, ByVal Issue As String) As String

            If BusinessObject IsNot Nothing Then
                Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(OrderTransferIssue).FullName, Issue)
            Else
                'this should never be reached
                Return String.Empty
            End If

        End Function


        ''' <summary>
        ''' Setting any value, True or False, turns the issue into this error; the value itself is
        ''' not stored.
        ''' </summary>
        Public Property WriteoffProrationIssue As Boolean
            Get
                Return _WriteoffProrationIssue
            End Get
            Set(value As Boolean)
                ' Also replaces the caption, which stays in place if a later property sets only
                ' the message.
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Me.Caption = "Write-off Proration Issue"
                Message = "Order was transferred but an error occurred while prorating write-off transaction."

            End Set
        End Property

        ''' <summary>
        ''' Stores the value, and only True raises the error, so assigning False after True keeps
        ''' the earlier message.
        ''' </summary>
        Public Property IsLastIssueFulfillDateForTransferredOrderLaterThanTransferDate As Boolean
            Get
                Return _IsLastIssueFulfillDateForTransferredOrderLaterThanTransferDate
            End Get
            Set(value As Boolean)
                _IsLastIssueFulfillDateForTransferredOrderLaterThanTransferDate = value
                ' True means the last fulfilled issue date falls after the chosen transfer date.
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "Transfer Date should be greater than last fulfilled issue date for the Order"
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only True raises the error; the value is not written to the backing field, so the getter
        ''' does not reflect it.
        ''' </summary>
        Public Property InvalidEndDateIssue As Boolean
            Get
                Return _InvalidEndDateIssue
            End Get
            Set(value As Boolean)
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "End Date is invalid."
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reports a hotel reservation on the original order that the transfer will cancel. For a
        ''' hotel named "Central" the message reads "Hotel reservation for Central from original
        ''' order will be cancelled."
        ''' </summary>
        Public Sub HotelReservationCancellationNeeded(ByVal hotel As String)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Message = "Hotel reservation for " + hotel + " from original order will be cancelled."
        End Sub

        ''' <summary>
        ''' Only True raises the error; the value is not stored.
        ''' </summary>
        Public Property IsCreditToTransferBiggerThanPaidLessRefund As Boolean
            Get
                Return _IsCreditToTransferBiggerThanPaidLessRefund
            End Get
            Set(value As Boolean)
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "Credit Transfer amount cannot be greater than Pay Less Refunded amount."

                End If
            End Set
        End Property


        ''' <summary>
        ''' Stores the value; only True raises the error, leaving severity and message alone on
        ''' False.
        ''' </summary>
        Public Property IsTransferDateLessThanTransferredBeginDate As Boolean
            Get
                Return _IsTransferDateLessThanTransferredBeginDate
            End Get
            Set(value As Boolean)
                _IsTransferDateLessThanTransferredBeginDate = value
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "Transfer Date can not be less than Original Begin Date"
                End If
            End Set
        End Property
        ''' <summary>
        ''' Only True raises the error; the value is not stored.
        ''' </summary>
        Public Property IsRevenueDistributionOnProductIsNotAvailableAsPerTransferDate As Boolean
            Get
                Return _IsRevenueDistributionOnProductIsNotAvailableAsPerTransferDate
            End Get
            Set(value As Boolean)
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "Revenue Distribution/Pricing on product is not available as of transfer date"
                End If
            End Set
        End Property
        ''' <summary>
        ''' Stores the value; only True raises the error.
        ''' </summary>
        Public Property IsTransferDateBiggerThanTransferredEndDate As Boolean
            Get
                Return _IsTransferDateBiggerThanTransferredEndDate
            End Get
            Set(value As Boolean)
                _IsTransferDateBiggerThanTransferredEndDate = value
                If value Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = "Transfer Date can not be greater than Original End Date"
                End If
            End Set
        End Property

        ''' <summary>
        ''' Any assignment, True or False, raises this error, and the value is not stored.
        ''' </summary>
        Public Property IsTransferDateLessThanTransferredMeetingInvoiceDate As Boolean
            Get
                Return _IsTransferDateLessThanTransferredMeetingInvoiceDate
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Message = "Transfer Date can not be less than Original Invoice Date"
            End Set
        End Property



        ''' <summary>
        ''' Any assignment raises this error and the value is not stored.
        ''' </summary>
        Public Property NoUnfulfilledIssues As Boolean
            Get
                Return _NoUnfulfilledIssues
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Message = "Transfer can't be performed as there are no unfulfilled issues prior to cycle end date of the order."
            End Set
        End Property

        ''' <summary>
        ''' Any assignment sets this caption and a message header ending in a colon;
        ''' AddUnfulfilledProduct must be called after it to list the missing products, because
        ''' assigning this property again would replace the list.
        ''' </summary>
        Public Property DoPreReqProductsExistForTransferToProduct As Boolean
            Get
                Return _DoPreReqProductsExistForTransferToProduct
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Caption = "PreRequisite Products Issue"
                Message = "The following pre-requisite product(s) has not been purchased by the customer:"

            End Set
        End Property

        ''' <summary>
        ''' Any assignment raises this generic error and resets the caption to the type's default
        ''' text.
        ''' </summary>
        Public Property OrderCantBeTransferred As Boolean
            Get
                Return _OrderCantBeTransferred
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Caption = "Order Transfer Issue"
                Message = "Order Can't be properly transferred"

            End Set
        End Property

        ''' <summary>
        ''' Any assignment raises the expired-subscription error; the value is not stored.
        ''' </summary>
        Public Property InvalidCycleBeginAndEndDate As Boolean
            Get
                Return _InvalidCycleBeginAndEndDate
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Caption = "Order Transfer Issue"
                Message = "Subscription has expired and will not be transferred"
            End Set
        End Property

        ''' <summary>
        ''' Unlike the error cases, this is informational but needs an answer: Yes (the default)
        ''' adds the required products and continues, No skips them. Its message lists products
        ''' through AddUnfulfilledProduct and can end with AddRequiredProductMessageSuffix.
        ''' </summary>
        Public Property DoRequiredProductsExistForTransferToProduct As Boolean
            Get
                Return _DoRequiredProductsExistForTransferToProduct
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Information
                ResponseRequired = True
                Caption = "Required Products Issue"
                Message = "The transfer - to product has the following required product(s): "

                ' The backing field's current value is passed as each response's second argument;
                ' this setter does not change that field.
                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, _DoRequiredProductsExistForTransferToProduct, "Add required products to order and proceed with transfer")
                Responses.Add(_IssueResponse)
                Responses.DefaultResponse = _IssueResponse

                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, _DoRequiredProductsExistForTransferToProduct, "Do not add required products to order")
                Responses.Add(_IssueResponse)

            End Set
        End Property

        ''' <summary>
        ''' Asks whether to continue when the new ship-to customer has no valid address, with Yes as
        ''' the default.
        ''' </summary>
        Public Property AddressNotValidIssue As Boolean
            Get
                Return _AddressNotValid
            End Get
            Set(value As Boolean)

                Severity = Core.Validation.IssueSeverityEnum.Information
                ResponseRequired = True
                Caption = "Invalid Address Issue"
                Message = "The new ship-to customer doesn't have a valid address. Do you want to proceed?"

                'The user has selected : Proceed with change of ship-to customer.
                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, _AddressNotValid, "Proceed with change of ship-to customer.")
                ' Yes is added and made default before No, matching the order used by the other
                ' response-bearing cases.
                Responses.Add(_IssueResponse)
                Responses.DefaultResponse = _IssueResponse

                'The user has selected : Cancel TRANSFER.
                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, _AddressNotValid, "Do not proceed.")
                Responses.Add(_IssueResponse)

            End Set
        End Property

        ''' <summary>
        ''' Appends one indented bullet line to whatever message is already set. For example, after
        ''' DoPreReqProductsExistForTransferToProduct, calling this with "P1" and "Widget" adds a
        ''' new line "   *    P1-Widget" under the header.
        ''' </summary>
        Public Sub AddUnfulfilledProduct(ByVal ProductCode As String, ByVal ProductName As String)

            Message = Message & Common.Functions.NewLine & "   *    " & ProductCode & "-" & ProductName

        End Sub

        ''' <summary>
        ''' Appends a closing question to the list built by AddUnfulfilledProduct, so it should be
        ''' called last, once all products are listed.
        ''' </summary>
        Public Sub AddRequiredProductMessageSuffix()

            Message = Message & Common.Functions.NewLine & " An order line will also be created for the required product. Proceed with transfer?"

        End Sub

        ''' <summary>
        ''' Warns that other order lines depending on the transferred product will be cancelled; Yes
        ''' (the default) proceeds and cancels them, No stops the transfer.
        ''' </summary>
        Public Property CancelOrdersForWhichXferredProdREQDorPREREQ As Boolean
            Get
                Return _CancelOrdersForWhichXferredProdREQDorPREREQ
            End Get
            Set(value As Boolean)

                Severity = Core.Validation.IssueSeverityEnum.Information
                ResponseRequired = True
                Caption = "Required Products Issue"
                Message = "The product you have selected to transfer is a required or prerequisite product for other product(s) purchased by the customer. If this product is transferred, the other order line(s) will be cancelled, if possible. Do you want to proceed?"

                'The user has selected : Cancel the ORDER DETAIL from this ORDER and proceed with transfer.
                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.Yes, _CancelOrdersForWhichXferredProdREQDorPREREQ, "Proceed with transfer and cancel relevant order lines")
                Responses.Add(_IssueResponse)
                Responses.DefaultResponse = _IssueResponse

                'The user has selected : Cancel TRANSFER.
                _IssueResponse = New API.Core.Validation.IssueResponse(Core.Validation.StandardResponseEnum.No, _CancelOrdersForWhichXferredProdREQDorPREREQ, "Do not transfer")
                Responses.Add(_IssueResponse)
            End Set
        End Property
        ''' <summary>
        ''' Any assignment raises this error; the value is not stored.
        ''' </summary>
        Public Property IsTransferredOrderSaved As Boolean
            Get
                Return _IsTransferredOrderSaved
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                ' String.Format with no arguments returns the text unchanged.
                Message = String.Format("Order transfer could not be properly completed")

            End Set
        End Property

        ''' <summary>
        ''' Any assignment raises this error for the new target order; the value is not stored.
        ''' </summary>
        Public Property IsTransferToOrderSaved As Boolean
            Get
                Return _IsTransferToOrderSaved
            End Get
            Set(value As Boolean)
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Message = String.Format("New transfer to order could not be properly saved")

            End Set
        End Property

        ''' <summary>
        ''' For a code of "ABC" the message is "Transfer could not be made because required product
        ''' ABC could not be added."
        ''' </summary>
        Public Sub RequiredProductNotFulfilled(ByVal requiredProductCode As String)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("{0} {1} {2}", "Transfer could not be made because required product", requiredProductCode, "could not be added.")
        End Sub

        ''' <summary>
        ''' Stores the value, but any assignment, True or False, raises the error, so callers set it
        ''' only when adding the lines failed.
        ''' </summary>
        Public Property RequiredorPrereqProductsSuccessfullyAdded As Boolean
            Get
                Return _RequiredorPrereqProductsSuccessfullyAdded
            End Get
            Set(value As Boolean)
                _RequiredorPrereqProductsSuccessfullyAdded = value
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Message = String.Format("Order line(s) for required or prerequisite product(s) for the transfer to product could not be added.")

            End Set

        End Property

        ''' <summary>
        ''' Stores the value; True raises an error whose message is set to an empty string, while
        ''' False leaves the issue unchanged.
        ''' </summary>
        Public Property transferredProductHasRequiredProduct As Boolean
            Get
                Return _transferredProductHasRequiredProduct
            End Get
            Set(value As Boolean)
                _transferredProductHasRequiredProduct = value
                If value = True Then
                    Severity = Core.Validation.IssueSeverityEnum.Error
                    ResponseRequired = False
                    Message = String.Format("")

                End If

            End Set

        End Property

        ''' <summary>
        ''' Used when a receipt already exists and the product is locked to a different currency;
        ''' the product code is put into the message as given.
        ''' </summary>
        Public Sub PaymentAlreadyReceivedForLockedCurrency(ByVal ProductCode As String)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Message = "Receipt has already been recorded for this order. " & ProductCode & " is locked exclusively to another currency therefore this product cannot be added."
        End Sub

        ''' <summary>
        ''' Stores the value, but any assignment raises the error, so it is set only on failure to
        ''' add the transfer-to line.
        ''' </summary>
        Public Property NewTransferToProductSuccessfullyAdded As Boolean
            Get
                Return _NewTransferToProductSuccessfullyAdded
            End Get
            Set(value As Boolean)
                _NewTransferToProductSuccessfullyAdded = value
                Severity = Core.Validation.IssueSeverityEnum.Error
                ResponseRequired = False
                Message = String.Format("An order line for the transfer to product could not be added.")
            End Set
        End Property

        ''' <summary>
        ''' Message layout matches RequiredProductNotFulfilled, with the product code placed between
        ''' the two fixed phrases.
        ''' </summary>
        Public Sub RequiredProductsNotMasterProducts(ByVal requiredProductCode As String)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("{0} {1} {2}", "Transfer could not be made because  required product", requiredProductCode, "is not a master product.")
        End Sub

    End Class
#End Region

#Region "Validation Issue - Invalid Order Cancel Operation"
    ''' <summary>
    ''' Warning raised when a product is added to a cancelled order; instances are created only
    ''' through Assert because the constructor is private.
    ''' </summary>
    <Serializable()> _
    Public Class OrderCancelValidationIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Uses the single-argument base constructor, so no description text is passed; the message
        ''' is filled in by Assert.
        ''' </summary>
        Private Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.Caption = "Invalid add operation"
        End Sub

        ''' <summary>
        ''' Does nothing unless the object is an IOrderMaster. When Expression is True it adds a new
        ''' issue; when False it removes any issue stored under this type's key, so calling it again
        ''' with the current state keeps the collection in step.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If BusinessObject Is Nothing OrElse TypeOf (BusinessObject) IsNot API.OrderInfo.IOrderMaster Then
                Exit Sub
            End If

            ' TryCast cannot yield Nothing here because the TypeOf check above has already
            ' returned for any other type.
            Dim OrderMaster = TryCast(BusinessObject, API.OrderInfo.IOrderMaster)
            Dim Key As String = OrderCancelValidationIssue.GetKey(OrderMaster)
            Dim Message As String = Nothing

            ' After adding, if the entry stored under the key is marked Responded, it is removed,
            ' so an issue the user has already answered does not stay listed.
            If Expression Then
                Message = "Order is cancelled. So you cannot add the product in cancelled order."
                Dim issue As New OrderCancelValidationIssue(OrderMaster)
                issue.Message = Message
                OrderMaster.ValidationIssues.Add(issue)
                If OrderMaster.ValidationIssues.Contains(Key) Then
                    If OrderMaster.ValidationIssues(Key).Responded Then
                        OrderMaster.ValidationIssues.Remove(Key)
                    End If
                End If
            Else
                ' False means the order is not cancelled, so any earlier issue for it is cleared.
                If OrderMaster.ValidationIssues.Contains(Key) Then OrderMaster.ValidationIssues.Remove(Key)
            End If

        End Sub

        ''' <summary>
        ''' Key has an empty trailing part, "guid:&lt;full type name&gt;:", since this type tracks
        ''' one case per object.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderCancelValidationIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function

    End Class
#End Region

#Region "Validation Issue - Invalid Order Detail Delete Operation"
    ''' <summary>
    ''' Error raised when an order line cannot be deleted; Assert chooses the message from the
    ''' reason given.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidOrderDetailDeleteIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Private so that instances come only from Assert, which sets the message after building
        ''' the issue.
        ''' </summary>
        Private Sub New(ByVal BusinessObject As Core.IBusinessObject)

            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Error

            Me.Caption = "Invalid delete operation"

        End Sub

        ''' <summary>
        ''' Returns at once unless the object is an IOrderDetail. DeleteIssue picks the message;
        ''' with the default NoIssue, or any value not listed below, no case matches and the issue
        ''' is added with Message still Nothing.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, Optional ByVal DeleteIssue As Enumerations.OrderInfo.InvalidDeleteIssue = Enumerations.OrderInfo.InvalidDeleteIssue.NoIssue)

            Dim OrderDetail As API.OrderInfo.IOrderDetail
            If BusinessObject Is Nothing OrElse TypeOf (BusinessObject) IsNot API.OrderInfo.IOrderDetail Then
                Exit Sub
            End If

            OrderDetail = TryCast(BusinessObject, API.OrderInfo.IOrderDetail)
            Dim Key As String = InvalidOrderDetailDeleteIssue.GetKey(OrderDetail)
            Dim Message As String = Nothing

            If Expression Then

                ' Each case names the line's ProductCode except CACLinkedNA, whose message is
                ' fixed text.
                Select Case DeleteIssue
                    Case Enumerations.OrderInfo.InvalidDeleteIssue.InvalidFinancialTransaction
                        Message = "Invoiced Product " & OrderDetail.ProductCode & " cannot be deleted."

                    Case Enumerations.OrderInfo.InvalidDeleteIssue.PaymentExists
                        Message = "Payment exists for " & OrderDetail.ProductCode & " order line and therefore cannot be deleted."

                    Case Enumerations.OrderInfo.InvalidDeleteIssue.ProductAlreadyShipped
                        Message = OrderDetail.ProductCode & " has already been shipped therefore cannot be deleted."

                    Case Enumerations.OrderInfo.InvalidDeleteIssue.FinancialTransactionExist
                        Message = "Finanacial transactions exists for " & OrderDetail.ProductCode & " cannot be deleted."

                    Case Enumerations.OrderInfo.InvalidDeleteIssue.CancelledOrderProducts
                        Message = "Cancelled Product " & OrderDetail.ProductCode & " cannot be deleted."
                    Case Enumerations.OrderInfo.InvalidDeleteIssue.CACLinkedNA
                        Message = "This Consolidated Associate Class product is linked to the named associates of this membership. It cannot be deleted."
                    Case Enumerations.OrderInfo.InvalidDeleteIssue.FixedPkgComponentOLI
                        Message = "Fixed package component product " & OrderDetail.ProductCode & " cannot be deleted."

                End Select

                ' Built and added after the message is chosen, then the same Responded check as in
                ' OrderCancelValidationIssue removes an already answered entry.
                Dim issue As New InvalidOrderDetailDeleteIssue(OrderDetail)
                issue.Message = Message
                OrderDetail.ValidationIssues.Add(issue)
                If OrderDetail.ValidationIssues.Contains(Key) Then
                    If OrderDetail.ValidationIssues(Key).Responded Then
                        OrderDetail.ValidationIssues.Remove(Key)
                    End If
                End If
            Else
                ' False means the delete is allowed, so any earlier issue for this line is
                ' cleared.
                If OrderDetail.ValidationIssues.Contains(Key) Then OrderDetail.ValidationIssues.Remove(Key)
            End If

        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderDetailDeleteIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function

    End Class

    ''' <summary>
    ''' Error raised when the order's product account setup is not usable for the order date; the
    ''' caller may supply its own message text.
    ''' </summary>
    <Serializable()> _
    Public Class ProductAccountInvalidIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' A null or empty ErrorMessage falls back to the built-in text; any other value replaces
        ''' it.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, Optional ByVal ErrorMessage As String = Nothing)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Error
            Me.Caption = "Product Account not valid for order"
            If ErrorMessage IsNot Nothing AndAlso ErrorMessage <> "" Then
                Me.Message = ErrorMessage
            Else
                Me.Message = "Product account definiton either does not exists or the effective begin date is greater than order date."
            End If
        End Sub

        ''' <summary>
        ''' Takes the concrete BusinessObject type. When Expression is True it always adds a new
        ''' issue and does not check Responded, unlike the other Assert methods here.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, Optional ByVal ErrorMessage As String = Nothing)
            If BusinessObject Is Nothing Then
                Exit Sub
            End If
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ProductAccountInvalidIssue(BusinessObject, ErrorMessage))
            Else
                ' False clears any earlier issue for this object by key.
                Dim key As String = GetKey(BusinessObject)
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ProductAccountInvalidIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function

    End Class

    ''' <summary>
    ''' Error raised when no badge of the requested kind can be created.
    ''' </summary>
    <Serializable()> _
    Public Class NoBadgesRemainingIssue
        Inherits Core.Validation.IssueBase
        ''' <summary>
        ''' IsPaidBadge only chooses between the paid and free message texts; severity and caption
        ''' are the same for both.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal IsPaidBadge As Boolean)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Error
            Me.Caption = "No more badges available"
            If IsPaidBadge Then
                Me.Message = "Paid badges have already been used up OR You have marked a badge as paid badge but you have not yet added the paid badge to the order."
            Else
                Me.Message = "Free badges have already been used up OR Free badges not yet set up for the product. Free badge cannot be created."
            End If
        End Sub

        ''' <summary>
        ''' The key is computed before the null check; GetKey returns an empty string for a null
        ''' object, and the method then returns without using it.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, _
                                           ByVal IsPaidBadge As Boolean)
            Dim key As String = GetKey(BusinessObject)
            If BusinessObject Is Nothing Then
                Exit Sub
            End If
            If Expression Then
                BusinessObject.ValidationIssues.Add(New NoBadgesRemainingIssue(BusinessObject, IsPaidBadge))
                ' Same add-then-check order as the other Assert methods: an entry already marked
                ' Responded is removed right after the add.
                If BusinessObject.ValidationIssues.Contains(key) Then
                    If BusinessObject.ValidationIssues(key).Responded Then
                        BusinessObject.ValidationIssues.Remove(key)
                    End If
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then BusinessObject.ValidationIssues.Remove(key)
            End If
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoBadgesRemainingIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function
    End Class

    ''' <summary>
    ''' Warning raised after a save when the financial transaction distribution does not come out
    ''' right.
    ''' </summary>
    <Serializable()> _
    Public Class InvalidFinancialTransactionsPostedIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Accepts only an IOrderDetail, so Assert has to convert its argument before constructing.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As API.OrderInfo.IOrderDetail)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.Caption = "Invalid Financial transactions posted"
            Me.Message = "This order has been saved but financial transaction distribution is incorrect. Please verify the transactions."
        End Sub

        ''' <summary>
        ''' When Expression is True the object must implement IOrderDetail, because CType throws
        ''' InvalidCastException otherwise; when False any earlier issue under the key is removed.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            Dim key As String = GetKey(BusinessObject)
            If BusinessObject Is Nothing Then
                Exit Sub
            End If
            If Expression Then
                ' The new issue is added first, then dropped again if the entry under the key is
                ' already marked Responded.
                BusinessObject.ValidationIssues.Add(New InvalidFinancialTransactionsPostedIssue(CType(BusinessObject, API.OrderInfo.IOrderDetail)))
                If BusinessObject.ValidationIssues.Contains(key) Then
                    If BusinessObject.ValidationIssues(key).Responded Then
                        BusinessObject.ValidationIssues.Remove(key)
                    End If
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then BusinessObject.ValidationIssues.Remove(key)
            End If
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidFinancialTransactionsPostedIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function
    End Class

    ''' <summary>
    ''' Warning that needs a response, raised when a credit limit restriction on the bill-to
    ''' customer blocks activation until the order is paid; no response options are added here.
    ''' </summary>
    <Serializable()> _
    Public Class CreditRestrictionExistsIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Takes the concrete BusinessObject, as do this type's Assert and GetKey.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.BusinessObject)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = True
            Me.Caption = "Invalid Status Change Issue"
            Me.Message = "Credit limit restrictions exists for this Bill-Customer. Order or order lines can be activated only on payment of this order."
        End Sub

        ''' <summary>
        ''' Same pattern as the other Assert methods: True adds the issue and removes it again if
        ''' already answered, False clears it by key.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject)
            Dim key As String = GetKey(BusinessObject)
            If BusinessObject Is Nothing Then
                Exit Sub
            End If
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CreditRestrictionExistsIssue(BusinessObject))
                If BusinessObject.ValidationIssues.Contains(key) Then
                    If BusinessObject.ValidationIssues(key).Responded Then
                        BusinessObject.ValidationIssues.Remove(key)
                    End If
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then BusinessObject.ValidationIssues.Remove(key)
            End If
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.BusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreditRestrictionExistsIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function
    End Class

    ''' <summary>
    ''' Warning raised when a booth number cannot be assigned to the exhibitor; it needs no
    ''' response.
    ''' </summary>
    <Serializable()> _
   Public Class InvalidBoothIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' The booth number is inserted into the message as given, between "Booth " and the rest of
        ''' the sentence.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.BusinessObject, ByVal BoothNumber As String)
            MyBase.New(BusinessObject)
            Me.Severity = Core.Validation.IssueSeverityEnum.Warning
            Me.ResponseRequired = False
            Me.Caption = "Invalid booth issue"
            Me.Message = "Booth " + BoothNumber + " is either invalid or has already been assigned to another Exhibitor."
        End Sub

        ''' <summary>
        ''' BoothNumber is used only for the message text, not for the key, so for a given object
        ''' any booth problem maps to the same key.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.BusinessObject, _
                                           ByVal BoothNumber As String)
            Dim key As String = GetKey(BusinessObject)
            If BusinessObject Is Nothing Then
                Exit Sub
            End If
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBoothIssue(BusinessObject, BoothNumber))
                If BusinessObject.ValidationIssues.Contains(key) Then
                    If BusinessObject.ValidationIssues(key).Responded Then
                        BusinessObject.ValidationIssues.Remove(key)
                    End If
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then BusinessObject.ValidationIssues.Remove(key)
            End If
        End Sub

        ''' <summary>
        ''' Key is "guid:&lt;full type name&gt;:" with an empty last part, the same shape as the
        ''' other per-object keys in this file.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.BusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBoothIssue).FullName)
            Else
                'this should never be reached
                Return String.Empty
            End If
        End Function
    End Class
#End Region

End Namespace
