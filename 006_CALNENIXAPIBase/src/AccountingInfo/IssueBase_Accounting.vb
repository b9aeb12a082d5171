' Defines the validation issues for accounting receipts, advanced adjustments and customer credit
' transfers, and attaches them to a business object's ValidationIssues collection. Most classes
' pair three members. A constructor fixes the severity and message. GetKey builds a "<Guid>:<type
' full name>:" string. A shared Assert adds a new issue when its condition holds and removes by
' that key when it does not. The two receipt number checks run their own OrderDetails lookup
' instead of taking a precomputed condition. The advanced adjustment and credit transfer classes
' are configured after construction by setters and methods that rewrite severity and message, and
' their keys carry an extra issue suffix.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo

Namespace AccountingInfo

#Region "Validation Issues"

#Region " IssueBase derived classes "


#Region " Receipts "

''' <summary>
''' Flags a receipt whose order number matches no order in the caller's organization and unit, with
''' Error severity. Unlike most classes here, its Assert decides the outcome itself by querying
''' order data rather than trusting a Boolean from the caller.
''' </summary>
<Serializable()> _
Public Class InvalidOrderNumberIssue

    Inherits IssueBase 'implements IIssue

    Public Sub New(oBusinessObject As IARReceipt)
        ' The message text is fixed, so every instance for one receipt reads the same and GetKey
        ' can only tell them apart by receipt Guid.
        MyBase.New(oBusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Order Number")
    End Sub

    Public Shared Function GetKey(oBusinessObject As IARReceipt) As String
        ' The key has the shape "<Guid>:<type full name>:" with a trailing colon. Assert removes
        ' by exactly this string, so adding and clearing must agree on that format.
        Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(InvalidOrderNumberIssue).FullName)
    End Function

    ''' <summary>
    ''' OrderNumber must not be Nothing, because its Length is read directly. An empty string skips
    ''' the lookup entirely: "" sets bExists to True and goes straight to removing any existing
    ''' issue.
    ''' </summary>
    Public Shared Sub Assert(ByVal OrderNumber As String, oBusinessObject As IARReceipt)
        Dim bExists As Boolean = False

        If OrderNumber.Length = 0 Then
            'An empty Order number is OK
            bExists = True
        Else
            'Look up the OrderNumberBaseNumber, OrderNumberSufix in the order header table
            'Make a collection for the orders
            Dim colOrders As IOrderDetails
            ' The OrderDetails collection is obtained through the business object by namespace and
            ' name and held as IOrderDetails. The filters below scope the search to the
            ' BusinessContext organization and unit, so an order belonging to another unit counts
            ' as missing.
            colOrders = oBusinessObject.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderDetails")

            'Add the fields to search by
            With colOrders
                .Filter.Add("OrganizationId", oBusinessObject.BusinessContext.OrgId)
                .Filter.Add("OrganizationUnitId", oBusinessObject.BusinessContext.OrgUnitId)
                .Filter.Add("OrderNumber", OrderNumber)
                'The collection object will only look for the first record with the lowest OrderNumberSufix
                'Load the collection (will only return one line)
                .Fill()
            End With

            'Now we can see if we got an order
            bExists = (colOrders.Count > 0)
        End If

        'Act according to the assertion
        If bExists Then
            ' The sense is the reverse of the Expression-based Asserts further down. Here True
            ' means the number is valid and the issue is cleared, while False adds a new issue.
            oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
        Else
            oBusinessObject.ValidationIssues.Add(New InvalidOrderNumberIssue(oBusinessObject))
        End If
    End Sub

End Class


