' Defines a typed, data-bound collection of FAR670 AR transaction items whose rows map to the
' FAR670_FAR_TXN table. InitializeClass names the collection and resolves the concrete list and
' item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then uses
' the list interface stored there to name a schema that maps each item property to a column, with
' its limits, padding and capitalization. Fill sets a four-part filter matching the four key
' columns before calling the base Fill, while Item, Add, AddNew, CreateNew and Remove wrap base
' members with casts to the item interface. The shared PropertyDescriptors function lets binding
' code get item property descriptors without an instance.
Imports System.Runtime.Serialization
Namespace AccountingInfo
''' <summary>
''' The class is marked serializable and bindable so it can be persisted by runtime serialization
''' and offered as a list source to data-binding designers, with the Description attribute supplying
''' its designer text.
''' </summary>
<Serializable()> _
<ComponentModel.ListBindable(True)> _
<ComponentModel.Bindable(True)> _
<ComponentModel.Description("A collection of FAR670 AR Transaction objects")> _
Public Class FAR670ARTransactions
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements API.AccountingInfo.IFAR670ARTransactions

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor, like the other three, only forwards to the base collection,
    ''' so this class adds no setup of its own in any constructor.
    ''' </summary>
    Public Sub New()

        MyBase.New()

    End Sub
    ''' <summary>
    ''' Forwards the organization and organization-unit identifiers to the base collection
    ''' unchanged; the schema below also maps ORG_ID and ORG_UNIT_ID columns for each item.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub
    ''' <summary>
    ''' Forwards a collection name and parent object to the base. If Name ends up non-empty,
    ''' InitializeClass leaves it alone rather than applying the default name.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor with the (SerializationInfo, StreamingContext) shape that
    ''' runtime serialization looks for; restoring state is left entirely to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Class Overrides/Initialization "

    ''' <summary>
    ''' Sets identity and type metadata that later members depend on. InitializeSchema reads
    ''' _ListInterface for the schema name, so this must have run before the schema is built.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        'Initialize the class
        If Me.Name.Length = 0 Then Me.Name = "FAR670ARTransactions"
        ' Groups the collection under the AccountingInfo value of the framework's namespace
        ' enumeration.
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo
        ' Interface types are stored alongside the concrete types resolved from them, so callers
        ' work through interfaces while the actual classes come from App's interface-to-type
        ' mapping.
        Me._ListInterface = GetType(API.AccountingInfo.IFAR670ARTransactions)
        ' Resolution goes through App rather than naming a class directly, so the list type used
        ' at run time is whatever App maps to IFAR670ARTransactions.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(API.AccountingInfo.IFAR670ARTransaction)
        ' The item type is resolved the same way; PropertyDescriptors repeats this lookup on its
        ' own because a shared method cannot read these instance fields.
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Typed indexer over the base list. An out-of-range index yields Nothing instead of an
    ''' exception: with three items, indexes 0 to 2 return items while -1 or 3 return Nothing, so
    ''' callers must test the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AccountingInfo.IFAR670ARTransaction Implements API.AccountingInfo.IFAR670ARTransactions.Item
        Get

            ' And (not AndAlso) evaluates both comparisons every time, which has no effect here
            ' because neither comparison has side effects.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' DirectCast throws if a stored item does not implement IFAR670ARTransaction; the
                ' typed Add below accepts only objects of that interface.
                Return DirectCast(MyBase.Item(nIndex), API.AccountingInfo.IFAR670ARTransaction)
            Else
                Return Nothing
            End If

        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Filter and fill the object collection.
    ''' </summary>
    Public Overridable Shadows Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal, ByVal ReportingJobId As Long) Implements API.AccountingInfo.IFAR670ARTransactions.Fill

        'Filter the collection
        Me.Filter.Reset()
        ' The four criteria use the schema property names that hold KeyPositions 1 to 4 in
        ' InitializeSchema, so renaming one of those properties requires changing the matching
        ' string here. Because Reset runs first, each Fill starts from a fresh set of criteria
        ' rather than adding to the previous call's.
        Me.Filter.Add("ARTransactionNumber", ARTransactionNumber)
        Me.Filter.Add("OrderNumber", OrderNumber)
        ' OrderLineNumber is a Decimal to match the DecimalValuePropertyInfo declared for
        ' ORDER_LINE_NO, whose range is -999 to 999.
        Me.Filter.Add("OrderLineNumber", OrderLineNumber)
        ' Every argument is always added, so this method offers no way to leave one of the four
        ' key values out of the filter before the base Fill runs.
        Me.Filter.Add("ReportingJobId", ReportingJobId)

        'Fill the collection
        MyBase.Fill()

    End Sub
    ''' <summary>
    ''' Add a FAR670 AR Transaction Item to the collection.
    ''' </summary>
    ''' <param name="Item">A FAR670 AR Transaction object.</param>
    Public Overloads Function Add(ByVal Item As API.AccountingInfo.IFAR670ARTransaction) As Integer Implements API.AccountingInfo.IFAR670ARTransactions.Add

        ' Appends through the base and reports the new item's position as Count - 1: adding to a
        ' collection of two items makes Count 3, so 2 is returned. That number is the item's index
        ' when the base Add places it last.
        MyBase.Add(Item)
        Return (Me.Count - 1)

    End Function
    ''' <summary>
    ''' Add a new FAR670 AR Transaction Item to the collection.
    ''' </summary>
    Public Overloads Function AddNew() As API.AccountingInfo.IFAR670ARTransaction Implements API.AccountingInfo.IFAR670ARTransactions.AddNew

        ' Creation is delegated to the base AddNew; the cast succeeds only when the object it
        ' returns implements IFAR670ARTransaction.
        Return DirectCast(MyBase.AddNew(), API.AccountingInfo.IFAR670ARTransaction)

    End Function
    ''' <summary>
    ''' Create a new FAR670 AR Transaction Item in the collection.
    ''' </summary>
    Public Overloads Function CreateNew() As API.AccountingInfo.IFAR670ARTransaction Implements API.AccountingInfo.IFAR670ARTransactions.CreateNew

        Dim NewObject As Core.IBusinessObject

        ' BaseCreateNew supplies the object, and unlike AddNew this method then sets
        ' IsNewObjectFlag itself before casting and returning it.
        NewObject = MyBase.BaseCreateNew()
        NewObject.IsNewObjectFlag = True
        Return DirectCast(NewObject, API.AccountingInfo.IFAR670ARTransaction)

    End Function
    ''' <summary>
    ''' Remove a FAR670 AR Transaction Item from the collection.
    ''' </summary>
    ''' <param name="Item">A FAR670 AR Transaction object.</param>
    Public Overloads Sub Remove(ByVal Item As API.AccountingInfo.IFAR670ARTransaction) Implements API.AccountingInfo.IFAR670ARTransactions.Remove

        ' Removal is left wholly to the base; this overload exists so the interface member can
        ' take the typed item.
        MyBase.Remove(Item)

    End Sub

