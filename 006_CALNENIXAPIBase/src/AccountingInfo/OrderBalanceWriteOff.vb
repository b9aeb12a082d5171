#Region "Usings"

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.GeneralLedgerInfo

Imports System.ComponentModel
Imports System.Text

#End Region

Namespace AccountingInfo

    ''' <summary>
    ''' Allows to view and modify balances for AR account for given order.
    ''' Create AR and inter company transaction to adjust the balance for AR and PPL account in the system.
    ''' </summary>
    ''' <remarks>
    ''' <example>
    ''' Sample code to create and Pay/apply invoice
    ''' <code>
    ''' Dim OrderWriteOff as OrderBalanceWriteoff(OrgId,OrgUnitId)
    ''' OrderWriteOff.OrderNumber = ""
    ''' OrderWriteOff.OrderLineNumber = ""
    ''' OrderWriteOff.ActualWriteoffAmount =  w
    ''' OrderWriteOff.Account = "5567600303"
    ''' OrderWriteOff.Comments = " Testing"
    ''' 
    ''' If not OrderWriteOff.Process Then
    '''   txtIssues.Text = OrderWriteOff.ValidationIssues(0).Message
    '''   Exit sub        
    ''' End If
    ''' </code>
    ''' </example>
    ''' </remarks>
    <Serializable, _
    ListBindable(True), _
    Bindable(True), _
    ToolboxItem(False)> _
    Public Class OrderBalanceWriteoff
        Implements IOrderBalanceWriteoff


#Region "Initialization"

        ''' <summary>
        ''' Create a new instance of <see cref="OrderBalanceWriteoff"></see>.
        ''' </summary>
        ''' <param name="OrgId">Organization Identification</param>
        ''' <param name="OrgUnitId">Organizational Unit Identification</param>
        ''' <remarks>
        ''' Set the OrderNumber and OrderLineNumber to fill the object. The object is only
        ''' concerned with transfering a balance from a specific AR account to an order expense
        ''' account for an order exists in the system. It is not concerned with new order 
        ''' creation.
        ''' </remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New()

            ' Set first because BaseCurrency, TransactionDate and Batch all read OrgId from it,
            ' and the four-argument constructor fills straight after this.
            Me.BusinessContext = New BusinessContext(OrgId, OrgUnitId)

            _ValidationIssues = New IssuesCollection

        End Sub

        ''' <summary>
        ''' Create a new instance of <see cref="OrderBalanceWriteoff"></see>.
        ''' </summary>
        ''' <param name="OrgId">Organization Identification</param>
        ''' <param name="OrgUnitId">Organizational Unit Identification</param>
        ''' <param name="OrderNumber">Order Number</param>
        ''' <param name="OrderLineNumber">Order Line Number</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)

            Me.New(OrgId, OrgUnitId)

            ' When the line is not found, only the order and line numbers are set and Account
            ' stays empty.
            Me.Fill(OrderNumber, OrderLineNumber)

        End Sub


#End Region

#Region " Members"

        Private _CurrencyCode As String = String.Empty
        Private _Description As String = String.Empty
        Private _OrderNumber As String = String.Empty

        Private _BaseBalanceAmount, _BaseWriteoffAmount As Decimal
        Private _ActualBalanceAmount, _ActualWriteoffAmount As Decimal
        Private _TransactionDate As DateTime
        Private _IsUnAppliedReceipt As Boolean
        Private _Xrate As Decimal = Decimal.One
        Private _XrateDate As DateTime

        Private _ARTransactions As IARTransactions = Nothing
        Private _ValidationIssues As IIssuesCollection = Nothing

        Private _LineTotalAmount As Decimal
        Private _ExistingWriteOffAmountExcludingAdvanceWriteOff As Decimal
        Private _ExistingWriteOffAmount As Decimal
        Private _LineStatusCode As String

#End Region

#Region " Properties"

#Region "New properties"
        ''' <summary>
        ''' Display currency related controls 
        ''' </summary>
        ''' <value>True/False</value>
        ''' <returns>True/False</returns>
        ''' <remarks>
        ''' Return value is set to False when CurrencyCode is set to Base Currency for an Organization
        ''' </remarks>
        Public Property DisplayBaseCurrencyControls As Boolean Implements IOrderBalanceWriteoff.DisplayBaseCurrencyControls

        ''' <summary>
        ''' Gets / Sets the Line Number for an Order
        ''' </summary>
        Public Property OrderLineNumber As Integer Implements IOrderBalanceWriteoff.OrderLineNumber

        ''' <summary>
        ''' Invoice Number 
        ''' </summary>
        Public Property InvoiceNumber As String = String.Empty Implements IOrderBalanceWriteoff.InvoiceNumber

        ''' <summary>
        ''' Gets / recommends a valid write-off account for a given order in an organization
        ''' </summary>
        ''' <value>String value of Account Number</value>
        Public Property Account As String = String.Empty Implements IOrderBalanceWriteoff.Account

        ''' <summary>
        ''' Gets Description for a given Account
        ''' </summary>
        Public Property AccountDescription As String = String.Empty Implements IOrderBalanceWriteoff.AccountDescription

        ''' <summary>
        ''' Calculated in Base Currency 
        ''' </summary>
        ''' <value>Decimal value</value>
        ''' <returns>Decimal value</returns>
        ''' <remarks>
        ''' New Balance will be the sum of the final Write - Off Amount adjusted to the existing
        ''' balance for the line
        ''' </remarks>
        Public Property BaseNewBalanceAmount As Decimal Implements IOrderBalanceWriteoff.BaseNewBalanceAmount

        ''' <summary>
        ''' Calculated in Order Currency
        ''' </summary>
        ''' <value>Decimal value</value>
        ''' <returns>Decimal value</returns>
        ''' <remarks>
        ''' New Balance will be the sum of the final Write - Off Amount adjusted to the existing
        ''' balance for the line
        ''' </remarks>
        Public Property ActualNewBalanceAmount As Decimal Implements IOrderBalanceWriteoff.ActualNewBalanceAmount

        ''' <summary>
        ''' Write-Off Comments
        ''' </summary>
        Public Property Comments As String = String.Empty Implements IOrderBalanceWriteoff.Comments

        ''' <summary>
        ''' Gets / Sets the <see cref="BusinessContext"></see> of this object.
        ''' </summary>
        ''' <value>Write Business Context info</value>
        ''' <returns>Read Business Context Info</returns>
        Public Property BusinessContext As BusinessContext Implements IOrderBalanceWriteoff.BusinessContext


        ''' <summary>
        ''' Gets/sets Order Date value
        ''' </summary>
        Public Property OrderDate As DateTime = DateTime.MinValue Implements IOrderBalanceWriteoff.OrderDate

        ''' <summary>
        ''' Gets/Sets the posted InvoiceDate to the object
        ''' </summary>
        Public Property InvoiceDate As DateTime = DateTime.MinValue Implements IOrderBalanceWriteoff.InvoiceDate

        ''' <summary>
        ''' Set true / false if the Invoice is posted
        ''' </summary>
        ''' <value>True / False returns if Invoice is Posted</value>
        Public Property InvoicePostedFlag As Boolean = False Implements IOrderBalanceWriteoff.InvoicePostedFlag

        ''' <summary>
        ''' Gets key data after queried from the database for the given 
        ''' order
        ''' </summary>
        ''' <remarks>
        ''' key data will be returned in the result table
        ''' </remarks>
        Public Property Result As DataRow Implements IOrderBalanceWriteoff.Result

        ''' <summary>
        ''' Gets and sets CompanyNumber value
        ''' </summary>
        Public Property CompanyNumber As String = String.Empty Implements IOrderBalanceWriteoff.CompanyNumber

        ''' <summary>
        ''' Gets and sets Product Id
        ''' </summary>
        Public Property ProductId As Long = 0 Implements IOrderBalanceWriteoff.ProductId

        ''' <summary>
        ''' Get and sets Subsystem
        ''' </summary>
        Public Property Subsystem As String = String.Empty Implements IOrderBalanceWriteoff.Subsystem


        ''' <summary>
        ''' Gets and sets Bill Master Customer Id
        ''' </summary>
        Public Property BillMasterCustomerId As String = String.Empty Implements IOrderBalanceWriteoff.BillMasterCustomerId

        ''' <summary>
        ''' Gets / sets the BillSubCustomerId 
        ''' </summary>
        Public Property BillSubCustomerId As Integer = 0 Implements IOrderBalanceWriteoff.BillSubCustomerId

        ''' <summary>
        ''' Gets / sets Ship To Master CustomerId
        ''' </summary>
        Public Property ShipMasterCustomerId As String = String.Empty Implements IOrderBalanceWriteoff.ShipMasterCustomerId

        ''' <summary>
        ''' Gets / sets ShipSubCustomerId to the object
        ''' </summary>
        Public Property ShipSubCustomerId As Integer Implements IOrderBalanceWriteoff.ShipSubCustomerId

        ''' <summary>
        ''' Gets / sets AR Account for the object
        ''' </summary>
        Public Property ARPPLAccount As String = String.Empty Implements IOrderBalanceWriteoff.ARPPLAccount

        ''' <summary>
        ''' Gets / Sets the AR PP account for that order
        ''' </summary>
        Public Property ARPPLAccountCompany As String = String.Empty Implements IOrderBalanceWriteoff.ARPPLAccountCompany
        ''' <summary>
        ''' Gets / sets the Function Code
        ''' </summary>
        Public Property ARPPLAccountFunctionCode As String = String.Empty Implements IOrderBalanceWriteoff.ARPPLAccountFunctionCode