''' <summary>
''' Same pattern as InvalidOrderNumberIssue, but it accepts any IBusinessObject rather than only
''' receipts. It treats an invoice number as valid when some OrderDetails row in the same
''' organization and unit carries it.
''' </summary>
<Serializable()> _
Public Class InvalidInvoiceNumberIssue
    Inherits IssueBase

    Public Sub New(ByVal oBusinessObject As IBusinessObject)
        MyBase.New(oBusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Invoice Number")
    End Sub

    Public Shared Function GetKey(ByVal oBusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", oBusinessObject.Guid, GetType(InvalidInvoiceNumberIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal InvoiceNumber As String, ByVal oBusinessObject As IBusinessObject)
        Dim bExists As Boolean = False

        ' InvoiceNumber must not be Nothing, since Length is read. An empty value means no invoice
        ' was given and passes without a query.
        If InvoiceNumber.Length = 0 Then
            'An empty Invoice number is OK
            bExists = True
        Else
            'Make a collection for the orders
            Dim colOrders As IOrderDetails
            colOrders = oBusinessObject.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderDetails")

            'Add the fields to search by
            With colOrders
                .Filter.Add("OrganizationId", oBusinessObject.BusinessContext.OrgId)
                .Filter.Add("OrganizationUnitId", oBusinessObject.BusinessContext.OrgUnitId)
                ' Only this filter field differs from the order number check. The organization and
                ' unit scoping is identical, so an invoice held in another unit yields Count 0 and
                ' raises the issue.
                .Filter.Add("InvoiceNumber", InvoiceNumber)
                .Fill()
            End With

            'Now we can see if we got an order
            bExists = (colOrders.Count > 0)
        End If

        'Act according to the assertion
        If bExists Then
            oBusinessObject.ValidationIssues.Remove(GetKey(oBusinessObject))
        Else
            oBusinessObject.ValidationIssues.Add(New InvalidInvoiceNumberIssue(oBusinessObject))
        End If
    End Sub

End Class
#End Region

#End Region
#End Region

#Region "Advertising Accounting Validations"

''' <summary>
''' Carries caller-supplied text with Error severity and has no Assert. Callers therefore add it
''' themselves and clear it through the key from GetKey.
''' </summary>
<Serializable()> _
Public Class ValidateARInterfaceIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ValidateARInterfaceIssue).FullName)
    End Function
End Class

<Serializable()> _
Public Class OrderIsNotCurrentlyOpen
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity, unlike the Error issues above. The key holds only Guid and type,
        ' so Remove cannot distinguish between several instances of this issue for the same
        ' object.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "This order is not currently open.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderIsNotCurrentlyOpen).FullName)
    End Function

    ''' <summary>
    ''' Expression states the problem itself: True adds a new issue and False removes by key. Every
    ''' Assert below that takes an Expression follows this same rule.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OrderIsNotCurrentlyOpen(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class NoOpenOrdersForCustomer
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity with fixed text. It is raised and cleared by the Expression-driven
        ' Assert below.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "There is no order currently open for this customer.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NoOpenOrdersForCustomer).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NoOpenOrdersForCustomer(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class PaymentsAreNotAllowedForOrder
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Fixed Information text about line items. The condition is computed by the caller and
        ' passed in as Expression.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Payments are not allowed for all line items in this order.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(PaymentsAreNotAllowedForOrder).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PaymentsAreNotAllowedForOrder(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


<Serializable()> _
Public Class InvalidOptionsInCreditCardReceipt
    Inherits IssueBase

    ''' <summary>
    ''' Starts from the fixed default text and replaces it only when Message is non-empty. Message
    ''' must not be Nothing, because its Length is read.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Invalid Options in Receipt Type code. Please contact system Administrator.")
        If Message.Length > 0 Then
            Me.Message = Message
        End If
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOptionsInCreditCardReceipt).FullName)
    End Function

    ''' <summary>
    ''' The optional Message defaults to "", which keeps the default text. For example, Assert(True,
    ''' obj) shows the administrator-contact message, while Assert(True, obj, "X") shows "X".
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Optional ByVal Message As String = "")
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidOptionsInCreditCardReceipt(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Partial Public Class OnlineCreditCardRefundIsNotAllowedIssue
    Inherits IssueBase
    ''' <summary>
    ''' The receipt number is formatted into the text with Error severity. With Assert's default of
    ''' 0, the message ends "not allowed for receipt 0."
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ReceiptNumber As Long)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("An online credit card refund is not allowed for receipt {0}.", ReceiptNumber))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OnlineCreditCardRefundIsNotAllowedIssue).FullName)
    End Function

    ''' <summary>
    ''' ReceiptNumber only affects the text of a newly added issue. Removal ignores it, since the
    ''' key holds just Guid and type.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, Optional ByVal ReceiptNumber As Long = 0)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New OnlineCreditCardRefundIsNotAllowedIssue(BusinessObject, ReceiptNumber))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class CannotDeleteReceiptTypeIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity. The caller decides through Expression whether batch details still
        ' reference the receipt type.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Cannot delete receipt type that has been referenced in Batch details.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotDeleteReceiptTypeIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotDeleteReceiptTypeIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Has no business object and takes its key from the caller, passed in the position where the other