#End Region

#Region " Schema Management "

    ''' <summary>
    ''' Builds the single schema for this collection: one property-info object per item property,
    ''' each naming its column, .NET type, caption, required flag and limits, added in a fixed
    ''' order. Schema.Name comes from _ListInterface, so InitializeClass must have set it first.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        'Create a schema object for the collection
        Dim Schema As Core.ISchema = New Core.Schema

        'Initialize the schema object
        Schema.Name = Me._ListInterface.FullName
        Schema.ItemCaption = "FAR670 AR Transaction"
        ' Every column below belongs to this table, which is declared as a table rather than
        ' another database object type.
        Schema.TableName = "FAR670_FAR_TXN"
        Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        'ARTransactionNumber
        Dim ARTransactionNumberPropertyInfo As New Core.LongValuePropertyInfo
        ' Each block follows one pattern: Name is the item property, ColumnName the database
        ' column, TypeRef a named domain type. KeyPosition is set only on the first four blocks,
        ' numbered 1 to 4, and those are the same four names Fill filters on.
        With ARTransactionNumberPropertyInfo
            .Name = "ARTransactionNumber"
            .ColumnName = "FAR_TXN_NO"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Txn Number"
            .Description = "This value property displays the AR transaction number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            ' Long bounds allow up to twelve digits either side of zero, from -999,999,999,999 to
            ' 999,999,999,999; the same bounds recur for every NUMERIC_ID column and for
            ' ConcurrencyId.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ARTransactionNumberPropertyInfo)

        'OrderNumber
        Dim OrderNumberPropertyInfo As New Core.StringValuePropertyInfo
        With OrderNumberPropertyInfo
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            ' Order numbers are at most 10 characters and declared for left padding with '0' and a
            ' prefix of "1"; InvoiceNumber uses the same padding with an empty prefix, so the two
            ' are not configured alike.
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "ORDER_NO"
        End With
        Schema.Add(OrderNumberPropertyInfo)

        'OrderLineNumber
        Dim OrderLineNumberPropertyInfo As New Core.DecimalValuePropertyInfo
        With OrderLineNumberPropertyInfo
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            ' OrderLineNumber is stored as Decimal yet limited to -999 through 999, the same span
            ' as the two sub-customer IDs, and is the third key position.
            .KeyPosition = 3
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "numeric"
        End With
        Schema.Add(OrderLineNumberPropertyInfo)

        'ReportingJobId
        Dim ReportingJobIdPropertyInfo As New Core.LongValuePropertyInfo
        With ReportingJobIdPropertyInfo
            .Name = "ReportingJobId"
            .ColumnName = "TRS_JOB_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Job"
            .Description = "This value property displays the reporting job ID."
            .IsValueType = True
            .IsRequired = True
            ' ReportingJobId completes the four-part key; no block after this one sets
            ' KeyPosition.
            .KeyPosition = 4
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ReportingJobIdPropertyInfo)

        'ProductId
        Dim ProductIdPropertyInfo As New Core.LongValuePropertyInfo
        ' ProductId is the first non-key column and, unlike the key columns, is not marked
        ' required.
        With ProductIdPropertyInfo
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Product ID"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ProductIdPropertyInfo)

        'Subsystem
        Dim SubsystemPropertyInfo As New Core.StringValuePropertyInfo
        With SubsystemPropertyInfo
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            .IsRequired = True
            ' Subsystem codes are capped at 4 characters and marked for uppercase; Batch,
            ' Application, the organization IDs, the customer IDs and the user IDs carry the same
            ' capitalization rule.
            .MaxLength = 4
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        Schema.Add(SubsystemPropertyInfo)

        'Batch
        Dim BatchNumberPropertyInfo As New Core.StringValuePropertyInfo
        With BatchNumberPropertyInfo
            ' The local variable name BatchNumberPropertyInfo does not leave this method; the Name
            ' string sets the property name, Batch.
            .Name = "Batch"
            .ColumnName = "BATCH"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Batch"
            .Description = "This value property displays the batch ID."
            .IsValueType = True
            .MaxLength = 10
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "BATCH_ID"
        End With
        Schema.Add(BatchNumberPropertyInfo)

        'Application
        Dim ApplicationPropertyInfo As New Core.StringValuePropertyInfo
        With ApplicationPropertyInfo
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Application"
            .Description = "This value property displays the application."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 12
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "APPLICATION_CODE"
        End With
        Schema.Add(ApplicationPropertyInfo)

        'OrganizationId
        Dim OrgIdPropertyInfo As New Core.StringValuePropertyInfo
        ' Organization and org-unit IDs share the ORG type reference, the 8-character limit and
        ' the uppercase rule, and both are required.
        With OrgIdPropertyInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "ORG"
        End With
        Schema.Add(OrgIdPropertyInfo)

        'OrgUnitId
        Dim OrgUnitIdPropertyInfo As New Core.StringValuePropertyInfo
        With OrgUnitIdPropertyInfo
            ' The property name is OrganizationUnitId, not the OrgUnitId used by the local
            ' variable and the constructor parameter, so anything that looks the property up by
            ' name must use OrganizationUnitId.
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "ORG"
        End With
        Schema.Add(OrgUnitIdPropertyInfo)

        'InvoiceNumber
        Dim InvoiceNumberPropertyInfo As New Core.StringValuePropertyInfo
        With InvoiceNumberPropertyInfo
            .Name = "InvoiceNumber"
            .ColumnName = "INVOICE_NO"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Invoice Number"
            .Description = "This value property displays the invoice number."
            .IsValueType = True
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "INVOICE_NO"
        End With
        Schema.Add(InvoiceNumberPropertyInfo)

        'InvoiceDate
        Dim InvoiceDatePropertyInfo As New Core.DateValuePropertyInfo
        With InvoiceDatePropertyInfo
            .Name = "InvoiceDate"
            .ColumnName = "INVOICE_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Invoice Date"
            .Description = "This value property displays the invoice date."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "datetime"
        End With
        Schema.Add(InvoiceDatePropertyInfo)

        'Bill Master CustomerId
        Dim BillMasterCustomerIdPropertyInfo As New Core.StringValuePropertyInfo
        With BillMasterCustomerIdPropertyInfo
            .Name = "BillMasterCustomerId"
            .ColumnName = "BILL_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' The bill-to customer ID length comes from
            ' App.ApplicationRuntimeParameters.CustomerIDLength each time the schema is built, so
            ' that runtime parameter, not a constant in this file, sets the limit.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(BillMasterCustomerIdPropertyInfo)

        'Bill SubId
        Dim BillSubCustomerIdPropertyInfo As New Core.IntegerValuePropertyInfo
        With BillSubCustomerIdPropertyInfo
            .Name = "BillSubCustomerId"
            .ColumnName = "BILL_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            ' Sub-customer IDs are Integers limited to -999 through 999 and required, pairing with
            ' the master ID above to identify the bill-to customer.
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(BillSubCustomerIdPropertyInfo)

        'Ship Master CustomerId
        Dim ShipMasterCustomerIdPropertyInfo As New Core.StringValuePropertyInfo
        With ShipMasterCustomerIdPropertyInfo
            .Name = "ShipMasterCustomerId"
            .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Ship-To ID"
            .Description = "This value property displays the ship-to customer ID."
            .IsValueType = True
            .IsRequired = True
            ' Same runtime-driven length, uppercase rule and left zero-padding as the bill-to ID,
            ' so both customer IDs are declared with identical formatting.
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(ShipMasterCustomerIdPropertyInfo)

        'Ship SubId
        Dim ShipSubCustomerIdPropertyInfo As New Core.IntegerValuePropertyInfo
        With ShipSubCustomerIdPropertyInfo
            .Name = "ShipSubCustomerId"
            .ColumnName = "SHIP_SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the ship-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(ShipSubCustomerIdPropertyInfo)

        'ReceiptNumber
        Dim ReceiptNumberPropertyInfo As New Core.LongValuePropertyInfo
        ' Receipt and voucher numbers are optional Longs with the NUMERIC_ID range, unlike the
        ' required GL transaction number further down.
        With ReceiptNumberPropertyInfo
            .Name = "ReceiptNumber"
            .ColumnName = "RECEIPT_NO"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Receipt Number"
            .Description = "This value property displays the receipt number."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(ReceiptNumberPropertyInfo)

        'VoucherNumber
        Dim VoucherNumberPropertyInfo As New Core.LongValuePropertyInfo
        With VoucherNumberPropertyInfo
            .Name = "VoucherNumber"
            .ColumnName = "VOUCHER_NO"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Voucher Number"
            .Description = "This value property displays the voucher number."
            .IsValueType = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(VoucherNumberPropertyInfo)

        'TransactionDate
        Dim TxnDatePropertyInfo As New Core.DateValuePropertyInfo
        ' TransactionDate is required, whereas InvoiceDate above is optional; every date property
        ' in this schema uses the datetime TypeRef.
        With TxnDatePropertyInfo
            .Name = "TransactionDate"
            .ColumnName = "TXN_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Txn Date"
            .Description = "This value property displays the transaction date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "datetime"
        End With
        Schema.Add(TxnDatePropertyInfo)

        'ActualCurrencyCode
        Dim ActualCurrencyCodePropertyInfo As New Core.StringValuePropertyInfo
        With ActualCurrencyCodePropertyInfo
            .Name = "ActualCurrencyCode"
            .ColumnName = "ACTUAL_CURRENCY_CODE"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Actual Currency"
            .Description = "This value property displays the actual currency code."
            .IsValueType = True
            ' The currency code allows up to six characters and, unlike most code columns here,
            ' has no capitalization rule and is not required.
            .MaxLength = 6
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "CURRENCY"
        End With
        Schema.Add(ActualCurrencyCodePropertyInfo)

        'ActualAmount
        Dim ActualAmountPropertyInfo As New Core.DecimalValuePropertyInfo
        With ActualAmountPropertyInfo
            .Name = "ActualAmount"
            .ColumnName = "ACTUAL_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Actual Amount"
            .Description = "This value property displays the actual amount."
            .IsValueType = True
            .IsRequired = True
            ' Amount bounds allow thirteen integer digits and two decimals, from
            ' -9,999,999,999,999.99 to 9,999,999,999,999.99; BaseAmount below uses identical
            ' limits.
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(ActualAmountPropertyInfo)

        'BaseAmount
        Dim BaseAmountPropertyInfo As New Core.DecimalValuePropertyInfo
        With BaseAmountPropertyInfo
            .Name = "BaseAmount"
            .ColumnName = "BASE_AMOUNT"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Base Amount"
            .Description = "This value property displays the base amount."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "AMOUNT"
        End With
        Schema.Add(BaseAmountPropertyInfo)

        'ExchangeRate
        Dim ExchangeRatePropertyInfo As New Core.DecimalValuePropertyInfo
        With ExchangeRatePropertyInfo
            .Name = "ExchangeRate"
            .ColumnName = "XRATE"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Exchange Rate"
            .Description = "This value property displays the exchange rate."
            .IsValueType = True
            .IsRequired = True
            ' Exchange rates are bounded at plus or minus 1,000,000,000, and this block declares
            ' no decimal scale for them.
            .MinValue = -1000000000
            .MaxValue = 1000000000
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "EXCHANGE_RATE"
        End With
        Schema.Add(ExchangeRatePropertyInfo)

        'ExchangeRateDate
        Dim ExchangeRateDatePropertyInfo As New Core.DateValuePropertyInfo
        ' The exchange rate and its date are both required, even though the actual currency code
        ' is not.
        With ExchangeRateDatePropertyInfo
            .Name = "ExchangeRateDate"
            .ColumnName = "XRATE_DATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Exchange Date"
            .Description = "This value property displays the exchang rate date."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "datetime"
        End With
        Schema.Add(ExchangeRateDatePropertyInfo)

        'Comments
        Dim CommentsPropertyInfo As New Core.StringValuePropertyInfo
        With CommentsPropertyInfo
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            ' Comments are optional free text capped at 100 characters, with no capitalization
            ' rule.
            .MaxLength = 100
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "COMMENTS_SHORT"
        End With
        Schema.Add(CommentsPropertyInfo)

        'PostedFlag
        Dim PostedFlagPropertyInfo As New Core.BooleanValuePropertyInfo
        With PostedFlagPropertyInfo
            .Name = "PostedFlag"
            .ColumnName = "POSTED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Posted"
            .Description = "This value property allows for the setting of the Posted flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "YES_NO"
        End With
        Schema.Add(PostedFlagPropertyInfo)

        'GLTransactionNumber
        Dim GLTransactionNumberPropertyInfo As New Core.LongValuePropertyInfo
        With GLTransactionNumberPropertyInfo
            .Name = "GLTransactionNumber"
            .ColumnName = "GL_TXN_NO"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            ' The caption "Txn Number" is the same one used for ARTransactionNumber, so captions
            ' cannot tell these two columns apart; use Name instead.
            .Caption = "Txn Number"
            .Description = "This value property displays the GL transaction number."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(GLTransactionNumberPropertyInfo)

        'AddOper
        Dim AddedByPropertyInfo As New Core.StringValuePropertyInfo
        ' The audit columns follow: AddedBy and AddedOn are required, while ChangedBy and
        ' ChangedOn are optional, and both user columns allow 20 uppercase characters.
        With AddedByPropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "USER_ID"
        End With
        Schema.Add(AddedByPropertyInfo)

        'AddDate
        Dim AddedOnPropertyInfo As New Core.DateValuePropertyInfo
        With AddedOnPropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "datetime"
        End With
        Schema.Add(AddedOnPropertyInfo)

        'ModOper
        Dim ChangedByPropertyInfo As New Core.StringValuePropertyInfo
        With ChangedByPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "USER_ID"
        End With
        Schema.Add(ChangedByPropertyInfo)

        'ModDate
        Dim ChangedOnPropertyInfo As New Core.DateValuePropertyInfo
        With ChangedOnPropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "datetime"
        End With
        Schema.Add(ChangedOnPropertyInfo)

        'ConcurrencyId
        Dim ConcurrencyIdPropertyInfo As New Core.LongValuePropertyInfo
        With ConcurrencyIdPropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId is the only property in this schema given an explicit DefaultValue,
            ' which is 0.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.None
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(ConcurrencyIdPropertyInfo)

        'TransactionTypeCode
        Dim TransactionTypeCodePropertyInfo As New Core.CodePropertyInfo
        ' This block differs from the rest: its PropertyType is Codes, its type is Core.AppCode
        ' instead of a primitive, it sets no TypeRef, and it carries a CodeParameter named "Type"
        ' with the value "TXN_TYPE".
        With TransactionTypeCodePropertyInfo
            .Name = "TransactionTypeCode"
            .ColumnName = "TXN_TYPE_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Codes
            .Type = GetType(Core.AppCode)
            .Caption = "Txn Type"
            .Description = "This code property displays the Transaction Type codes."
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.None
            .Parameters.Add(New Core.CodeParameter("Type", "TXN_TYPE", False))
        End With
        Schema.Add(TransactionTypeCodePropertyInfo)

        'Add this Schema object to the static collection
        Me.Schemas.Add(Schema)

    End Sub

    ''' <summary>
    ''' Shared so binding tools can obtain item property descriptors without a collection instance.
    ''' It prefers a public static PropertyDescriptors method on the item type, including one
    ''' inherited through FlattenHierarchy, and falls back to TypeDescriptor reflection when none
    ''' exists.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim ReturnData As System.ComponentModel.PropertyDescriptorCollection
        ' Resolved afresh on each call because a shared method cannot use the instance field
        ' _ItemType set in InitializeClass.
        Dim ItemType As Type = App.GetAPITypeForInterface(GetType(API.AccountingInfo.IFAR670ARTransaction))

        'Get the property descriptors
        Dim mInfo As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        ' GetMethod returns Nothing when no matching method exists, which selects the
        ' TypeDescriptor path; otherwise the item type's own method decides the descriptors.
        If mInfo Is Nothing Then
            ReturnData = ComponentModel.TypeDescriptor.GetProperties(ItemType)
        Else
            ' Invoke receives Nothing as the target because the method is static, and Nothing for
            ' the arguments, so it is called without parameters; DirectCast throws if the result
            ' is not a PropertyDescriptorCollection.
            ReturnData = DirectCast(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

        Return ReturnData

    End Function

#End Region

End Class
End Namespace