#End Region

#Region "Existing Properties"
        ''' <summary>
        ''' Gets / sets OrderNumber
        ''' </summary>
        Public Property OrderNumber As String Implements IOrderBalanceWriteoff.OrderNumber
            Get

                Return _OrderNumber
            End Get
            Set(ByVal Value As String)

                _OrderNumber = Value

                ' IsUnAppliedReceipt is set only here, from a leading "0" in the order number; a
                ' null or empty number counts as an invoiced order. It chooses the query in
                ' FillFromDatabase, the default account lookup and the validation branch, so
                ' OrderNumber must be set before any of those run.
                _IsUnAppliedReceipt = If(String.IsNullOrEmpty(_OrderNumber), _
                                        False, _OrderNumber.StartsWith("0"))

            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the <see cref="IOrderBalanceWriteoff.CurrencyCode"></see>
        ''' </summary>
        ''' <value>String value for CurrencyCode</value>
        ''' <returns>String value</returns>
        ''' <remarks>
        ''' Returns Base Currency if code has no set
        ''' </remarks>
        Public Property CurrencyCode As String Implements IOrderBalanceWriteoff.CurrencyCode
            Get
                'Return Base Currency
                If String.IsNullOrEmpty(_CurrencyCode) Then

                    ' An empty code reads as the organization's base currency.
                    Return BaseCurrency

                End If

                Return _CurrencyCode
            End Get
            Set(ByVal Value As String)

                ' BaseCurrency reads the org's cached currency through BusinessContext, which the
                ' constructor sets first. An empty code or the base code hides the base-currency
                ' controls.
                _CurrencyCode = Value

                'Set DisplayBaseCurrencyControls to False if CurrencyCode is same as Base Currency
                If String.IsNullOrEmpty(Value) OrElse Value = BaseCurrency Then
                    DisplayBaseCurrencyControls = False
                Else
                    DisplayBaseCurrencyControls = True
                End If

            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the <see cref="IOrderBalanceWriteoff.Xrate"></see>
        ''' </summary>
        ''' <remarks>
        ''' If Xrate is not set then One is returned
        ''' </remarks>
        Public Property Xrate As Decimal Implements IOrderBalanceWriteoff.Xrate
            Get

                ' A stored rate of zero or below reads as one, so the divisions by Xrate in
                ' ActualWriteoffAmount and AddARTransactionAndDetails never divide by zero.
                If _Xrate <= Decimal.Zero Then

                    Return Decimal.One

                End If

                Return _Xrate
            End Get
            Set(ByVal value As Decimal)
                _Xrate = value
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the <see cref="IOrderBalanceWriteoff.XrateDate"></see>
        ''' </summary>
        ''' <remarks>
        ''' If XrateDate is not set the Current Server DateTime is returned
        ''' The XrateDate should generally be the OrderDate
        ''' </remarks>
        Public Property XrateDate As DateTime Implements IOrderBalanceWriteoff.XrateDate
            Get

                ' An unset rate date reads as the server's current date.
                If _XrateDate = DateTime.MinValue Then

                    Return ServerDateTime.Date

                End If

                Return _XrateDate
            End Get
            Set(ByVal value As DateTime)
                _XrateDate = value
            End Set
        End Property

        ''' <summary>
        ''' Gets and sets the <see cref="IOrderBalanceWriteoff.BaseBalanceAmount"></see>
        ''' </summary>
        ''' <remarks>
        ''' Base Write-off amount will be same as base balance amount times minus one
        ''' </remarks>
        Public Property BaseBalanceAmount As Decimal Implements IOrderBalanceWriteoff.BaseBalanceAmount
            Get
                Return _BaseBalanceAmount
            End Get
            Set(ByVal Value As Decimal)

                _BaseBalanceAmount = Value

                ' Assigns the field directly, so BaseNewBalanceAmount is not recalculated here;
                ' only the BaseWriteoffAmount setter does that.
                _BaseWriteoffAmount = Value * -1

            End Set
        End Property

        ''' <summary>
        ''' Gets / sets the <see cref="IOrderBalanceWriteoff.BaseWriteoffAmount"></see>
        ''' </summary>
        ''' <remarks>
        ''' By defaul Write-Off amount should be same as order balance with negative sign
        ''' </remarks>
        Public Property BaseWriteoffAmount As Decimal Implements IOrderBalanceWriteoff.BaseWriteoffAmount
            Get

                Return _BaseWriteoffAmount
            End Get
            Set(ByVal Value As Decimal)

                _BaseWriteoffAmount = Value

                ' Reads the balance as it stands, so BaseBalanceAmount has to be set first: 120.00
                ' plus -20.00 gives 100.00.
                BaseNewBalanceAmount = BaseBalanceAmount + BaseWriteoffAmount

            End Set
        End Property

        ''' <summary>
        ''' Gets / sets the <see cref="IOrderBalanceWriteoff.ActualBalanceAmount"></see>
        ''' </summary>
        ''' <remarks>
        ''' Actual Balance amount with Order Currency
        ''' Actual Write-Off amount will be same as Actual Balance amount * -1
        ''' </remarks>
        Public Property ActualBalanceAmount As Decimal Implements IOrderBalanceWriteoff.ActualBalanceAmount
            Get
                Return _ActualBalanceAmount
            End Get
            Set(ByVal Value As Decimal)

                _ActualBalanceAmount = Value
                ' Same default on the order-currency side. BaseWriteoffAmount and
                ' ActualNewBalanceAmount are not recomputed here, so ActualWriteoffAmount is set
                ' after the balance.
                _ActualWriteoffAmount = Value * -1

            End Set
        End Property

        ''' <summary>
        ''' Gets / sets the <see cref="IOrderBalanceWriteoff.ActualWriteoffAmount"></see>
        ''' </summary>
        ''' <remarks>
        ''' Actual Write-Off amount will be same as Actual Balance amount * -1
        ''' </remarks>
        Public Property ActualWriteoffAmount As Decimal Implements IOrderBalanceWriteoff.ActualWriteoffAmount
            Get
                Return _ActualWriteoffAmount
            End Get
            Set(ByVal Value As Decimal)

                ' The base write-off and ActualNewBalanceAmount are worked out from this value
                ' when it is set. Xrate, CurrencyCode and ActualBalanceAmount must already hold
                ' their final values, because changing Xrate later does not recompute
                ' BaseWriteoffAmount. The base is the actual amount divided by Xrate and rounded
                ' by CurrencyCode: -150.00 at Xrate 1.25 gives -120.00.
                _ActualWriteoffAmount = Value

                'Calcluate Base Amount
                _BaseWriteoffAmount = CALNENIX.Common.Currency.Round(ActualWriteoffAmount / Xrate, CurrencyCode)

                ' Uses the value just stored, so the new balance is balance plus write-off. A
                ' balance of 250.00 with a write-off of -100.00 leaves 150.00.
                _ActualNewBalanceAmount = ActualBalanceAmount + ActualWriteoffAmount

            End Set
        End Property

        ''' <summary>
        ''' Gets / sets the <see cref="IOrderBalanceWriteoff.TransactionDate"></see>
        ''' </summary>
        ''' <remarks>
        ''' If TransactionDate is not set then the current ServerDateTime is returned
        ''' </remarks>
        Public Property TransactionDate As DateTime Implements IOrderBalanceWriteoff.TransactionDate
            Get
                'Return Transaction Date of Batch If the TransactionDate is not set by the Property User and Batch Type is Adjustment
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso
                    [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.
                    ToString = "ADJUSTMENT" Then

                    ' When an ADJUSTMENT batch exists for the org and unit, its date wins over any
                    ' value given to the setter. The server date is used only when there is no
                    ' such batch and no date was set.
                    Return [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate

                End If

                If _TransactionDate = DateTime.MinValue Then

                    Return App.ServerDateTime.Date

                End If

                Return _TransactionDate
            End Get
            Set(ByVal Value As DateTime)
                _TransactionDate = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Batch Id of the Financial Transaction. This is one-to-one relationship
        ''' </summary>
        ''' <value>String value of the Batch Id</value>
        ''' <returns>String value</returns>
        Public ReadOnly Property Batch As String Implements IOrderBalanceWriteoff.Batch
            Get
                'Return Batch Id
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) _
                AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToString = "ADJUSTMENT" Then

                    Return [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                End If

                ' Empty unless an ADJUSTMENT batch exists for the org and unit.
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Gets the BaseCurrency for an Organization
        ''' </summary>
        ''' <value>String values for BaseCurrency</value>
        ''' <returns>String values for Base Currency</returns>
        Public ReadOnly Property BaseCurrency As String Implements IOrderBalanceWriteoff.BaseCurrency
            Get
                'Return Base Currency
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString

            End Get
        End Property

        ''' <summary>
        ''' Gets / sets <see cref="IOrderBalanceWriteoff.ARTransactions"></see>
        ''' </summary>
        ''' <value>
        ''' Accept object of the type IARTransactions
        ''' </value>
        Public Property ARTransactions As IBusinessObjectCollection Implements IOrderBalanceWriteoff.ARTransactions
            Get

                Return _ARTransactions

            End Get
            Set(ByVal value As IBusinessObjectCollection)

                ' Any other collection type is ignored without error; Nothing clears the
                ' collection.
                If value Is Nothing OrElse TypeOf value Is IARTransactions Then

                    _ARTransactions = DirectCast(value, IARTransactions)

                End If

            End Set
        End Property

        ''' <summary>
        ''' Get the Boolean value. If True then Order Line is Unapplied Receipt (OrderNumber begins with "0"),
        ''' If false then it is invoiced order.
        ''' </summary>
        ''' <returns>True / False</returns>
        Public ReadOnly Property IsUnAppliedReceipt As Boolean Implements IOrderBalanceWriteoff.IsUnAppliedReceipt
            Get
                Return _IsUnAppliedReceipt
            End Get

        End Property

        ''' <summary>
        ''' Gets the <see cref="IIssuesCollection"></see>
        ''' </summary>
        ''' <remarks>
        ''' Set the validation <see cref="Validation.IIssue"></see>
        ''' </remarks>
        Public ReadOnly Property ValidationIssues As IIssuesCollection Implements IOrderBalanceWriteoff.ValidationIssues
            Get

                Return _ValidationIssues

            End Get
        End Property

        ''' <summary>
        ''' To be set by Order line level total amount, used for validation
        ''' </summary>
        Public Property LineTotalAmount As Decimal Implements IOrderBalanceWriteoff.LineTotalAmount
            Get
                Return _LineTotalAmount
            End Get
            Set(ByVal Value As Decimal)
                _LineTotalAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets / Sets Existing ExistingWriteOffAmount excluding advance actual
        ''' write off for an order
        ''' </summary>
        Public Property ExistingWriteOffAmountExcludingAdvanceWriteOff As Decimal Implements IOrderBalanceWriteoff.ExistingWriteOffAmountExcludingAdvanceWriteOff
            Get
                Return _ExistingWriteOffAmountExcludingAdvanceWriteOff
            End Get
            Set(ByVal Value As Decimal)
                _ExistingWriteOffAmountExcludingAdvanceWriteOff = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets / Sets the existing write-off amount for an order
        ''' </summary>
        Public Property ExistingWriteOffAmount As Decimal Implements IOrderBalanceWriteoff.ExistingWriteOffAmount
            Get
                Return _ExistingWriteOffAmount
            End Get
            Set(ByVal Value As Decimal)
                _ExistingWriteOffAmount = Value
            End Set
        End Property

#End Region
#End Region

#Region "Methods"

        ''' <summary>
        ''' Loads the <see cref="OrderBalanceWriteoff"></see> with the given <paramref name="OrderNumber"></paramref> and <paramref name="OrderLineNumber"></paramref>.
        ''' </summary>
        ''' <param name="OrderNumber">String value for OrderNumber</param>
        ''' <param name="OrderLineNumber">Integer value for OrderLineNumber</param>
        ''' <remarks>
        ''' Order Number should not be empty and can not be less than 2 digit
        ''' </remarks>
        Public Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) Implements IOrderBalanceWriteoff.Fill

            ' Database path. Of the two Fill overloads, only this one sets the line status that
            ' Validate checks.
            FillFromDatabase(OrderNumber, OrderLineNumber)

        End Sub

        ''' <summary>
        ''' Loads the <see cref="OrderBalanceWriteoff"></see> with the Order/OrderLine 
        ''' information.
        ''' </summary>
        ''' <param name="OrderLine">Instance of the object having type of <see cref="CALNENIX.API.OrderInfo.IOrderDetail"></see></param>
        Public Sub Fill(ByVal OrderLine As CALNENIX.API.Core.IBusinessObject) Implements IOrderBalanceWriteoff.Fill

            ' Anything other than an IOrderDetail is ignored. LineBalanceAmount supplies both the
            ' base and the actual balance, and the AR account is passed with function code "AR".
            If OrderLine IsNot Nothing AndAlso TypeOf OrderLine Is CALNENIX.API.OrderInfo.IOrderDetail Then

                With DirectCast(OrderLine, CALNENIX.API.OrderInfo.IOrderDetail)

                    FillInfomration(.OrderNumber, .OrderLineNumber, .OrderMaster.BillMasterCustomerId, .OrderMaster.BillSubCustomerId,
                                    .ShipMasterCustomerId, .ShipSubCustomerId, .Subsystem, .OrderMaster.OrderDate, .LineBalanceAmount,
                                    .LineBalanceAmount,
                                    .CurrencyCode, .Xrate, .XrateDate, .ARAccount, "AR", .ProductId, .InvoiceNumber, .InvoiceDate,
                                    .InvoicePostedFlag,
                                    .ActualTotalAmount, .WriteOffAmountExcludingAdvanceWriteOff, .WriteOffAmount)

                End With

            End If

        End Sub

        ''' <summary>
        ''' Add an ARTransaction to the object and also if required different lines with inter 
        ''' company transactions
        ''' </summary>
        ''' <returns>True / False</returns>
        Public Function AddARTransactionAndDetails() As Boolean Implements IOrderBalanceWriteoff.AddARTransactionAndDetails


            'Initialize required CalnenixObject variables
            Dim CurrentARTXN As IARTransaction = Nothing
            Dim ARTXNDetail As IARTransactionDetail = Nothing

            Dim Result As Boolean = False

            'Validate proposed writeoff before read existing ARTransaction
            If Not Validate() Then

                ' Validation runs before the collection is fetched, so a failure returns with
                ' ARTransactions unchanged; it is Nothing when called from Process.
                Return False

            End If

            'Read existing ARTransaction and locate the Write-off line and
            'update it with the amount. Otherwise create it.
            If ARTransactions Is Nothing Then
                ARTransactions = GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _
                                               NamespaceEnum.AccountingInfo, "ARTransactions")
            Else

                ' Every unchanged transaction of type "5" in a caller-supplied collection gets the
                ' current write-off amount. Type "5" is the code the fill query counts as existing
                ' write-off. The detail with function code "AR" takes the header base amount and
                ' every other detail takes its negative. No intercompany details are added on this
                ' path.
                For Each CurrentARTXN In ARTransactions

                    If CurrentARTXN.ObjectState = BusinessObjectState.UnChanged AndAlso CurrentARTXN.TransactionTypeCodeString = "5" Then

                        CurrentARTXN.ActualAmount = Me.ActualWriteoffAmount
                        ' Rounded in the base currency: -150.00 at Xrate 1.25 gives -120.00.
                        CurrentARTXN.BaseAmount = CALNENIX.Common.Currency.Round(CurrentARTXN.ActualAmount / Me.Xrate, Me.BaseCurrency)

                        Result = True

                        For Each ARTXNDetail In CurrentARTXN.Details
                            If ARTXNDetail.TransactionFunctionCode = "AR" Then
                                ARTXNDetail.BaseAmount = CurrentARTXN.BaseAmount
                            Else
                                ARTXNDetail.BaseAmount = CurrentARTXN.BaseAmount * -1
                            End If
                        Next
                    End If
                Next
            End If

            If Result = False Then

                'Add the item to the collection and set to Dirty
                CurrentARTXN = DirectCast(ARTransactions, IARTransactions).AddNew

                With CurrentARTXN

                    .OrderNumber = Me.OrderNumber
                    .OrderLineNumber = Me.OrderLineNumber
                    .ProductId = Me.ProductId
                    .Subsystem = Me.Subsystem
                    .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication")
                    .OrganizationId = Me.BusinessContext.OrgId
                    .OrganizationUnitId = Me.BusinessContext.OrgUnitId
                    .InvoiceNumber = Me.InvoiceNumber
                    .InvoiceDate = Me.InvoiceDate
                    .BillMasterCustomerId = Me.BillMasterCustomerId
                    .BillSubCustomerId = Me.BillSubCustomerId
                    .ShipMasterCustomerId = Me.ShipMasterCustomerId
                    .ShipSubCustomerId = Me.ShipSubCustomerId
                    .TransactionDate = Me.TransactionDate
                    ' The same code the update loop above looks for and the fill query counts as
                    ' existing write-off.
                    .TransactionTypeCode = .TransactionTypeCode.List("5").ToCodeObject
                    .Xrate = Me.Xrate
                    .XrateDate = Me.XrateDate
                    .ActualCurrencyCode = Me.CurrencyCode
                    .ActualAmount = Me.ActualWriteoffAmount
                    .BaseAmount = CALNENIX.Common.Currency.Round(.ActualAmount / Me.Xrate, Me.BaseCurrency)
                    ' Created as posted with GL transaction number 0. Batch carries an id only
                    ' when an ADJUSTMENT batch exists and is empty otherwise.
                    .PostedFlag = True
                    .Comments = Me.Comments
                    .GLTransactionNumber = 0
                    .Batch = Me.Batch


                    ARTXNDetail = .Details.AddNew
                    With ARTXNDetail
                        .Account = Me.Account
                        ' The two details always cancel: with a header base amount of -120.00, the
                        ' WRITEOFF detail gets 120.00 and the AR/PPL detail gets -120.00.
                        .BaseAmount = CurrentARTXN.BaseAmount * -1
                        .TransactionFunctionCode = "WRITEOFF"
                        ' Validate fills CompanyNumber and fails when it comes back empty, so on
                        ' this path the value is already present and this lookup does not change
                        ' it.
                        If String.IsNullOrEmpty(Me.CompanyNumber) Then
                            Me.CompanyNumber = GetCompanyForAccount(Me.Account)
                        End If
                        .CompanyNumber = Me.CompanyNumber
                    End With

                    ARTXNDetail = .Details.AddNew
                    With ARTXNDetail
                        .BaseAmount = CurrentARTXN.BaseAmount
                        .Account = Me.ARPPLAccount
                        .TransactionFunctionCode = Me.ARPPLAccountFunctionCode
                        If String.IsNullOrEmpty(Me.ARPPLAccountCompany) Then
                            Me.ARPPLAccountCompany = GetCompanyForAccount(Me.ARPPLAccount)
                        End If

                        .CompanyNumber = Me.ARPPLAccountCompany
                    End With

                End With

                'Add the InterCompany amounts to the AR transactions
                If Not InterCompanyTransfers(CurrentARTXN, ARPPLAccount) Then

                    ' Reached when the AR/PPL account has no active company. The new transaction
                    ' stays in the collection, but Process does not save it.
                    GenericError.Assert(True, Me, String.Empty, "Unable to perform inter company transfers")
                    Return False

                End If

            End If


            ' Also returned on the update path, where no intercompany details are added.
            Return True

        End Function

        ''' <summary>
        ''' Processes the collection and saves the 
        ''' information to the database. 
        ''' </summary>
        ''' <returns>
        ''' True, if all the information is successfuly saved. False otherwise.
        ''' </returns>
        ''' <remarks>
        ''' <example>
        ''' Code to create payment/apply invoice:
        ''' <code>
        ''' Dim OrderWriteOff as OrderBalanceWriteoff(OrgId,OrgUnitId)
        ''' OrderWriteOff.OrderNumber = ""
        ''' OrderWriteOff.OrderLineNumber = ""
        ''' OrderWriteOff.ActualWriteoffAmount =  w
        ''' OrderWriteOff.Account = "5567600303"
        ''' OrderWriteOff.Comments = " Testing"
        ''' 
        ''' If not OrderWriteOff.Process Then
        '''   txtIssues.Text = OrderWriteOff.ValidationIssues(0).Message
        '''   Exit sub        
        ''' End If
        ''' </code>
        ''' </example>
        ''' </remarks>
        Public Function Process() As Boolean Implements IOrderBalanceWriteoff.Process

            Dim ValidationMessage As String = String.Empty

            ' Clearing the collection makes AddARTransactionAndDetails fetch a fresh, empty
            ' ARTransactions on every Process call. The update-in-place loop there therefore runs
            ' only for callers that assign ARTransactions and call AddARTransactionAndDetails
            ' themselves.
            ARTransactions = Nothing

            ' Save runs only when the transaction was built. When Validate failed, ARTransactions
            ' is still Nothing, so the generic message is asserted after the validation message.
            If AddARTransactionAndDetails() AndAlso ARTransactions.Save() Then

                Return True

            Else
                If ARTransactions IsNot Nothing AndAlso DirectCast(ARTransactions.ValidationIssues, IIssuesCollection).Count > 0 Then

                    ValidationMessage = ARTransactions.ValidationIssues(0).Message

                Else

                    ValidationMessage = "Unable to save transactions."

                End If

                GenericError.Assert(True, Me, String.Empty, ValidationMessage)

                Return False
            End If

        End Function


#Region "Additional Validation Check Methods"

        ''' <summary>
        ''' Valid the proposed im and actual amounts to be written off. Also if the transaction date
        ''' entered is to be used to write off the amounts.
        ''' </summary>       
        ''' <returns><c>true</c> if the validation succeeded; <c>false</c> otherwise.</returns>
        Private Function Validate() As Boolean

            Dim ValidationMessage As String = String.Empty
            Dim CurrentPeriod As DateTime
            ' Issues are cleared on each run, so only the messages from this validation remain.
            ValidationIssues.RemoveAll()

            'Validate if Order has any invoice and it in posted status

            If Not IsUnAppliedReceipt Then

                If Me.InvoiceNumber.Length = 0 Then

                    ValidationMessage = "Write-off is invalid for non invoiced order."

                ElseIf Not Me.InvoicePostedFlag Then

                    ValidationMessage = "Write-off is invalid for order line where invoice is not posted."

                ElseIf LineTotalAmount = 0 AndAlso Not CALNENIX.Common.Utilities.StringInArr(Me._LineStatusCode, {"C", "R"}) Then

                    ValidationMessage = "Write-off is invalid for order line where line amount is 0."

                End If

                If Not String.IsNullOrEmpty(ValidationMessage) Then

                    GenericError.Assert(True, Me, String.Empty, ValidationMessage)

                    Return False

                End If

            End If

            ' A zero write-off is rejected for both kinds of order before any balance rule is
            ' applied.
            If ActualWriteoffAmount = 0 Then

                ValidationMessage = "Amount to write-off cannot be zero"

            ElseIf IsUnAppliedReceipt Then

                ' Receipt rules: the write-off must move the balance toward zero without crossing
                ' it. With a balance of -80.00, 50.00 is accepted and leaves -30.00, while 100.00
                ' is rejected because it would leave 20.00. Loaded receipt balances are never
                ' positive, so the positive-balance checks apply only when ActualBalanceAmount was
                ' assigned directly.
                If ActualBalanceAmount > 0 AndAlso ActualWriteoffAmount > 0 Then

                    ValidationMessage = "Order balance for line is positive, the amount to write-off should be negative."

                ElseIf ActualBalanceAmount > 0 AndAlso ActualWriteoffAmount + ActualBalanceAmount < 0 Then

                    ValidationMessage = "Order balance for line after write-off will be negative."

                ElseIf ActualBalanceAmount < 0 AndAlso ActualWriteoffAmount < 0 Then

                    ValidationMessage = "Amount to write-off should be positive."

                ElseIf ActualBalanceAmount < 0 AndAlso ActualWriteoffAmount + ActualBalanceAmount > 0 Then

                    ValidationMessage = "Amount to write-off cannot be more than availabe amount."

                ElseIf ActualBalanceAmount = 0 Then

                    ValidationMessage = "Availabe amount is zero. Cannot process write-off."
                End If

            ElseIf ActualBalanceAmount = 0 Then


                ' Invoiced line with a zero balance. Lines with status "C" or "R" cannot be
                ' written off at all. A negative write-off may not take line total plus all
                ' write-offs below zero: with a line total of 200.00 and existing write-offs of
                ' -150.00, -50.00 is allowed and -60.00 is rejected. A positive write-off may only
                ' reverse earlier write-offs that exclude advance ones: with -40.00 of those,
                ' 40.00 is accepted and 50.00 is rejected.
                If CALNENIX.Common.Utilities.StringInArr(Me._LineStatusCode, {"C", "R"}) Then
                    ValidationMessage = "Order balance for line is zero.Cannot process write-off."

                ElseIf ActualWriteoffAmount < 0 AndAlso LineTotalAmount + ExistingWriteOffAmount + ActualWriteoffAmount < 0 Then

                    ValidationMessage = "Amount of all the write-off cannot be more than line amount."
                ElseIf ActualWriteoffAmount > 0 AndAlso ActualWriteoffAmount + ExistingWriteOffAmountExcludingAdvanceWriteOff > 0 Then

                    ValidationMessage = "Positive write-off ammount cannot exceed from existing write-off amount."
                End If


            ElseIf ActualBalanceAmount < 0 Then

                ' Negative balance. Negative write-offs obey the same line-total limit, except on
                ' lines with status "C" or "R". A positive write-off may not take the balance
                ' above zero when there is no earlier negative write-off, or when the earlier
                ' write-offs equal the balance.
                If ActualWriteoffAmount < 0 AndAlso LineTotalAmount + ExistingWriteOffAmount + ActualWriteoffAmount < 0 Then

                    If Not CALNENIX.Common.Utilities.StringInArr(Me._LineStatusCode, {"C", "R"}) Then


                        ValidationMessage = "Amount of all the write-off cannot be more than line amount."
                    End If


                ElseIf ActualWriteoffAmount > 0 AndAlso (ExistingWriteOffAmount >= 0 OrElse
                                        ExistingWriteOffAmount = ActualBalanceAmount) AndAlso
                                        ActualWriteoffAmount + ActualBalanceAmount > 0 Then

                    ValidationMessage = "Order balance for line after write-off will be positive."

                ElseIf ActualWriteoffAmount > 0 AndAlso ExistingWriteOffAmount < 0 AndAlso
                    ExistingWriteOffAmountExcludingAdvanceWriteOff < ActualBalanceAmount AndAlso
                    ExistingWriteOffAmountExcludingAdvanceWriteOff + ActualWriteoffAmount > 0 Then

                    ' When earlier write-offs differ from the balance, a reversal is capped as
                    ' follows. If the write-offs excluding advance ones are below the balance, the
                    ' cap is those write-offs; otherwise it is the balance. With a balance of
                    ' -30.00 and -50.00 of such write-offs, 45.00 is accepted and 55.00 is
                    ' rejected.
                    ValidationMessage = "Write-off reversal should not exceed from existing write-off amount."

                ElseIf ActualWriteoffAmount > 0 AndAlso ExistingWriteOffAmount < 0 AndAlso
                ExistingWriteOffAmountExcludingAdvanceWriteOff > ActualBalanceAmount AndAlso
                ActualBalanceAmount + ActualWriteoffAmount > 0 Then

                    ValidationMessage = "Order balance for line after write-off will be positive."

                End If

            ElseIf ActualBalanceAmount > 0 Then

                ' Positive balance. Negative write-offs obey the line-total limit, except on lines
                ' with status "C" or "R". A positive write-off needs an earlier negative write-off
                ' and may not exceed the write-offs that exclude advance ones.
                If ActualWriteoffAmount < 0 AndAlso LineTotalAmount + ExistingWriteOffAmount + ActualWriteoffAmount < 0 Then

                    If Not CALNENIX.Common.Utilities.StringInArr(Me._LineStatusCode, {"C", "R"}) Then

                        ValidationMessage = "Amount of all the write-off cannot be more than line amount."
                    End If

                ElseIf ActualWriteoffAmount > 0 AndAlso ExistingWriteOffAmount >= 0 Then

                    ValidationMessage = "Order balance is positive and no write-off available for reversal, positive write-off not allowed."

                ElseIf ActualWriteoffAmount > 0 AndAlso ExistingWriteOffAmount < 0 AndAlso
                    ActualWriteoffAmount + ExistingWriteOffAmountExcludingAdvanceWriteOff > 0 Then

                    ValidationMessage = "Order balance is positive, positive write-off ammount cannot exceed from existing write-off amount."

                End If

            End If


            If Not String.IsNullOrEmpty(ValidationMessage) Then

                GenericError.Assert(True, Me, String.Empty, ValidationMessage)

                Return False

            End If

            CurrentPeriod = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).GLCloseDate.Date

            ' Nothing compares here as DateTime.MinValue. When no date was set, the getter has
            ' already replaced the unset value with the server date.
            If TransactionDate = Nothing Then

                ValidationMessage = "Write-off transaction date is required"

            ElseIf TransactionDate <= CurrentPeriod Then

                ' The date must fall strictly after the GL close date: the close date itself is
                ' rejected and the next day is accepted.
                ValidationMessage = "Write-off transaction date must be greater than GL close date"

            ElseIf TransactionDate < OrderDate Then

                If IsUnAppliedReceipt Then

                    ValidationMessage = "Write-Off Transaction Date must be greater than or equal to receipt date"
                Else

                    ValidationMessage = "Write-Off Transaction Date must be greater than or equal to order date"
                End If

            ElseIf InvoiceDate > Nothing AndAlso TransactionDate < Me.InvoiceDate Then

                ' An invoice date above MinValue means one was loaded, and only then is it
                ' enforced.
                ValidationMessage = "Write-Off Transaction Date must be greater than or equal to Invoice Date"

            End If

            If Not String.IsNullOrEmpty(ValidationMessage) Then

                GenericError.Assert(True, Me, String.Empty, ValidationMessage)

                Return False

            End If

            If String.IsNullOrEmpty(Account) Then

                ValidationMessage = "Write-off account is required"

            Else

                ' Both companies are looked up again on every validation from the current
                ' accounts, so a company left over from an earlier account is replaced.
                CompanyNumber = GetCompanyForAccount(Account)


                If String.IsNullOrEmpty(CompanyNumber) Then

                    ValidationMessage = "Invalid write-off account. Please verify the account is valid and active."

                End If

                ' The AR/PPL account is checked even when the write-off account has already
                ' failed. Only one message is kept, so the AR/PPL message then replaces the
                ' write-off one.
                ARPPLAccountCompany = GetCompanyForAccount(ARPPLAccount)

                If String.IsNullOrEmpty(ARPPLAccountCompany) Then

                    ' The invoiced query always supplies "AR". For receipts the code comes from
                    ' the receipt detail, and anything other than "AR" is reported as a pre-paid
                    ' liability account.
                    If Me.ARPPLAccountFunctionCode = "AR" Then

                        ValidationMessage = "Invalid account receivable account. Please verify the account is valid and active."

                    Else

                        ValidationMessage = "Invalid pre-paid liability account. Please verify the account is valid and active."

                    End If

                End If

            End If

            If Not String.IsNullOrEmpty(ValidationMessage) Then

                GenericError.Assert(True, Me, String.Empty, ValidationMessage)

                Return False

            End If

            Return True

        End Function

