' Write-off of an order line's balance. It holds the balance, write-off and new balance amounts,
' once in base and once in actual currency, with an exchange rate and rate date. It also holds the
' target account, the order, invoice and customer details, AR accounts and an ARTransactions
' collection. Fill loads it either from an order number and line number or from an order-line
' business object. AddARTransactionAndDetails and Process each return a Boolean, and
' ValidationIssues holds the issues collection.
#Region " Imports "

Imports System.ComponentModel
Imports CALNENIX.API.Core.Validation

#End Region

Namespace API.Core
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Interface IOrderBalanceWriteoff
#Region " Properties "
        Property CurrencyCode As String
        ''' <summary>
        ''' Base and Actual amounts are separate settable values, three of each, and neither set is
        ''' computed by this interface.
        ''' </summary>
        Property BaseBalanceAmount() As Decimal
        Property BaseWriteoffAmount() As Decimal
        Property BaseNewBalanceAmount() As Decimal

        Property ActualBalanceAmount() As Decimal
        Property ActualWriteoffAmount() As Decimal
        Property ActualNewBalanceAmount() As Decimal

        Property InvoiceNumber() As String
        Property OrderNumber() As String
        Property OrderLineNumber() As Integer

        Property Account() As String
        Property AccountDescription() As String

        Property TransactionDate() As Date
        Property Xrate() As Decimal
        Property XrateDate() As Date
        Property Comments() As String
        Property DisplayBaseCurrencyControls() As Boolean

        ReadOnly Property Batch() As String
        ReadOnly Property IsUnAppliedReceipt() As Boolean
        ReadOnly Property BaseCurrency() As String

        Property BusinessContext As BusinessContext
        Property OrderDate As Date
        Property InvoiceDate As Date
        Property InvoicePostedFlag As Boolean
        Property Result As DataRow

        Property CompanyNumber As String
        Property ProductId As Long
        Property Subsystem As String
        Property BillMasterCustomerId As String
        Property BillSubCustomerId As Integer
        Property ShipMasterCustomerId As String
        Property ShipSubCustomerId As Integer
        Property ARPPLAccount As String
        Property ARPPLAccountCompany As String
        Property ARPPLAccountFunctionCode As String

        Property LineTotalAmount As Decimal
        ''' <summary>
        ''' Two existing write-off totals are kept, one leaving out advance write-offs.
        ''' </summary>
        Property ExistingWriteOffAmountExcludingAdvanceWriteOff As Decimal
        Property ExistingWriteOffAmount As Decimal

        Property ARTransactions As IBusinessObjectCollection

        ''' <summary>
        ''' Read-only, unlike most members here.
        ''' </summary>
        ReadOnly Property ValidationIssues() As IIssuesCollection
#End Region

#Region " Methods "
        Function AddARTransactionAndDetails() As Boolean

        Function Process() As Boolean

        Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)
        Sub Fill(ByVal OrderLine As IBusinessObject)

#End Region
    End Interface

End Namespace