''' classes pass an empty string. There is no GetKey or Assert, so whoever creates it chooses the
''' key and is responsible for removing it.
''' </summary>
<Serializable()> _
Public Class StoredProcedureExecutionError
    Inherits IssueBase

    Public Sub New(ByVal Key As String, ByVal ErrorMessage As String)
        MyBase.New(Nothing, Key, IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub
End Class

''' <summary>
''' A yes/no question built on AccountingYesNoIssueBase. The base constructor receives Nothing, and
''' the question text is assigned afterwards.
''' </summary>
<Serializable()> _
Public Class RefundsExistsAgainstTheReceipt
    Inherits AccountingYesNoIssueBase

    Public Sub New(ByVal Receipt As IARReceipt)
        MyBase.New(Receipt, Nothing)
        Me.Message = "Refunds exists against the receipt. Do you still want to reverse the receipt?"
        ' The default response is the No entry of Responses, so taking the default declines the
        ' reversal the message asks about.
        Me.Responses.DefaultResponse = Me.Responses(StandardResponseEnum.No)
    End Sub

    Public Shared Function GetKey(ByVal Receipt As IARReceipt) As String
        Return String.Format("{0}:{1}:", Receipt.Guid, GetType(RefundsExistsAgainstTheReceipt).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal Receipt As IARReceipt)
        If Expression Then
            Receipt.ValidationIssues.Add(New RefundsExistsAgainstTheReceipt(Receipt))
        Else
            Receipt.ValidationIssues.Remove(GetKey(Receipt))
        End If
    End Sub
End Class

<Serializable()> _
Public Class ReceiptAlreadyReversed
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity, raised by the caller when the receipt has already been reversed.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "This receipt has already been reversed.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptAlreadyReversed).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ReceiptAlreadyReversed(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class ReceiptIsNotPosted
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity with fixed text tying posting status to whether reversal is
        ' allowed.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "This receipt has not been posted. Receipt reversal is not allowed.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReceiptIsNotPosted).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ReceiptIsNotPosted(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Typed to the concrete BusinessObject class rather than IBusinessObject, so a caller holding only
''' the interface needs a conversion first. Unlike RefundsExistsAgainstTheReceipt, it sets no
''' default response.
''' </summary>
<Serializable()> _
Public Class ChargeBackSettledCreditCardReceiptIssue
    Inherits AccountingYesNoIssueBase

    Public Sub New(ByVal BusinessObject As BusinessObject, ByVal ReceiptType As String)
        MyBase.New(BusinessObject, Nothing)
        ' ReceiptType is prefixed to the text. For example, "CC" gives "CC receipt already
        ' settled, if you proceed transaction will be processed as charge back. Do you want to
        ' continue?"
        Me.Message = ReceiptType & " receipt already settled, if you proceed transaction will be processed as charge back. Do you want to continue?"
    End Sub

    Public Shared Function GetKey(BusinessObject As BusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChargeBackSettledCreditCardReceiptIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal ReceiptType As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ChargeBackSettledCreditCardReceiptIssue(BusinessObject, ReceiptType))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


