' Defines a typed collection of temporary AR transaction records that map to the
' TMP_FAR670_FAR_TXN table, built on the framework's BusinessObjectCollection. InitializeClass
' sets the collection's name and namespace and records the list and item interfaces, resolving
' each to a concrete type through App.GetAPITypeForInterface. InitializeSchema then describes
' every column (type, range, length, casing, padding and key position) and registers the finished
' schema in Schemas. It reads _ListInterface, so it depends on InitializeClass having run first.
' Fill narrows a load by the four key columns, the indexer and the Add, AddNew, CreateNew and
' Remove members wrap base members with the item interface type, and the shared
' PropertyDescriptors exposes the item type's properties for data binding.
#Region " TmpFAR670ARTransactions.vb: Imports, namespace and class declaration "
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MiscellaneousInfo
''' <summary>
''' The attributes make the collection serializable and mark it bindable as a list for designers and
''' binding, while the Implements clause ties every typed member below to ITmpFAR670ARTransactions
''' so callers can work through the interface alone.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.Description("A collection of Tmp FAR670 AR Transaction objects"), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.ListBindable(True)> _
Public Class TmpFAR670ARTransactions
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions

#End Region

#Region " TmpFAR670ARTransactions.vb: New Object Constructors  "
    ''' <summary>
    ''' The parameterless constructor hands all setup to the base class and does no work of its own,
    ''' so a collection built this way carries whatever name and defaults the base constructor gives
    ''' it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor,
    ''' which keeps them; nothing here checks or transforms the two strings.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection as a named child of another business object. A non-empty name given
    ''' here survives InitializeClass, because that method only assigns its default name when Name
    ''' is still empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor required by the Serializable pattern; the base class restores
    ''' the state from the serialization info, and this class adds no fields that would need
    ''' restoring.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " TmpFAR670ARTransactions.vb: InitializeClass methods "
    ''' <summary>
    ''' Sets the identity and type information the rest of the class relies on: InitializeSchema
    ''' takes the schema name from _ListInterface, and the item interface fixes which concrete type
    ''' the collection creates and holds.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Keeps any name already assigned, for example by the Name/ParentObject constructor, and
        ' falls back to the class name only when the name is empty.
        If Me.Name.Length = 0 Then
            Me.Name = "TmpFAR670ARTransactions"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MiscellaneousInfo
        _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions)
        ' Each concrete type is looked up from its interface at run time rather than named
        ' directly, so the list and item classes actually used are whatever App maps these
        ' interfaces to.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " TmpFAR670ARTransactions.vb: Indexers "
    ''' <summary>
    ''' Typed default indexer that returns the item as ITmpFAR670ARTransaction. An index outside the
    ''' list gives Nothing instead of an exception, so callers must check the result for Nothing.
    ''' </summary>
    Public Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions.Item
        Get
            ' Both bounds are tested before the base indexer runs. With three items, indexes 0 to
            ' 2 return items, while -1 or 3 fail the test and return Nothing.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                Return MyBase.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region " TmpFAR670ARTransactions.vb: Business Methods (Add, AddNew, CreateNew, Remove) "
    ''' <summary>
    ''' Loads the collection by the four columns that the schema marks with KeyPosition 1 to 4:
    ''' ARTransactionNumber, OrderNumber, OrderLineNumber and ReportingJobId. The criteria are put
    ''' into the shared Filter, and then the parameterless Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As String)
        ' The filter is reset before the four criteria are added, so a value left from an earlier
        ' call is not combined with these key values. The order reset, add, fill must stay as it
        ' is.
        Filter.Reset()
        ' The filter keys are the schema property names (not the column names such as FAR_TXN_NO),
        ' so they must match the Name values set in InitializeSchema.
        Filter.Add("ARTransactionNumber", ARTransactionNumber)
        Filter.Add("OrderNumber", OrderNumber)
        Filter.Add("OrderLineNumber", OrderLineNumber)
        Filter.Add("ReportingJobId", ReportingJobId)
        ' Runs the base load with the filter that was just built; this overload returns nothing
        ' and only changes the collection's contents.
        Fill()
    End Sub

    ''' <summary>
    ''' Typed Add for the interface. It returns the new item's position, computed from the count
    ''' after the base Add has run.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction) As Integer Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions.Add
        MyBase.Add(Item)
        ' Count minus one is the last position. Adding to an empty collection makes Count 1, so 0
        ' is returned; adding to a list of four returns 4.
        Return (Me.Count - 1)
    End Function

    ''' <summary>
    ''' Shadows the base AddNew so that interface callers receive the item typed as
    ''' ITmpFAR670ARTransaction; the work itself is done by the base member.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions.AddNew
        Return MyBase.AddNew()
    End Function

    ''' <summary>
    ''' Builds a new item through BaseCreateNew and marks it as new before handing it back typed as
    ''' the item interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions.CreateNew
        Dim NewObject As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
        ' The flag is set here on the object returned by BaseCreateNew, so every object from
        ' CreateNew leaves this method marked as new.
        NewObject.IsNewObjectFlag = True
        Return NewObject
    End Function

    ''' <summary>
    ''' Typed Remove for the interface; it passes the item to the base Remove without any further
    ''' check of its own.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction) Implements CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransactions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " TmpFAR670ARTransactions.vb: Schema Initialization "
    ''' <summary>
    ''' Builds one schema for the collection: table, caption and one property info for each column,
    ''' added in the order shown. Key columns are flagged by KeyPosition 1 to 4, and required
    ''' columns by IsRequired.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        'Initialize the schema
        Dim Schema As CALNENIX.API.Core.ISchema
        Schema = New CALNENIX.API.Core.Schema
        ' Taking the name from _ListInterface ties the schema to the interface set in
        ' InitializeClass; if that method has not run, _ListInterface is not set and this line
        ' cannot build the name.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Tmp FAR670 AR Transaction"
        Schema.TableName = "TMP_FAR670_FAR_TXN"
        ' Declares the database object as a table, in contrast to other object kinds that
        ' DatabaseObjectTypeEnum can describe.
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        'Initialize Initialize Value properties: AR Txn Number
        Dim ARTransactionNumberProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        With ARTransactionNumberProperty
            .Name = "ARTransactionNumber"
            .ColumnName = "FAR_TXN_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "AR Txn Number"
            .Description = "This value property displays the AR transaction number."
            .IsValueType = True
            .IsRequired = True
            ' First of the four key columns, and the same value Fill passes as
            ' ARTransactionNumber.
            .KeyPosition = 1
            ' Twelve nines on each side, so a value such as 1000000000000 lies outside the allowed
            ' range; the other long ID columns below use the same limits.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ARTransactionNumberProperty)

        'Initialize Initialize Value properties: OrderNumber
        Dim OrderNumberProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With OrderNumberProperty
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            ' Second key column; Fill supplies it as OrderNumber.
            .KeyPosition = 2
            .MaxLength = 10
            ' The order number is left-padded with '0' to its ten-character limit and carries the
            ' padding prefix "1", while InvoiceNumber below uses the same character and direction
            ' without that prefix.
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORDER_NO"
        End With
        Schema.Add(OrderNumberProperty)

        'Initialize Initialize Value properties: OrderLineNumber
        Dim OrderLineNumberProperty As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With OrderLineNumberProperty
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            ' Third key column, a decimal limited to -999 through 999, so a line number of 1000
            ' falls outside the range.
            .KeyPosition = 3
            .MinValue = -999D
            .MaxValue = 999D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        Schema.Add(OrderLineNumberProperty)

        'Initialize Initialize Value properties: ProductId
        Dim ProductIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' ProductId shares the twelve-digit limits of the other long IDs but sets no IsRequired,
        ' so unlike the transaction number it is not marked as required.
        With ProductIdProperty
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ProductIdProperty)

        'Initialize Initialize Value properties: Subsystem
        Dim SubsystemProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With SubsystemProperty
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 4
            ' Subsystem, Batch, Application and the organization columns all set Uppercase
            ' capitalization; their lengths differ (4, 10, 12 and 8).
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        Schema.Add(SubsystemProperty)

        'Initialize Initialize Value properties: Batch
        Dim BatchProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With BatchProperty
            .Name = "Batch"
            .ColumnName = "BATCH"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Batch"
            .Description = "This value property displays the batch."
            .IsValueType = True
            .MaxLength = 10
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "BATCH_ID"
        End With
        Schema.Add(BatchProperty)

        'Initialize Initialize Value properties: Application
        Dim ApplicationProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With ApplicationProperty
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 12
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "APPLICATION_CODE"
        End With
        Schema.Add(ApplicationProperty)

        'Initialize Initialize Value properties: Organization
        Dim OrganizationIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationIdProperty)

        'Initialize Initialize Value properties: Org Unit
        Dim OrganizationUnitIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrganizationUnitIdProperty)

        'Initialize Initialize Value properties: Invoice Number
        Dim InvoiceNumberProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With InvoiceNumberProperty
            .Name = "InvoiceNumber"
            .ColumnName = "INVOICE_NO"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Invoice Number"
            .Description = "This value property displays the invoice number."
            .IsValueType = True
            .MaxLength = 10
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "INVOICE_NO"
        End With
        Schema.Add(InvoiceNumberProperty)

        'Initialize Initialize Value properties: Invoice Date
        Dim InvoiceDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With InvoiceDateProperty
            .Name = "InvoiceDate"
            .ColumnName = "INVOICE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Invoice Date"
            .Description = "This value property displays the invoice date."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(InvoiceDateProperty)

        'Initialize Initialize Value properties: Bill-To ID
        Dim BillMasterCustomerIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With BillMasterCustomerIdProperty
            .Name = "BillMasterCustomerId"
            .ColumnName = "BILL_MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The maximum length is read from the runtime parameters each time the schema is
            ' built, not fixed here, so App must be initialized before InitializeSchema runs; the
            ' ship-to ID uses the same setting.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(BillMasterCustomerIdProperty)

        'Initialize Initialize Value properties: Sub ID
        Dim BillSubCustomerIdProperty As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With BillSubCustomerIdProperty
            .Name = "BillSubCustomerId"
            .ColumnName = "BILL_SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            ' Sub IDs are Int32 values kept within -999 through 999, the same limits used for
            ' ShipSubCustomerId.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(BillSubCustomerIdProperty)

        'Initialize Initialize Value properties: Ship-To ID
        Dim ShipMasterCustomerIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With ShipMasterCustomerIdProperty
            .Name = "ShipMasterCustomerId"
            .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Ship-To ID"
            .Description = "This value property displays the ship-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(ShipMasterCustomerIdProperty)

        'Initialize Initialize Value properties: Sub ID
        Dim ShipSubCustomerIdProperty As New CALNENIX.API.Core.IntegerValuePropertyInfo
        With ShipSubCustomerIdProperty
            .Name = "ShipSubCustomerId"
            .ColumnName = "SHIP_SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the ship-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(ShipSubCustomerIdProperty)

        'Initialize Initialize Value properties: Receipt Number
        Dim ReceiptNumberProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        With ReceiptNumberProperty
            .Name = "ReceiptNumber"
            .ColumnName = "RECEIPT_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Receipt Number"
            .Description = "This value property displays the receipt number."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ReceiptNumberProperty)

        'Initialize Initialize Value properties: Voucher Number
        Dim VoucherNumberProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        With VoucherNumberProperty
            .Name = "VoucherNumber"
            .ColumnName = "VOUCHER_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Voucher Number"
            .Description = "This value property displays the voucher number."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(VoucherNumberProperty)

        'Initialize Initialize Value properties: Txn Date
        Dim TransactionDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With TransactionDateProperty
            .Name = "TransactionDate"
            .ColumnName = "TXN_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Txn Date"
            .Description = "This value property displays the transaction date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(TransactionDateProperty)

        'Initialize Initialize Value properties: Actual Currency
        Dim ActualCurrencyCodeProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With ActualCurrencyCodeProperty
            .Name = "ActualCurrencyCode"
            .ColumnName = "ACTUAL_CURRENCY_CODE"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Actual Currency"
            .Description = "This value property displays the actual currency code."
            .IsValueType = True
            .MaxLength = 6
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CURRENCY"
        End With
        Schema.Add(ActualCurrencyCodeProperty)

        'Initialize Initialize Value properties: Actual Amount
        Dim ActualAmountProperty As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With ActualAmountProperty
            .Name = "ActualAmount"
            .ColumnName = "ACTUAL_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Actual Amount"
            .Description = "This value property displays the actual amount."
            .IsValueType = True
            .IsRequired = True
            ' Thirteen integer digits and two decimal places on each side; BaseAmount uses the
            ' same limits.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(ActualAmountProperty)

        'Initialize Initialize Value properties: Base Amount
        Dim BaseAmountProperty As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With BaseAmountProperty
            .Name = "BaseAmount"
            .ColumnName = "BASE_AMOUNT"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Base Amount"
            .Description = "This value property displays the base amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(BaseAmountProperty)

        'Initialize Initialize Value properties: Exchange Rate
        Dim ExchangeRateProperty As New CALNENIX.API.Core.DecimalValuePropertyInfo
        With ExchangeRateProperty
            .Name = "ExchangeRate"
            .ColumnName = "XRATE"
            .Type = GetType(System.Decimal)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Exchange Rate"
            .Description = "This value property displays the exchange rate."
            .IsValueType = True
            .IsRequired = True
            ' The exchange rate may range from -1000000000 to 1000000000 and, like both amounts,
            ' is required.
            .MinValue = -1000000000D
            .MaxValue = 1000000000D
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "EXCHANGE_RATE"
        End With
        Schema.Add(ExchangeRateProperty)

        'Initialize Initialize Value properties: Exchange Date
        Dim ExchangeRateDateProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With ExchangeRateDateProperty
            .Name = "ExchangeRateDate"
            .ColumnName = "XRATE_DATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Exchange Date"
            .Description = "This value property displays the exchange rate date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(ExchangeRateDateProperty)

        'Initialize Initialize Value properties: Comments
        Dim CommentsProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With CommentsProperty
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 100
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "COMMENTS_SHORT"
        End With
        Schema.Add(CommentsProperty)

        'Initialize Initialize Value properties: Posted
        Dim PostedFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
        With PostedFlagProperty
            .Name = "PostedFlag"
            .ColumnName = "POSTED_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Posted"
            ' PostedFlag is the one Boolean column, and it is not marked as required.
            .Description = "This value property allows for the setting of the Posted flag."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PostedFlagProperty)

        'Initialize Initialize Value properties: GL Txn Number
        Dim GLTransactionNumberProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        With GLTransactionNumberProperty
            .Name = "GLTransactionNumber"
            .ColumnName = "GL_TXN_NO"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "GL Txn Number"
            .Description = "This value property displays the GL transaction number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(GLTransactionNumberProperty)

        'Initialize Initialize Value properties: Added by
        Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByProperty)

        'Initialize Initialize Value properties: Added on
        Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnProperty)

        'Initialize Initialize Value properties: Modified by
        Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByProperty)

        'Initialize Initialize Value properties: Modified on
        Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnProperty)

        'Initialize Initialize Value properties: Concurrency ID
        Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' The concurrency ID is a required long with the same twelve-digit limits as the other
        ' IDs, but it has its own CONCURRENCY_ID type reference.
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdProperty)

        'Initialize Initialize Value properties: Job
        Dim ReportingJobIdProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        With ReportingJobIdProperty
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(System.String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            ' Fourth and last key column, held as a string of at most four characters; Fill passes
            ' ReportingJobId as a String for it.
            .KeyPosition = 4
            .MaxLength = 4
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            .TypeRef = "int"
        End With
        Schema.Add(ReportingJobIdProperty)

        'Initialize Code Object Property 
        Dim TransactionTypeCodeProperty As New CALNENIX.API.Core.CodePropertyInfo
        ' Unlike the value properties above, the transaction type is an object property of type
        ' AppCode and is required.
        With TransactionTypeCodeProperty
            .Name = "TransactionTypeCode"
            .ColumnName = "TXN_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ObjectProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Txn Type"
            .Description = "Txn Type"
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            ' The code parameter passes "TXN_TYPE" under the name "Type", selecting the set of
            ' codes this property draws on. Once this last property is added, the finished schema
            ' is registered in Schemas.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "TXN_TYPE", False))
        End With
        Schema.Add(TransactionTypeCodeProperty)

        'Add the schema to Schemas
        Schemas.Add(Schema)

    End Sub

#End Region

#Region " TmpFAR670ARTransactions.vb: PropertyDescriptors "
    ''' <summary>
    ''' Shared, so it can be called without a collection instance. It reports the bindable
    ''' properties of the concrete item type that App maps to ITmpFAR670ARTransaction.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.ITmpFAR670ARTransaction))
        ' Searches for a public static PropertyDescriptors method on the item type;
        ' FlattenHierarchy lets a static method declared on a base class of the item type be found
        ' as well.
        Dim PropertyDescriptorsMethod As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

        ' When the item type offers no such method, the standard TypeDescriptor reflection over
        ' the item type supplies the descriptors instead.
        If PropertyDescriptorsMethod Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
        Else
            ' The method is static and takes no arguments, so it is invoked with no target and no
            ' parameters, and its result is returned as the descriptor collection.
            Return PropertyDescriptorsMethod.Invoke(Nothing, Nothing)
        End If

    End Function

#End Region

End Class
End Namespace