#End Region

#Region "Fill from the database"

        ''' <summary>
        ''' Loads the <see cref="OrderBalanceWriteoff"></see> with the given <paramref name="OrderNumber"></paramref> and <paramref name="OrderLineNumber"></paramref>.
        ''' </summary>
        ''' <param name="OrderNumber">String value for Order Number</param>
        ''' <param name="OrderLineNumber">Integer value for Order Line Number</param>
        ''' <remarks>
        ''' Order Number should not be empty and can not be less than 2 digits
        ''' </remarks>
        Private Sub FillFromDatabase(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer)

            'Create required objects
            Dim txnData As DataSet = Nothing
            Dim sql As New StringBuilder

            ' Cleared so that the GetNullAs helpers return defaults, not values from an earlier
            ' row, when nothing comes back. When no row is found, FillInfomration is not called
            ' and properties from any earlier fill stay as they were.
            Me.Result = Nothing

            'Set Order Number and Line Number
            Me.OrderNumber = OrderNumber
            ' The OrderNumber assignment above goes through the property and so decides
            ' IsUnAppliedReceipt for the branch below.
            Me.OrderLineNumber = OrderLineNumber
            ' Reset so a status from an earlier fill does not carry over; only the invoiced-order
            ' query sets it again.
            _LineStatusCode = ""

            'Collect information

            If IsUnAppliedReceipt Then


                With sql
                    .AppendLine(" select far_txn.order_no, far_txn.far_txn_no, far_txn.bill_master_customer_id, far_txn.bill_sub_customer_id, far_txn.ship_master_customer_id, ")
                    .AppendLine(" far_txn.ship_sub_customer_id, fr.currency_code, fr.receipt_date as order_date, isnull(fr.xrate, 1.00) as xrate, isnull(fr.xrate, 1.00) as xrate, ")
                    ' The dateadd/datediff pair truncates getdate() to midnight, so a missing rate
                    ' date becomes today's date with no time part.
                    .AppendLine(" isnull(fr.xrate_date, dateadd(day,(0),datediff(day,(0),getdate()))) as xrate_date, far_txn.subsystem, ")
                    ' For an unapplied receipt the balance is the sum of base amounts, and below
                    ' of actual amounts, over every far_txn row of the order. Any positive sum is
                    ' reported as 0, so a loaded receipt balance is never above zero. A sum of
                    ' -75.00 loads as -75.00; a sum of 20.00 loads as 0, and Validate then rejects
                    ' the write-off because no amount is available.
                    .AppendLine(" case when (select sum(f.base_amount) from  far_txn f  (nolock) where  f.order_no=far_txn.order_no ) > 0  then 0 ")
                    .AppendLine(" else (select sum(f.base_amount) from  far_txn f  (nolock) where f.order_no=far_txn.order_no ) end as base_balance_amount, ")
                    .AppendLine(" case when (select sum(f.actual_amount) from  far_txn f  (nolock) where  f.order_no=far_txn.order_no) > 0  then 0 ")
                    .AppendLine(" else (select sum(f.actual_amount) from  far_txn f  (nolock) where f.order_no=far_txn.order_no ) end as actual_balance_amount, ")
                    ' The AR/PPL account is the first detail of the receipt transaction with a
                    ' negative base amount, and its function code is taken from the same detail.
                    .AppendLine(" (select top 1 ftd.account  from far_txn_detail ftd (nolock) where  ftd.far_txn_no=far_txn.far_txn_no and ftd.base_amount < 0) as ar_account, ")
                    .AppendLine(" (select top 1  ftd.txn_function_code from far_txn_detail ftd (nolock) where  ftd.far_txn_no=far_txn.far_txn_no and ftd.base_amount < 0) as ar_txn_function_code ")
                    .AppendLine(" from far_txn far_txn (nolock) ")
                    .AppendLine(" inner join far_receipt fr (nolock) on far_txn.receipt_no= fr.receipt_no ")
                    .AppendLine(" where order_no = ")
                    .AppendLine(CALNENIX.Common.Functions.QuoteString(OrderNumber))
                    .AppendLine(" and fr.org_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                    .AppendLine(" and fr.org_unit_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                    .AppendLine(" and far_txn.txn_type_code in ('1','3') ")
                    .AppendLine(" group by far_txn.order_no, far_txn.far_txn_no, far_txn.bill_master_customer_id, far_txn.bill_sub_customer_id, far_txn.ship_master_customer_id, ")
                    .AppendLine(" far_txn.ship_sub_customer_id, fr.currency_code, fr.receipt_date, fr.xrate, fr.xrate_date, far_txn.subsystem ")

                End With

            Else
                With sql
                    .AppendLine(" select od.order_no, od.order_line_no, om.bill_master_customer_id, om.bill_sub_customer_id, od.ship_master_customer_id, od.ship_sub_customer_id, ")
                    .AppendLine(" om.currency_code, od.invoice_no, od.invoice_date, od.invoice_posted_flag, od.order_date, isnull(od.xrate, 1.00) as xrate, ")
                    .AppendLine(" isnull(od.xrate_date, dateadd(day,(0),datediff(day,(0),getdate()))) as xrate_date, od.product_id, od.subsystem, od.ar_account, 'AR' as ar_txn_function_code, ")
                    ' existing_writeoff sums the actual amounts of every type "5" row on the line.
                    ' The excluding-advance figure leaves out rows whose application is one of the
                    ' two listed codes. Type "9" rows are left out of every sum, including the
                    ' balance.
                    .AppendLine(" od.actual_total_amount as line_total, Sum(case when ft.TXN_TYPE_CODE ='5' and ft.application not in ('CURRWO','FAR003J') then ACTUAL_AMOUNT else 0 end) as existing_writeoff_Excluding_Advance_WriteOff,")
                    .AppendLine(" Sum(case when ft.TXN_TYPE_CODE ='5'  then ACTUAL_AMOUNT else 0 end) as existing_writeoff,")
                    .AppendLine(" sum(ft.actual_amount) as actual_balance_amount, sum(ft.base_amount) as base_balance_amount,LINE_STATUS_CODE ")

                    .AppendLine(" from order_detail od (nolock) ")
                    .AppendLine(" inner join order_master om on  od.order_no = om.order_no ")
                    .AppendLine(" inner join far_txn ft (nolock) on od.order_no = ft.order_no  and od.order_line_no = ft.order_line_no ")
                    .AppendLine(" where od.order_no = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(OrderNumber))
                    .AppendLine(" and od.order_line_no = ")
                    ' The line number is an Integer and goes in unquoted; string values are
                    ' wrapped with QuoteString.
                    .Append(OrderLineNumber.ToString())
                    .AppendLine(" and om.org_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                    .AppendLine(" and om.org_unit_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                    .AppendLine(" and ft.txn_type_code <> '9' ")
                    .AppendLine(" group by od.order_no, od.order_line_no, om.bill_master_customer_id, om.bill_sub_customer_id, od.ship_master_customer_id, od.ship_sub_customer_id, om.currency_code, ")
                    .AppendLine(" od.invoice_no, od.invoice_date, od.invoice_posted_flag, od.order_date, od.xrate, od.xrate_date, od.product_id, od.subsystem, od.ar_account, od.ppl_account,od.actual_total_amount,LINE_STATUS_CODE")
                End With
            End If

            'Invoke running query to get required information
            txnData = GetDataTableQuery(sql.ToString())

            If txnData IsNot Nothing AndAlso txnData.Tables.Count > 0 AndAlso txnData.Tables(0).Rows.Count > 0 Then

                Dim ExistingWriteOffAmountExcludngAdvanceWriteOff, ExistingWriteOffAmount, LineTotal As Decimal

                ' The receipt query groups by far_txn_no, so it can return one row per receipt
                ' transaction; only the first row's customers and accounts are used. The balance
                ' columns are order-wide sums, so they are the same on every row.
                Result = txnData.Tables(0).Rows(0)

                ' The receipt query has no line_total, existing write-off or status columns. These
                ' are read only for invoiced orders and stay 0 or empty for receipts.
                If Not IsUnAppliedReceipt Then
                    LineTotal = CDec(Result("line_total"))
                    ExistingWriteOffAmountExcludngAdvanceWriteOff = CDec(Result("existing_writeoff_Excluding_Advance_WriteOff"))
                    ExistingWriteOffAmount = CDec(Result("existing_writeoff"))
                    _LineStatusCode = CStr(Result("LINE_STATUS_CODE"))
                End If


                'Fill all the necessary information
                FillInfomration(OrderNumber, OrderLineNumber, GetNullAsEmptyString("bill_master_customer_id"),
                                CInt(Result("bill_sub_customer_id")), GetNullAsEmptyString("ship_master_customer_id"),
                                CInt(Result("ship_sub_customer_id")), GetNullAsEmptyString("subsystem"),
                                GetNullAsDate("order_date"), CDec(Result("Base_Balance_Amount")), CDec(Result("Actual_Balance_Amount")),
                                GetNullAsEmptyString("Currency_Code"), CDec(Result("xrate")),
                                GetNullAsDate("xrate_date"), GetNullAsEmptyString("ar_account"), GetNullAsEmptyString("ar_txn_function_code"),
                                GetNullAsLong("product_id"), GetNullAsEmptyString("Invoice_No"), GetNullAsDate("invoice_date"),
                                GetNullAsBoolean("invoice_posted_flag"), LineTotal,
                                ExistingWriteOffAmountExcludngAdvanceWriteOff, ExistingWriteOffAmount)
            End If

        End Sub

        ''' <summary>
        ''' Fills the information regarding data
        ''' </summary>
        ''' <param name="OrderNumber">String value for OrderNumber</param>
        ''' <param name="OrderLineNumber">Integer value for Ordel Line Number</param>
        ''' <param name="BillMasterCustomerId">String value for BillMasterCustomerId</param>
        ''' <param name="BillSubCustomerId">String value for BillSubCustomerId</param>
        ''' <param name="ShipMasterCustomerId">String value for ShipMasterCustomerId</param>
        ''' <param name="ShipSubCustomerId">Integer value for ShipSubCustomerId</param>
        ''' <param name="Subsystem">String value for Subsystem</param>
        ''' <param name="OrderDate">String value for OrderDate</param>
        ''' <param name="BaseBalanceAmount">Decimal value for BaseBalanceAmount</param>
        ''' <param name="ActualBalanceAmount">Decimal value for ActualBalanceAmount</param>
        ''' <param name="CurrencyCode">String value for CurrencyCode</param>
        ''' <param name="Xrate">Decimal value for Xrate</param>
        ''' <param name="XrateDate">Date value for XrateDate</param>
        ''' <param name="ARPPLAccount">String value for ARPPLAccount</param>
        ''' <param name="ARPPLAccountFunctionCode">String value for ARPPLAccountFunctionCode</param>
        ''' <param name="ProductId">Long value for ProductId</param>
        ''' <param name="InvoiceNumber">String value for InvoiceNumber</param>
        ''' <param name="InvoiceDate">String value for InvoiceDate</param>
        ''' <param name="InvoicePostedFlag">Boolean value for InvoicePostedFlag</param>
        ''' <param name="LineTotal">Decimal value for LineTotal</param>
        ''' <param name="ExistingWriteOffExcludingAdvanceWriteOff">Decimal value for ExistingWriteOffExcludingAdvanceWriteOff</param>
        ''' <param name="ExistingWriteOffAmount">Decimal value for Existing WriteOffAmount</param>
        Private Sub FillInfomration(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal BillMasterCustomerId As String,
                                    ByVal BillSubCustomerId As Integer, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer,
                                    ByVal Subsystem As String, ByVal OrderDate As DateTime, ByVal BaseBalanceAmount As Decimal, ByVal ActualBalanceAmount As Decimal,
                                    ByVal CurrencyCode As String, ByVal Xrate As Decimal, ByVal XrateDate As DateTime, ByVal ARPPLAccount As String,
                                    ByVal ARPPLAccountFunctionCode As String, ByVal ProductId As Long, ByVal InvoiceNumber As String, ByVal InvoiceDate As DateTime,
                                    ByVal InvoicePostedFlag As Boolean, ByVal LineTotal As Decimal, ByVal ExistingWriteOffExcludingAdvanceWriteOff As Decimal,
                                    ByVal ExistingWriteOffAmount As Decimal)

            'Filling General Order info
            Me.OrderNumber = OrderNumber
            Me.OrderLineNumber = OrderLineNumber
            Me.BillMasterCustomerId = BillMasterCustomerId
            Me.BillSubCustomerId = BillSubCustomerId
            Me.ShipMasterCustomerId = ShipMasterCustomerId
            Me.ShipSubCustomerId = ShipSubCustomerId
            Me.Subsystem = Subsystem
            Me.OrderDate = OrderDate
            ' Both balance setters also set the write-off to the negated balance, so a fresh fill
            ' proposes writing off the whole balance; a base balance of 120.00 gives a base
            ' write-off of -120.00. Neither setter touches the new-balance properties.
            Me.BaseBalanceAmount = BaseBalanceAmount
            Me.ActualBalanceAmount = ActualBalanceAmount
            Me.CurrencyCode = CurrencyCode
            Me.Xrate = Xrate
            Me.XrateDate = XrateDate
            Me.ARPPLAccount = ARPPLAccount
            Me.ARPPLAccountFunctionCode = ARPPLAccountFunctionCode
            LineTotalAmount = LineTotal
            ExistingWriteOffAmountExcludingAdvanceWriteOff = ExistingWriteOffExcludingAdvanceWriteOff
            Me.ExistingWriteOffAmount = ExistingWriteOffAmount

            ' Receipts leave ProductId, the invoice number and the posted flag untouched, and
            ' Validate skips its invoice checks for them.
            If Not IsUnAppliedReceipt Then

                Me.ProductId = ProductId
                Me.InvoicePostedFlag = InvoicePostedFlag
                Me.InvoiceNumber = InvoiceNumber

                ' Without an invoice number the invoice date is not copied; it stays MinValue on a
                ' new object, and Validate then skips the invoice-date check.
                If Me.InvoiceNumber.Length > 0 Then
                    Me.InvoiceDate = InvoiceDate
                End If


            End If

            'Reset the Writeoff account after a new account is filled

            SetDefaultWriteOffAccount()

        End Sub

        ''' <summary>
        ''' Generate a new <see cref="DataSet"></see> from the query passed.
        ''' </summary>
        ''' <param name="SQL">String value for SQL</param>
        ''' <returns>
        ''' A new <seealso cref="DataSet"></seealso>
        ''' </returns>
        ''' <remarks>
        ''' If no information is available from the database, returns <c>NULL (Nothing in VB) </c>.
        ''' </remarks>
        Private Function GetDataTableQuery(ByVal SQL As String) As DataSet

            Dim request As SimpleRequest = Nothing
            Dim requestSet As RequestSet = Nothing
            Dim resultSet As IResultSet = Nothing
            Dim rtn As DataSet = Nothing

            ' There is no Catch, so a failing query propagates to the caller.
            Try
                request = New SimpleRequest("OrderBalanceWriteoff", SQL, Nothing)
                requestSet = New RequestSet()

                resultSet = App.GetData(request)
                rtn = resultSet.Unpack

            Finally
                If Not requestSet Is Nothing Then
                    requestSet.Clear()
                    requestSet = Nothing
                End If
            End Try

            Return rtn

        End Function

#Region "Getting Information from Result"
        ''' <summary>
        ''' Gets the information if result has the colmun.
        ''' </summary>
        ''' <param name="ColumnName">String value for for ColumnName</param>
        ''' <returns>The value of the column. If it does not exists, returns "" (empty) string.</returns>
        Private Function GetNullAsEmptyString(ByVal ColumnName As String) As String

            If Result IsNot Nothing AndAlso Result.Table.Columns.Contains(ColumnName) AndAlso Result(ColumnName) IsNot Nothing AndAlso Result(ColumnName) IsNot DBNull.Value Then

                Return Result(ColumnName).ToString

            End If

            Return String.Empty

        End Function

        ''' <summary>
        ''' Gets the information if result has the colmun.
        ''' </summary>
        ''' <param name="ColumnName">String value for ColumnName</param>
        ''' <returns>The value of the column. If it does not exists, returns <c>0 in long</c>.</returns>
        Private Function GetNullAsLong(ByVal ColumnName As String) As Long

            Dim tempValue As Long

            If Result IsNot Nothing AndAlso Result.Table.Columns.Contains(ColumnName) AndAlso Result(ColumnName) IsNot Nothing AndAlso Result(ColumnName) IsNot DBNull.Value Then


                ' A value that does not parse as a Long returns 0.
                Long.TryParse(Result(ColumnName).ToString, tempValue)

            End If

            Return tempValue
        End Function

        ''' <summary>
        ''' Gets the Fetched information if result has the colmun.
        ''' </summary>
        ''' <param name="ColumnName">String value for ColumnName</param>
        ''' <returns>The value of the column. If it does not exists, returns <c>Date MinimumValue in datetime</c>.</returns>
        Private Function GetNullAsDate(ByVal ColumnName As String) As DateTime

            Dim tempValue As DateTime

            If Result IsNot Nothing AndAlso Result.Table.Columns.Contains(ColumnName) AndAlso Result(ColumnName) IsNot Nothing AndAlso Result(ColumnName) IsNot DBNull.Value Then

                ' The column's text is parsed back with the current culture. An unparsable value
                ' returns DateTime.MinValue, which the date checks in Validate treat as unset.
                DateTime.TryParse(Result(ColumnName).ToString, tempValue)

            End If

            Return tempValue

        End Function

        ''' <summary>
        ''' Get if "Y" information if result has the colmun.
        ''' </summary>
        ''' <param name="ColumnName">String value for ColumnName</param>
        ''' <returns>The value of the column. If it does not exists, returns <c>False in boolean</c>.</returns>
        Private Function GetNullAsBoolean(ByVal ColumnName As String) As Boolean

            If Result IsNot Nothing AndAlso Result.Table.Columns.Contains(ColumnName) AndAlso Result(ColumnName) IsNot Nothing AndAlso Result(ColumnName) IsNot DBNull.Value Then

                ' Only "Y" is true; any other value, a null or a missing column gives False.
                Return Result(ColumnName).ToString = "Y"

            End If

            Return Nothing

        End Function

#End Region

#End Region

#Region "Inter-company Transfer"

        ''' <summary>
        ''' Picks the default write-off account. It runs at the end of every fill, so ProductId,
        ''' OrderNumber and TransactionDate must already be set. The account is chosen for the
        ''' transaction date in effect at fill time and is not picked again if TransactionDate
        ''' changes later. Account and AccountDescription change only when exactly one row comes
        ''' back; otherwise the earlier values stay.
        ''' </summary>
        Private Sub SetDefaultWriteOffAccount()

            Dim sql As New StringBuilder
            Dim dsAccountInfo As DataSet

            If IsUnAppliedReceipt Then


                With sql
                    .AppendLine(" select top 1 account, description from fgl_account_master  where org_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                    .AppendLine(" and active_flag = 'Y'  and account_function_code = 'CRWO'  and account_class_code = 'X'  and company_number  in ")
                    ' For receipts the account is the first active one with function "CRWO" and
                    ' class "X" in the company of the order's first detail row.
                    .AppendLine(" (select top 1 company_number from far_txn_detail where order_no = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(OrderNumber))
                    .Append(" ) ")

                End With


            Else
                'Get the Product WriteOff Account
                With sql
                    .AppendLine(" select top 1  fgl_account_master.account, fgl_account_master.description ")
                    .AppendLine(" from product_account (nolock) ")
                    .AppendLine(" inner join fgl_account_master (nolock)  on product_account.writeoff_account = fgl_account_master.account ")
                    .AppendLine(" where product_account.product_id = ")
                    .Append(Me.ProductId.ToString)
                    .AppendLine(" and fgl_account_master.org_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                    .AppendLine(" and fgl_account_master.active_flag = 'Y' and product_account.effective_begin_date <= ")
                    .Append(CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(Me.TransactionDate)))
                    .AppendLine(" and (product_account.effective_end_Date >= ")
                    .Append(CALNENIX.Common.Functions.QuoteString(CALNENIX.Common.Functions.InvariantDateFormat(Me.TransactionDate)))
                    .AppendLine(" or product_account.effective_end_Date is null)")
                    ' Ascending begin date under "top 1" picks the earliest product account row
                    ' whose effective range covers the transaction date.
                    .AppendLine(" order by product_account.effective_begin_date ")
                End With

            End If

            dsAccountInfo = GetDataTableQuery(sql.ToString())

            If dsAccountInfo IsNot Nothing AndAlso dsAccountInfo.Tables.Count = 1 AndAlso dsAccountInfo.Tables(0).Rows.Count = 1 Then
                _Account = CStr(dsAccountInfo.Tables(0).Rows(0)("account"))
                _AccountDescription = CStr(dsAccountInfo.Tables(0).Rows(0)("description"))
            End If

        End Sub

        ''' <summary>
        ''' Adds due-to and due-from details for every detail whose company differs from the company
        ''' of the AR/PPL account. The AR/PPL detail is given that same company in
        ''' AddARTransactionAndDetails, so on that path only the WRITEOFF detail can qualify.
        ''' Returns False only when the AR/PPL account has no active company.
        ''' </summary>
        Private Function InterCompanyTransfers(ByVal adjustmentTXN As IARTransaction, ByVal ARAccount As String) As Boolean

            Dim RunningCompanyNumber, IntercompanyCompany As String
            Dim ARTransactionDetails As IARTransactionDetails
            Dim eachDetailAmount As Decimal = Decimal.Zero


            RunningCompanyNumber = String.Empty
            IntercompanyCompany = String.Empty


            'Create detail collection
            ARTransactionDetails = GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _
                                                 NamespaceEnum.AccountingInfo, "ARTransactionDetails")

            'Get company for AR account
            RunningCompanyNumber = GetCompanyForAccount(ARAccount)

            ' An AR/PPL account without an active company stops the transfer, and
            ' AddARTransactionAndDetails reports it as an error.
            If RunningCompanyNumber.Length = 0 Then
                Return False
            End If

            'Get Information for Inter company transactions

            For CurrentTXNDetail As Integer = 0 To adjustmentTXN.Details.Count - 1

                If adjustmentTXN.Details(CurrentTXNDetail).CompanyNumber <> RunningCompanyNumber Then

                    ' Only details outside the running company take part in the intercompany
                    ' postings.
                    ARTransactionDetails.Add(adjustmentTXN.Details(CurrentTXNDetail))

                End If

            Next

            If Not ARTransactionDetails.Count = 0 Then

                ' Consecutive details of one company are summed in eachDetailAmount, and the last
                ' detail triggers the final DistributeIntercompany call. The new-transaction path
                ' produces at most one differing detail, the WRITEOFF one; for that detail at
                ' 120.00, index 0 is also the last, and a single call posts 120.00.
                For CurrentTXNDetail As Integer = 0 To ARTransactionDetails.Count - 1

                    If CurrentTXNDetail = ARTransactionDetails.Count - 1 Then

                        If Not IntercompanyCompany = ARTransactionDetails(CurrentTXNDetail).CompanyNumber Then

                            If IntercompanyCompany.Length = 0 Then

                                DistributeIntercompany(adjustmentTXN, ARTransactionDetails(CurrentTXNDetail), ARTransactionDetails(CurrentTXNDetail).BaseAmount, RunningCompanyNumber)

                            Else

                                DistributeIntercompany(adjustmentTXN, ARTransactionDetails(CurrentTXNDetail), eachDetailAmount, RunningCompanyNumber)

                                DistributeIntercompany(adjustmentTXN, ARTransactionDetails(CurrentTXNDetail), ARTransactionDetails(CurrentTXNDetail).BaseAmount, RunningCompanyNumber)

                            End If

                        Else

                            eachDetailAmount += ARTransactionDetails(CurrentTXNDetail).BaseAmount

                            DistributeIntercompany(adjustmentTXN, ARTransactionDetails(CurrentTXNDetail), eachDetailAmount, RunningCompanyNumber)

                        End If

                    Else

                        If Not IntercompanyCompany = ARTransactionDetails(CurrentTXNDetail).CompanyNumber AndAlso IntercompanyCompany.Length > 0 Then

                            DistributeIntercompany(adjustmentTXN, ARTransactionDetails(CurrentTXNDetail), eachDetailAmount, RunningCompanyNumber)

                            eachDetailAmount = Decimal.Zero

                        End If

                        eachDetailAmount += ARTransactionDetails(CurrentTXNDetail).BaseAmount
                        IntercompanyCompany = ARTransactionDetails(CurrentTXNDetail).CompanyNumber

                    End If
                Next
            End If

            Return True

        End Function

        ''' <summary>
        ''' Adds a pair of details that cancel out. The first carries txnAmount on an account from
        ''' the mapping of the running company to the external company; the second carries
        ''' -txnAmount on an account from the reverse mapping. For 120.00 this is a DUEFROM detail
        ''' of 120.00 on the first mapping's debit account and a DUETO detail of -120.00 on the
        ''' reverse mapping's credit account. For -120.00 the codes and accounts swap. Returns False
        ''' when no mapping exists from the running company.
        ''' </summary>
        Private Function DistributeIntercompany(ByRef adjustmentTXN As IARTransaction, ByVal newFARTXNDetail As IARTransactionDetail, ByVal txnAmount As Decimal, ByVal CompanyNumber As String) As Boolean

            Dim TransactionFunctionCode As String = String.Empty
            Dim ExternalCompanyNumber As String
            Dim GLIntercompanyAccounts As IGLIntercompanyAccounts
            Dim newTXNDetail As IARTransactionDetail
            Dim AccountCode As String = String.Empty
            Dim DetailsToBeAdded As IARTransactionDetails

            'Get the intercompany accounts
            GLIntercompanyAccounts = GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _
                                                   NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts")

            'Establish External Company as that one for the new FAR Txn Detail
            ExternalCompanyNumber = newFARTXNDetail.CompanyNumber

            'Get inv txn details
            DetailsToBeAdded = adjustmentTXN.Details

            'Load Collection and select Account information for external and self companies
            GLIntercompanyAccounts.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
            GLIntercompanyAccounts.Filter.Add("CompanyNumber", CompanyNumber)
            GLIntercompanyAccounts.Filter.Add("ExternalCompanyNumber", ExternalCompanyNumber)
            GLIntercompanyAccounts.Fill()

            If GLIntercompanyAccounts.Count = 0 Then

                Return False

            End If

            'Set transaction function code
            If txnAmount = Decimal.Zero Then

                ' A zero amount adds no details, which is also why AccumulateAmount is never
                ' called with zero from here.
                Return True

            ElseIf txnAmount < Decimal.Zero Then

                TransactionFunctionCode = "DUETO"

            Else

                TransactionFunctionCode = "DUEFROM"

            End If

            'Add new Written Off Amount to External Company
            If TransactionFunctionCode = "DUETO" Then
                'Collect necessary information to create this record. 
                'We will use the CreditAccount "Your Company to Due From External Company"
                AccountCode = GLIntercompanyAccounts(0).CreditAccountString
            Else
                'Collect necessary information to create this record. 
                'We will use the DebitAccount "Your Company to Due From External Company"
                AccountCode = GLIntercompanyAccounts(0).DebitAccountString
            End If

            newTXNDetail = DetailsToBeAdded.CreateNew

            With newTXNDetail
                .Account = AccountCode
                .TransactionFunctionCode = TransactionFunctionCode
                .OrganizationId = Me.BusinessContext.OrgId
                .BaseAmount = txnAmount
            End With

            'Add new PPL Amount to External Company header
            If Not AccumulateAmount(adjustmentTXN, newTXNDetail, AccountCode, TransactionFunctionCode, txnAmount) Then

                Return False

            End If

            ' Header fields are copied by AccumulateAmount before the detail is added to the
            ' transaction's Details.
            DetailsToBeAdded.Add(newTXNDetail)

            If txnAmount < Decimal.Zero Then

                TransactionFunctionCode = "DUEFROM"

            Else

                TransactionFunctionCode = "DUETO"

            End If

            'Load Collection and select Account information for external and self companies
            GLIntercompanyAccounts = GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId,
                                                   NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts")

            GLIntercompanyAccounts.Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
            GLIntercompanyAccounts.Filter.Add("CompanyNumber", ExternalCompanyNumber)
            GLIntercompanyAccounts.Filter.Add("ExternalCompanyNumber", CompanyNumber)
            GLIntercompanyAccounts.Fill()

            'Remove Written Off Amount from External Company
            If TransactionFunctionCode = "DUETO" Then

                'Collect necessary information to create this record. 
                'We will use the CreditAccount "External Company Due To Your Company"
                AccountCode = GLIntercompanyAccounts(0).CreditAccountString
            Else

                'Collect necessary information to create this record. 
                'We will use the DebitAccount "External Company Due From Your Company"
                AccountCode = GLIntercompanyAccounts(0).DebitAccountString
            End If

            newTXNDetail = DetailsToBeAdded.CreateNew

            With newTXNDetail
                .Account = AccountCode
                .TransactionFunctionCode = TransactionFunctionCode
                .OrganizationId = adjustmentTXN.OrganizationId
                .BaseAmount = -1 * txnAmount

            End With

            If Not AccumulateAmount(adjustmentTXN, newTXNDetail, AccountCode, TransactionFunctionCode, -1 * txnAmount) Then

                Return False

            End If

            DetailsToBeAdded.Add(newTXNDetail)

            Return True

        End Function

        Private Function AccumulateAmount(ByRef CurrentTxn As IARTransaction, ByRef CurrentTxnDetail As IARTransactionDetail, _
                                          ByVal Account As String, ByVal TransactionFunction As String, ByVal Amount As Decimal) As Boolean

            'Skip if amount is 0
            If Amount = Decimal.Zero Then

                ' Not reached from DistributeIntercompany, which returns earlier on zero.
                Return True

            End If

            With CurrentTxnDetail

                'Fill current txn header information
                .ARTransactionNumber = CurrentTxn.ARTransactionNumber
                .OrganizationId = CurrentTxn.OrganizationId
                .OrderNumber = CurrentTxn.OrderNumber
                .OrderLineNumber = CurrentTxn.OrderLineNumber
                ' The company comes from the intercompany account itself, not from the parameters;
                ' an inactive or unknown account leaves it empty.
                .CompanyNumber = GetCompanyForAccount(Account)

                .IntercompanyGLCurrency.Code = ""
                .IntercompanyGLTransactionNumber = 0
                .IntercompanyGLXrate = Decimal.One
                .ConsolidatedGLCurrency.Code = ""
                .ConsolidatedGLTransactionNumber = 0
                .ConsolidatedGLXrate = Decimal.One


            End With

            Return True

        End Function

#End Region

#Region "Get the company for the account"
        ''' <summary>
        ''' Returns the company mapped to a given Account
        ''' </summary>
        ''' <param name="Account">Write-Off Account</param>
        ''' <returns>String value of Company Number from FGL_ACCOUNT_MASTER table</returns>
        ''' <remarks>
        ''' Uses ACCOUNT MASTER table to get Company Number for an Account
        ''' </remarks>
        Private Function GetCompanyForAccount(ByVal Account As String) As String

            Dim dsNoOfGrpCompanyNo As DataSet
            Dim sql As New StringBuilder

            ' An empty account returns an empty company without running a query. Only an active
            ' account with exactly one row yields a company, and callers treat the empty result as
            ' an invalid account.
            If Not String.IsNullOrEmpty(Account) Then

                With sql
                    .AppendLine(" select company_number from fgl_account_master  where org_id = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                    .AppendLine(" and active_flag = 'Y'  and account = ")
                    .Append(CALNENIX.Common.Functions.QuoteString(Account))
                End With

                dsNoOfGrpCompanyNo = GetDataTableQuery(sql.ToString())

                If dsNoOfGrpCompanyNo IsNot Nothing AndAlso dsNoOfGrpCompanyNo.Tables.Count = 1 AndAlso dsNoOfGrpCompanyNo.Tables(0).Rows.Count = 1 Then
                    Return CStr(dsNoOfGrpCompanyNo.Tables(0).Rows(0)("company_number"))
                End If

            End If

            Return String.Empty

        End Function

#End Region

#End Region

    End Class

End Namespace