<Serializable()> _
Public Class DetailsExistCannotDeleteIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Information severity with fixed text. The caller reports through Expression whether
        ' transaction details exist.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Information, Nothing, False, "Transaction details exist. Record cannot be deleted.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DetailsExistCannotDeleteIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New DetailsExistCannotDeleteIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class CannotSavePendingCreditCardReceipt
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Error severity with fixed text asking for credit card authorization before saving a
        ' pending receipt.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Cannot save pending receipt. Please Authorize the credit card before save.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotSavePendingCreditCardReceipt).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CannotSavePendingCreditCardReceipt(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Configured after construction rather than by an Assert. The two-argument base constructor
''' receives IssueDescr, the caption is fixed, and then one setter or method below chooses the
''' severity and message.
''' </summary>
<Serializable()> _
Public Class AdvancedAdjustmentsIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal IssueDescr As String)
        MyBase.New(BusinessObject, IssueDescr)
        Me.Caption = "Advanced Adjustment Issue"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal Issue As String) As String
        ' The Issue suffix lets several issues of this type exist for one object. For example,
        ' Issue "Account" gives "<Guid>:<type>:Account" with no trailing colon, unlike the
        ' single-issue keys. A Nothing object yields String.Empty.
        If BusinessObject IsNot Nothing Then Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(AdvancedAdjustmentsIssue).FullName, Issue)
        Return String.Empty
    End Function

    Dim _ReceivableAdjustmentNotAllowedForFundCASHProductsIssue As Boolean
    ''' <summary>
    ''' Each setter stores its flag and then overwrites the shared Severity, ResponseRequired and
    ''' Message, even when the value is False. The last setter called therefore decides the text:
    ''' setting InvalidAccountIssue and then DebitsDontMatchCreditsIssue leaves both flags True but
    ''' only the debits message.
    ''' </summary>
    Public Property ReceivableAdjustmentNotAllowedForFundCASHProductsIssue As Boolean
        Get
            Return _ReceivableAdjustmentNotAllowedForFundCASHProductsIssue
        End Get
        Set(value As Boolean)
            _ReceivableAdjustmentNotAllowedForFundCASHProductsIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            ' String.Format with no placeholders returns the literal unchanged.
            Message = String.Format("Receivable adjustment is not allowed on Fundraising CASH type products.")
        End Set
    End Property

    Dim _InvalidAccountIssue As Boolean
    Public Property InvalidAccountIssue As Boolean
        Get
            Return _InvalidAccountIssue
        End Get
        Set(value As Boolean)
            _InvalidAccountIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("Account entered is invalid.")
        End Set
    End Property

    Dim _DebitsDontMatchCreditsIssue As Boolean
    Public Property DebitsDontMatchCreditsIssue As Boolean
        Get
            Return _DebitsDontMatchCreditsIssue
        End Get
        Set(value As Boolean)
            _DebitsDontMatchCreditsIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("This order line has incorrect transactions. Cannot perform Advanced Adjustments.")
        End Set
    End Property

    Dim _AdvancedAdjustmentForNonInvoicedOrder As Boolean
    Public Property AdvancedAdjustmentForNonInvoicedOrder As Boolean
        Get
            Return _AdvancedAdjustmentForNonInvoicedOrder
        End Get
        Set(value As Boolean)
            _AdvancedAdjustmentForNonInvoicedOrder = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("This order line is not invoiced. Adjustment can only be made to invoiced order lines.")
        End Set
    End Property

    ''' <summary>
    ''' Builds the text from two company names, each passed through QuoteString. For companies "A"
    ''' and "B" the text is the fixed prefix, QuoteString("A"), " and ", then QuoteString("B"). No
    ''' flag records that this method was applied; only Message changes.
    ''' </summary>
    Public Sub InterCompanyNonDefinedIssue(Company1 As String, Company2 As String)
        Dim s As New System.Text.StringBuilder
        s.Append("No inter company accounts are defined for companies ")
        s.Append(CALNENIX.Common.Functions.QuoteString(Company1))
        s.Append(" and ")
        s.Append(CALNENIX.Common.Functions.QuoteString(Company2))
        Me.Severity = IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Message = s.ToString()
    End Sub


    ''' <summary>
    ''' The field name is placed first. For example, "Account" gives "Account is required for all
    ''' records."
    ''' </summary>
    Public Sub RequiredFieldForAdvancedAdjustmentIssue(ByVal missingField As String)
        Dim s As New System.Text.StringBuilder
        s.Append(missingField)
        s.Append(" is required for all records.")
        Me.Severity = IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Message = s.ToString()
    End Sub

    ''' <summary>
    ''' A single fixed sentence through a StringBuilder. Like the other methods, it sets no flag and
    ''' only rewrites Severity, ResponseRequired and Message.
    ''' </summary>
    Public Sub NoAccountEnterredIssue()
        Dim s As New System.Text.StringBuilder
        s.Append("Please add at least one account to adjust.")
        Me.Severity = IssueSeverityEnum.Error
        Me.ResponseRequired = False
        Me.Message = s.ToString()
    End Sub

    Dim _ZeroAmountForReceivableAccountIssue As Boolean
    ''' <summary>
    ''' Same overwrite rule as the other setters. Setting this last replaces any earlier adjustment
    ''' message.
    ''' </summary>
    Public Property ZeroAmountForReceivableAccountIssue As Boolean
        Get
            Return _ZeroAmountForReceivableAccountIssue
        End Get
        Set(value As Boolean)
            _ZeroAmountForReceivableAccountIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("Adjustment amount for receivable account cannot be zero.")
        End Set
    End Property

    Dim _TotalAdjustmentForRevenueAccountIssue As Boolean
    ''' <summary>
    ''' Applies to revenue adjustments, where debit and credit totals must be equal. It overwrites
    ''' Message like every setter here.
    ''' </summary>
    Public Property TotalAdjustmentForRevenueAccountIssue As Boolean
        Get
            Return _TotalAdjustmentForRevenueAccountIssue
        End Get
        Set(value As Boolean)
            _TotalAdjustmentForRevenueAccountIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("Debit amount and credit amount must be equal in case of revenue adjustment.")
        End Set
    End Property

