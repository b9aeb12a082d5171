' Holds one unapplied receipt's header values as plain stored properties and loads its detail
' lines on demand. Reading UnappliedReceiptDetailList calls the private GetCollection, which takes
' OrgId and OrgUnitId from Container's BusinessContext and asks CALNENIX.Global for the
' "ARUnappliedDetailViewList" collection. That collection is filtered by the current OrderNumber,
' filled, and then cached in a field. Callers must set Container, and normally OrderNumber, before
' the first read of the details. No property setter triggers a load or updates any other property.
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Common.Functions
Imports CALNENIX.DataAccess

Namespace AccountingInfo

    ''' <summary>
    ''' An unapplied receipt for an order. Its detail lines are loaded on first use.
    ''' </summary>
    <Serializable(), ComponentModel.ToolboxItem(False), ComponentModel.Bindable(True), ComponentModel.ListBindable(True)>
    Public Class UnappliedReceipt
        Implements IUnappliedReceipt

        Private _OrderNumber As String
        Private _TransactionDate As Date
        Private _ReceiptStatusCode As ICode
        Private _ReceiptStatusCodeString As String
        Private _CurrencyCode As ICode
        Private _CurrencyCodeString As String
        Private _ReceiptNumber As String
        Private _ReceiptLabelName As String
        Private _BaseAmount As Decimal
        Private _ActualAmount As Decimal
        Private _AvailableForTransfer As Decimal
        ''' <summary>
        ''' Nothing means the details have not been loaded yet, and the getter treats it as the
        ''' signal to load them.
        ''' </summary>
        Private _UnappliedReceiptDetailList As IBusinessObjectCollection
        Private _CreditCardFlag As Boolean

        ''' <summary>
        ''' GetCollection dereferences this field without checking it. If it is Nothing, the first
        ''' detail read throws NullReferenceException.
        ''' </summary>
        Private _Container As IUnappliedReceiptList

        ''' <summary>
        ''' Leaves every field at its default: strings and codes Nothing, amounts zero, the flag
        ''' False and no detail cache.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Container must be set before the first read, because loading takes the org context from
        ''' it. Details are filtered by the OrderNumber current at that moment. Later reads return
        ''' the same collection even if OrderNumber changes, and setting Nothing makes the next read
        ''' load again.
        ''' </summary>
        Public Property UnappliedReceiptDetailList() As IBusinessObjectCollection Implements IUnappliedReceipt.UnappliedReceiptDetailList
            Get
                If _UnappliedReceiptDetailList Is Nothing Then
                    ' Asks the org-scoped factory for the detail view collection. Only the first
                    ' GetCollection overload is used here.
                    _UnappliedReceiptDetailList = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARUnappliedDetailViewList")
                    ' The filter is added before Fill so the load is restricted to rows whose
                    ' OrderNumber matches this receipt's value at this moment.
                    _UnappliedReceiptDetailList.Filter.Add("OrderNumber", _OrderNumber)

                    ' Fill runs once for each cached collection. Later reads return it as loaded,
                    ' so database changes are not picked up until the field is set to Nothing.
                    _UnappliedReceiptDetailList.Fill()
                End If

                Return _UnappliedReceiptDetailList
            End Get
            Set(ByVal Value As IBusinessObjectCollection)
                ' Assigning a collection skips the load entirely.
                _UnappliedReceiptDetailList = Value
            End Set
        End Property

        Public Property OrderNumber() As String Implements IUnappliedReceipt.OrderNumber
            Get
                Return _OrderNumber
            End Get
            Set(ByVal Value As String)
                _OrderNumber = Value
            End Set
        End Property

        Public Property ReceiptNumber() As String Implements IUnappliedReceipt.ReceiptNumber
            Get
                Return _ReceiptNumber
            End Get
            Set(ByVal Value As String)
                _ReceiptNumber = Value
            End Set
        End Property

        Public Property TransactionDate() As Date Implements IUnappliedReceipt.TransactionDate
            Get
                Return _TransactionDate
            End Get
            Set(ByVal Value As Date)
                _TransactionDate = Value
            End Set
        End Property

        Public Property ReceiptStatusCode() As ICode Implements IUnappliedReceipt.ReceiptStatusCode
            Get
                ' The ICode and string forms of the status are stored separately, so setting one
                ' leaves the other unchanged.
                Return _ReceiptStatusCode
            End Get
            Set(ByVal Value As ICode)
                _ReceiptStatusCode = Value
            End Set
        End Property

        Public Property ReceiptStatusCodeString() As String Implements IUnappliedReceipt.ReceiptStatusCodeString
            Get
                Return _ReceiptStatusCodeString
            End Get
            Set(ByVal Value As String)
                _ReceiptStatusCodeString = Value
            End Set
        End Property

        Public Property CurrencyCode() As ICode Implements IUnappliedReceipt.CurrencyCode
            Get
                ' The currency is also held in two unlinked forms, here and in CurrencyCodeString.
                ' Callers must keep them consistent themselves.
                Return _CurrencyCode
            End Get
            Set(ByVal Value As ICode)
                _CurrencyCode = Value
            End Set
        End Property

        Public Property CurrencyCodeString() As String Implements IUnappliedReceipt.CurrencyCodeString
            Get
                Return _CurrencyCodeString
            End Get
            Set(ByVal Value As String)
                _CurrencyCodeString = Value
            End Set
        End Property

        Public Property ReceiptLabelName() As String Implements IUnappliedReceipt.ReceiptLabelName
            Get
                Return _ReceiptLabelName
            End Get
            Set(ByVal Value As String)
                _ReceiptLabelName = Value
            End Set
        End Property

        Public Property BaseAmount() As Decimal Implements IUnappliedReceipt.BaseAmount
            Get
                Return _BaseAmount
            End Get
            Set(ByVal Value As Decimal)
                _BaseAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' This property is not part of IUnappliedReceipt, so code holding only the interface
        ''' cannot reach it.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Property ActualAmount() As Decimal Implements IUnappliedReceipt.ActualAmount
            Get
                ' Declared with Implements IUnappliedReceipt.ActualAmount, so this value is
                ' reachable through the interface as well as through the class.
                Return _ActualAmount
            End Get
            Set(ByVal Value As Decimal)
                _ActualAmount = Value
            End Set
        End Property

        Public Property AvailableForTransfer() As Decimal Implements IUnappliedReceipt.AvailableForTransfer
            Get
                ' Stored as given rather than computed from BaseAmount or ActualAmount. For
                ' example, BaseAmount 100 and ActualAmount 80 place no limit on this value.
                Return _AvailableForTransfer
            End Get
            Set(ByVal Value As Decimal)
                _AvailableForTransfer = Value
            End Set
        End Property
        ''' <summary>
        ''' Supplies the business context used to load the detail collection.
        ''' </summary>
        Public Property Container() As IUnappliedReceiptList Implements IUnappliedReceipt.Container
            Get
                Return _Container
            End Get
            Set(ByVal value As IUnappliedReceiptList)
                ' Replacing the container after the details were loaded does not reload them. The
                ' cached collection keeps the earlier org scope.
                _Container = value
            End Set
        End Property

        Public Property CreditCardFlag() As Boolean Implements IUnappliedReceipt.CreditCardFlag
            Get
                Return _CreditCardFlag
            End Get
            Set(ByVal Value As Boolean)
                _CreditCardFlag = Value
            End Set
        End Property

        ''' <summary>
        ''' Both overloads resolve collections within the container's org and org unit, so Container
        ''' must not be Nothing.
        ''' </summary>
        Private Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As IBusinessObjectCollection
            ' Resolves the collection by namespace and type name within the container's org and
            ' org unit. Both IDs are read on every call, so the org scope is taken at load time.
            Return CALNENIX.Global.GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
        End Function
        Private Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As IBusinessObject) As IBusinessObjectCollection
            ' Passes a Type, a name and a parent business object through to the global factory,
            ' under the same org and org unit scope as the first overload.
            Return CALNENIX.Global.GetCollection(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
        End Function

    End Class
End Namespace
