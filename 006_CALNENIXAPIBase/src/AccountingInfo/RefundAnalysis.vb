' Holds the details of one refund voucher: voucher and invoice numbers, status, check or credit
' card payment data, the voucher, bill-to, ship-to and receipt customers, and the refund amount.
' Its AR transactions load on the first read of Transactions, through a query filtered on the
' voucher number, and stay cached after that. Queries take the org and org unit from the owning
' IRefundAnalysisList in Container, so Container must be set before Transactions is first read.
' Dispose drops the cached transactions and the container link.
Imports System.ComponentModel
Imports Milerel.DataServices.Common.SObjects
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer.Classes
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AccountingInfo
    ''' <summary>
    ''' Apart from Transactions, every property only stores and returns its value; none validates it
    ''' or checks it against another.
    ''' </summary>
    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <ToolboxItem(False)>
    Public Class RefundAnalysis
        Implements IRefundAnalysis


        ''' <summary>
        '''<para> Gets the AR transactions for this voucher (using the voucher number).</para>
        ''' </summary>
        Public Property Transactions As IBusinessObjectCollection Implements IRefundAnalysis.Transactions
            Get
                ' The query runs only while nothing is cached. Later reads return the same
                ' collection even after VoucherNumber changes, and setting Transactions to Nothing
                ' makes the next read query again.
                If _ARTransactions Is Nothing Then
                    _ARTransactions = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")
                    ' Filters on the voucher number held at the time of the first read.
                    _ARTransactions.Filter.Add("VoucherNumber", Me._VoucherNumber)
                    ' The rows are loaded into the collection before it is cached and returned.
                    _ARTransactions.Fill()
                End If

                Return Me._ARTransactions
            End Get

            Set(ByVal Value As IBusinessObjectCollection)
                ' Replaces the cache without a query; a collection assigned here is returned as
                ' is, whatever voucher it holds.
                Me._ARTransactions = Value
            End Set
        End Property

        Private _OrderNumber As String
        Private _InvoiceNumber As String
        Private _VoucherNumber As String
        ''' <summary>
        ''' Left unset, TxnDate and CheckDate hold DateTime.MinValue, the default Visual Basic gives
        ''' DateTime fields.
        ''' </summary>
        Private _TxnDate As DateTime
        Private _VoucherLabelName As String
        ''' <summary>
        ''' The status code and its string form are separate fields; setting one leaves the other as
        ''' it was.
        ''' </summary>
        Private _VoucherStatusCode As ICode
        Private _VoucherStatusCodeString As String
        Private _Comments As String
        Private _VoucherMasterCustomerId As String
        ''' <summary>
        ''' Each customer is kept as a master id string plus a sub id integer that is 0 until set.
        ''' The voucher, bill-to, ship-to and receipt pairs are all set independently.
        ''' </summary>
        Private _VoucherSubCustomerId As Integer
        ''' <summary>
        ''' Check fields and credit card fields sit side by side; CreditCardFlag neither clears nor
        ''' requires either set.
        ''' </summary>
        Private _CheckNumber As String
        Private _CheckDate As DateTime
        Private _CreditCardFlag As Boolean
        Private _CCAuthorization As String
        Private _BillMasterCustomerId As String
        Private _BillSubCustomerId As Integer
        Private _ShipMasterCustomerId As String
        Private _ShipSubCustomerId As Integer
        Private _ReceiptMasterCustomerId As String
        Private _ReceiptSubCustomerId As Integer
        ''' <summary>
        ''' Set from outside; nothing here derives it from Transactions.
        ''' </summary>
        Private _RefundAmount As Decimal
        ''' <summary>
        ''' Cache behind Transactions; Nothing means not yet loaded.
        ''' </summary>
        Private _ARTransactions As IBusinessObjectCollection
        ''' <summary>
        ''' The owning list, whose BusinessContext supplies the org and org unit for every query
        ''' this object makes.
        ''' </summary>
        Private _Container As IRefundAnalysisList

        Public Property OrderNumber As String Implements Core.IRefundAnalysis.OrderNumber
            Get
                Return Me._OrderNumber
            End Get

            Set(Value As String)
                Me._OrderNumber = Value
            End Set
        End Property

        Public Property InvoiceNumber As String Implements Core.IRefundAnalysis.InvoiceNumber
            Get
                Return Me._InvoiceNumber
            End Get

            Set(Value As String)
                Me._InvoiceNumber = Value
            End Set
        End Property

        Public Property VoucherNumber As String Implements Core.IRefundAnalysis.VoucherNumber
            Get
                Return Me._VoucherNumber
            End Get

            Set(Value As String)
                Me._VoucherNumber = Value
            End Set
        End Property

        Public Property TxnDate As DateTime Implements Core.IRefundAnalysis.TxnDate
            Get
                Return Me._TxnDate
            End Get

            Set(Value As DateTime)
                Me._TxnDate = Value
            End Set
        End Property

        Public Property VoucherLabelName As String Implements Core.IRefundAnalysis.VoucherLabelName
            Get
                Return Me._VoucherLabelName
            End Get

            Set(Value As String)
                Me._VoucherLabelName = Value
            End Set
        End Property

        Public Property VoucherStatusCode As Core.ICode Implements Core.IRefundAnalysis.VoucherStatusCode
            Get
                Return Me._VoucherStatusCode
            End Get

            Set(Value As Core.ICode)
                Me._VoucherStatusCode = Value
            End Set
        End Property

        Public Property VoucherStatusCodeString As String Implements Core.IRefundAnalysis.VoucherStatusCodeString
            Get
                Return Me._VoucherStatusCodeString
            End Get

            Set(Value As String)
                Me._VoucherStatusCodeString = Value
            End Set
        End Property

        Public Property Comments As String Implements Core.IRefundAnalysis.Comments
            Get
                Return Me._Comments
            End Get

            Set(Value As String)
                Me._Comments = Value
            End Set
        End Property

        Public Property VoucherMasterCustomerId As String Implements Core.IRefundAnalysis.VoucherMasterCustomerId
            Get
                Return Me._VoucherMasterCustomerId
            End Get

            Set(Value As String)
                Me._VoucherMasterCustomerId = Value
            End Set
        End Property

        Public Property VoucherSubCustomerId As Integer Implements Core.IRefundAnalysis.VoucherSubCustomerId
            Get
                Return Me._VoucherSubCustomerId
            End Get

            Set(Value As Integer)
                Me._VoucherSubCustomerId = Value
            End Set
        End Property

        Public Property CheckNumber As String Implements Core.IRefundAnalysis.CheckNumber
            Get
                Return Me._CheckNumber
            End Get

            Set(Value As String)
                Me._CheckNumber = Value
            End Set
        End Property

        Public Property CheckDate As DateTime Implements Core.IRefundAnalysis.CheckDate
            Get
                Return Me._CheckDate
            End Get

            Set(Value As DateTime)
                Me._CheckDate = Value
            End Set
        End Property

        Public Property CreditCardFlag As Boolean Implements Core.IRefundAnalysis.CreditCardFlag
            Get
                Return Me._CreditCardFlag
            End Get

            Set(Value As Boolean)
                Me._CreditCardFlag = Value
            End Set
        End Property

        Public Property CCAuthorization As String Implements Core.IRefundAnalysis.CCAuthorization
            Get
                Return Me._CCAuthorization
            End Get

            Set(Value As String)
                Me._CCAuthorization = Value
            End Set
        End Property

        Public Property BillMasterCustomerId As String Implements Core.IRefundAnalysis.BillMasterCustomerId
            Get
                Return Me._BillMasterCustomerId
            End Get

            Set(Value As String)
                Me._BillMasterCustomerId = Value
            End Set
        End Property

        Public Property BillSubCustomerId As Integer Implements Core.IRefundAnalysis.BillSubCustomerId
            Get
                Return Me._BillSubCustomerId
            End Get
            Set(Value As Integer)
                Me._BillSubCustomerId = Value
            End Set
        End Property

        Public Property ShipMasterCustomerId As String Implements Core.IRefundAnalysis.ShipMasterCustomerId
            Get
                Return Me._ShipMasterCustomerId
            End Get
            Set(Value As String)
                Me._ShipMasterCustomerId = Value
            End Set
        End Property

        Public Property ShipSubCustomerId As Integer Implements Core.IRefundAnalysis.ShipSubCustomerId
            Get
                Return Me._ShipSubCustomerId
            End Get
            Set(Value As Integer)
                Me._ShipSubCustomerId = Value
            End Set
        End Property

        Public Property ReceiptMasterCustomerId As String Implements Core.IRefundAnalysis.ReceiptMasterCustomerId
            Get
                Return Me._ReceiptMasterCustomerId
            End Get

            Set(Value As String)
                Me._ReceiptMasterCustomerId = Value
            End Set
        End Property

        Public Property ReceiptSubCustomerId As Integer Implements Core.IRefundAnalysis.ReceiptSubCustomerId
            Get
                Return Me._ReceiptSubCustomerId
            End Get

            Set(Value As Integer)
                Me._ReceiptSubCustomerId = Value
            End Set
        End Property

        Public Property RefundAmount As Decimal Implements Core.IRefundAnalysis.RefundAmount
            Get
                Return Me._RefundAmount
            End Get

            Set(Value As Decimal)
                Me._RefundAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Reading an uncached Transactions while Container is still Nothing throws
        ''' NullReferenceException, since both GetCollection helpers read Container.BusinessContext.
        ''' </summary>
        Public Property Container As IRefundAnalysisList Implements Core.IRefundAnalysis.Container
            Get
                Return Me._Container
            End Get
            Set(value As IRefundAnalysisList)
                Me._Container = value
            End Set
        End Property


        ''' <summary>
        ''' [Global] is bracketed because Global is a Visual Basic keyword; the call passes the
        ''' container's org and org unit ahead of the namespace and type name.
        ''' </summary>
        Private Function GetCollection([Namespace] As NamespaceEnum, TypeName As String) As IBusinessObjectCollection
            Return [Global].GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
        End Function

        ''' <summary>
        ''' Same routing as the overload above, for a collection of a given type and name under a
        ''' parent object.
        ''' </summary>
        Private Function GetCollection(oType As Type, Name As String, ParentObject As IBusinessObject) As IBusinessObjectCollection
            Return [Global].GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
        End Function

        ''' <summary>
        ''' An auto-implemented property, so it has no field above and Dispose does not reset it.
        ''' </summary>
        Public Property PayPalFlag As Boolean Implements IRefundAnalysis.PayPalFlag

        ''' <summary>
        ''' Lets go of the loaded transactions and the container; RefundAnalysisList.Dispose calls it
        ''' for each item.
        ''' </summary>
        Public Sub Dispose()
            ' After this, reading Transactions queries again and, with Container now Nothing,
            ' throws, so a disposed item should not be read.
            _ARTransactions = Nothing
            _Container = Nothing
        End Sub
    End Class
End Namespace