End Class

''' <summary>
''' Follows the same post-construction pattern as AdvancedAdjustmentsIssue. The caption is fixed,
''' and a setter or method picks the text, with the last one applied winning.
''' </summary>
<Serializable()> _
Public Class CustomerCreditsTransferIssues
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal IssueDescr As String)
        MyBase.New(BusinessObject, IssueDescr)
        Me.Caption = "Customer Credits Transfer Issue"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal Issue As String) As String
        ' Keys carry the caller's Issue suffix, so several transfer issues can coexist for one
        ' object. A Nothing object returns String.Empty.
        If BusinessObject IsNot Nothing Then Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(CustomerCreditsTransferIssues).FullName, Issue)
        Return String.Empty
    End Function

    Dim _SelectedReceiptAmountIssue As Boolean
    Public Property SelectedReceiptAmountIssue As Boolean
        Get
            Return _SelectedReceiptAmountIssue
        End Get
        Set(value As Boolean)
            ' Stores the flag, then switches to Error severity with the balance message, whatever
            ' the value.
            _SelectedReceiptAmountIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("Receipt amount to be transferred can't be greater than order debit balance.")
        End Set
    End Property

    Dim _NumberOfLinesSelectedIssue As Boolean
    Public Property NumberOfLinesSelectedIssue As Boolean
        Get
            Return _NumberOfLinesSelectedIssue
        End Get
        Set(value As Boolean)
            ' Overwrites Message with the selection rule. Setting it after
            ' SelectedReceiptAmountIssue replaces the balance text.
            _NumberOfLinesSelectedIssue = value
            Severity = IssueSeverityEnum.Error
            ResponseRequired = False
            Message = String.Format("At least one line must be selected.")
        End Set
    End Property

    Public Sub InvalidCreditTransferDateIssue(ByVal ReceiptNo As String)
        Severity = IssueSeverityEnum.Error
        ResponseRequired = False
        ' The receipt number is concatenated into the text. For example, "1234" gives "Receipt No.
        ' 1234 date is greater than transfer date."
        Message = String.Format("Receipt No. " & ReceiptNo & " date is greater than transfer date.")
    End Sub

    Dim _AdvancedAdjustmentForNonInvoicedOrder As Boolean

    Dim _ZeroAmountForReceivableAccountIssue As Boolean

    Dim _TotalAdjustmentForRevenueAccountIssue As Boolean

End Class


<Serializable()> _
Partial Public Class AllowRefundAfterLastDateConfirmationIssue
    Inherits YesNoIssue
    ''' <summary>
    ''' A yes/no confirmation built on YesNoIssue. The base receives String.Empty, and the caller's
    ''' text then replaces Message.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty)
        Me.Message = Message
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AllowRefundAfterLastDateConfirmationIssue).FullName)
    End Function

    ''' <summary>
    ''' Message is used only when the issue is added. Removal depends on the Guid and type key
    ''' alone.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New AllowRefundAfterLastDateConfirmationIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()> _
Public Class NegativeReceiptAmountIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Unlike the others, it passes no message literal. It calls a seven-argument base overload
        ' with "FAR" and 6, at Error severity.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "FAR", 6)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(NegativeReceiptAmountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New NegativeReceiptAmountIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class ReAuthorizationofExpiredAuthReferenceIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Error severity with fixed text about a deferred credit card receipt whose expired
        ' authorization blocks the transfer.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "The authorization on the deferred credit card receipt has expired and was not reauthorized.  The deferred credit card receipt cannot be transferred.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ReAuthorizationofExpiredAuthReferenceIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ReAuthorizationofExpiredAuthReferenceIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


<Serializable()> _
Public Class InvalidDeferredCCAmountIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        ' Error severity with caller-supplied text, so each caller decides the wording for the
        ' amount problem.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDeferredCCAmountIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidDeferredCCAmountIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Public Class BatchStatusUpdatedIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        ' Error severity with fixed text telling the user to open another batch.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "This batch is not available to enter payments. Please open another Batch.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchStatusUpdatedIssue).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchStatusUpdatedIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class

<Serializable()> _
Partial Public Class EFTReceiptIssue
    Inherits IssueBase
    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, ByVal MsgText2 As String, ByVal Adddate As DateTime, ByVal UntilDate As DateTime)
        ' Both dates use the "d" short date pattern of the current culture. For example, MsgText1
        ' "reverse" and MsgText2 "reversed" give "Cannot reverse this EFT receipt: a receipt added
        ' on <Adddate> cannot be reversed before <UntilDate>."
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, Nothing, False, String.Format("Cannot {0} this EFT receipt: a receipt added on {1:d} cannot be {2} before {3:d}.", MsgText1, Adddate, MsgText2, UntilDate))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(EFTReceiptIssue).FullName)
    End Function

    ''' <summary>
    ''' The text and date arguments only shape the message of a newly added issue. Clearing uses the
    ''' Guid and type key and ignores them.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal MsgText1 As String, ByVal MsgText2 As String, ByVal Adddate As DateTime, ByVal UntilDate As DateTime)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EFTReceiptIssue(BusinessObject, MsgText1, MsgText2, Adddate, UntilDate))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class


#End Region
End Namespace
