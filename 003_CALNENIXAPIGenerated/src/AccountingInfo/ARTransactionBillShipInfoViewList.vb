' Defines a bindable, serializable collection of read-only AR transaction bill-to and ship-to view
' rows, together with the schema that maps each row property onto a column of the
' FAR_TXN_BILL_SHIP_INFO_VW database view. InitializeClass records the list and item interfaces
' and gets their runtime types from Global.App. InitializeSchema then names its schema after the
' list interface, so class initialization must already have run when the schema is built. Fill
' sets the base collection's filter to the three key columns and then loads. The typed add, create
' and remove members pass through to the base collection, and the shared PropertyDescriptors hands
' data-binding metadata lookup to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AccountingInfo
''' <summary>
''' The Serializable and binding attributes let the list be serialized and bound as a list source;
''' all item behaviour comes from BusinessObjectCollection, and this class only supplies names,
''' types, schema and typed wrappers.
''' </summary>
<System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of AR Transaction Bill Ship Info View objects")> Public Class ARTransactionBillShipInfoViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.AccountingInfo.IARTransactionBillShipInfoViewList

#Region "Constructors/Destructors"

    ''' <summary>
    ''' The four constructors only forward to the matching base constructors and add no state of
    ''' their own.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit, passed through unchanged.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId,OrgUnitId)
    End Sub 'New

    ''' <summary>
    ''' A name given here survives InitializeClass, which only supplies the default name when Name
    ''' is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub 'New

    ''' <summary>
    ''' Deserialization constructor, needed because the class is marked Serializable; it restores
    ''' state through the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Class Initialization"

    Protected Overrides Sub InitializeClass()
        ' A name already given through the Name/ParentObject constructor is kept, and only an
        ' empty name is replaced by the class default.
        If Name.Length = 0 Then Name = "ARTransactionBillShipInfoViewList"
        ' Tags the collection with the ACCOUNTINGINFO namespace value from the enumerations.
        Me.CALNENIXNamespace = NamespaceEnum.ACCOUNTINGINFO
        ' _ListInterface must be set before InitializeSchema runs, because the schema takes its
        ' Name from _ListInterface.FullName.
        Me._ListInterface = GetType(API.AccountingInfo.IARTransactionBillShipInfoViewList)
        ' The concrete list and item types are not fixed here; they come at run time from the
        ' application's mapping for each interface, so a different registered type changes what
        ' the collection creates.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(API.AccountingInfo.IARTransactionBillShipInfoView)
        ' _ItemType is resolved from the item interface in the same way as _ListType.
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub 'InitializeClass

#End Region

#Region "Properties"

    ''' <summary>
    ''' Typed indexer that returns Nothing for an out-of-range index instead of raising an error.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As API.AccountingInfo.IARTransactionBillShipInfoView
        Get
            ' Both bounds are tested (VB And evaluates both sides). With 3 items, indexes 0 to 2
            ' return the item, while -1 or 3 fall through and return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return MyBase.Item(nIndex)
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The three arguments match the schema's key columns (KeyPosition 1, 2 and 3), so this loads
    ''' the rows for one AR transaction within one organization unit.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ARTransactionNumber As Long)
        ' Starts from a reset filter, so that only the three conditions below are added in this
        ' call before loading.
        Filter.Reset
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        ' The filter takes strings, so the Long is converted with CStr; for example, 1042 becomes
        ' "1042" and -7 becomes "-7".
        Filter.Add("ARTransactionNumber", CStr(ARTransactionNumber))

        ' The parameterless base Fill does the load, using the filter just built.
        Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the base add, which is the last index of the collection; if the list
    ''' had 3 items before the add, 3 is returned.
    ''' </summary>
    Public Function Add(ByVal Item As API.AccountingInfo.IARTransactionBillShipInfoView) As Integer
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Implements the interface member by returning the base AddNew result typed as the item
    ''' interface.
    ''' </summary>
    Public Function AddNew() As API.AccountingInfo.IARTransactionBillShipInfoView Implements API.AccountingInfo.IARTransactionBillShipInfoViewList.AddNew
        Return MyBase.AddNew
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then marks the object as new itself
    ''' before returning it.
    ''' </summary>
    Public Function CreateNew() As API.AccountingInfo.IARTransactionBillShipInfoView Implements API.AccountingInfo.IARTransactionBillShipInfoViewList.CreateNew
        Dim o As IBusinessObject = MyBase.BaseCreateNew()
        ' Setting IsNewObjectFlag marks the created object as new rather than loaded.
        o.IsNewObjectFlag = True
        ' The IBusinessObject is returned as the item interface through an implicit conversion; an
        ' object that did not implement the interface would cause an InvalidCastException here.
        Return o
    End Function

    ''' <summary>
    ''' Typed wrapper that passes removal straight to the base collection.
    ''' </summary>
    Public Sub Remove(ByVal Item As API.AccountingInfo.IARTransactionBillShipInfoView)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"

    ''' <summary>
    ''' Builds the single schema for this collection: the view name, one property descriptor per
    ''' column, a code property and a child list, then registers it in Schemas.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' A new Schema object is built on each call, so the values read from runtime parameters
        ' below are taken at the time this method runs.
        Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
        ' The schema is keyed by the list interface's full name, which depends on InitializeClass
        ' having set _ListInterface.
        objSchema.Name = Me._ListInterface.FullName
        objSchema.ItemCaption = "AR Transaction Bill Ship Info View"
        'No SP Options
        'No FK Enforcement
        'No GetList Options
        objSchema.TableName = "FAR_TXN_BILL_SHIP_INFO_VW"
        ' Marks the source as a database view rather than a table; every property below is given
        ' Read access only.
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.VIEW
        'No Filter Included 


        'Value Property: OrganizationId
        Dim propValOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Key position 1 of the three-part key; required, up to 8 characters.
        With propValOrganizationId
            .Name = "OrganizationId"
            .ColumnName = "org_id"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.DefaultCase
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "ORG"

        End With
        objSchema.Add(propValOrganizationId)


        'Value Property: OrganizationUnitId
        Dim propValOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Key position 2; together with OrganizationId it scopes every row to one organization
        ' unit.
        With propValOrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "org_unit_id"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.DefaultCase
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "ORG"

        End With
        objSchema.Add(propValOrganizationUnitId)


        'Value Property: Batch
        Dim propValBatch As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Batch has no IsRequired or KeyPosition setting, unlike the key columns.
        With propValBatch
            .Name = "Batch"
            .ColumnName = "batch"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Batch"
            .Description = "This value property displays the batch ID."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 10
            .Capitalization = Enumerations.CapitalizationRuleEnum.DefaultCase
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "BATCH_ID"

        End With
        objSchema.Add(propValBatch)


        'Value Property: ARTransactionNumber
        Dim propValARTransactionNumber As New CALNENIX.API.Core.LongValuePropertyInfo()
        ' Key position 3, the last key part and the value Fill filters on. The range is 12 nines
        ' each way, -999999999999 to 999999999999, which fits a Long.
        With propValARTransactionNumber
            .Name = "ARTransactionNumber"
            .ColumnName = "far_txn_no"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "AR Txn Number"
            .Description = "This value property displays the AR transaction number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"

        End With
        objSchema.Add(propValARTransactionNumber)


        'Value Property: OrderNumber
        Dim propValOrderNumber As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Required; up to 10 characters, with left padding using '0' and a padding prefix of "1".
        With propValOrderNumber
            .Name = "OrderNumber"
            .ColumnName = "order_no"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "ORDER_NO"

        End With
        objSchema.Add(propValOrderNumber)


        'Value Property: OrderLineNumber
        Dim propValOrderLineNumber As New CALNENIX.API.Core.DecimalValuePropertyInfo()
        ' Stored as Decimal but limited to -999 through 999.
        With propValOrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "order_line_no"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "numeric"

        End With
        objSchema.Add(propValOrderLineNumber)


        'Value Property: InvoiceNumber
        Dim propValInvoiceNumber As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Same left '0' padding as OrderNumber, but with an empty prefix, and not required.
        With propValInvoiceNumber
            .Name = "InvoiceNumber"
            .ColumnName = "invoice_no"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Invoice Number"
            .Description = "This value property displays the invoice number."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "INVOICE_NO"

        End With
        objSchema.Add(propValInvoiceNumber)


        'Value Property: InvoiceDate
        Dim propValInvoiceDate As New CALNENIX.API.Core.DateValuePropertyInfo()
        ' Optional date column; TransactionDate below is the required date.
        With propValInvoiceDate
            .Name = "InvoiceDate"
            .ColumnName = "invoice_date"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Invoice Date"
            .Description = "This value property displays the invoice date."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "datetime"

        End With
        objSchema.Add(propValInvoiceDate)


        'Value Property: BillMasterCustomerId
        Dim propValBillMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' MaxLength is read from ApplicationRuntimeParameters.CustomerIDLength rather than fixed,
        ' so it follows that runtime setting; it uses left '0' padding with no prefix.
        With propValBillMasterCustomerId
            .Name = "BillMasterCustomerId"
            .ColumnName = "bill_master_customer_id"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Bill-To ID"
            .Description = "This value property displays the bill-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.DefaultCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "CUSTOMER_ID"

        End With
        objSchema.Add(propValBillMasterCustomerId)


        'Value Property: BillSubCustomerId
        Dim propValBillSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo()
        ' Integer sub ID with default 0 and range -999 to 999.
        With propValBillSubCustomerId
            .Name = "BillSubCustomerId"
            .ColumnName = "bill_sub_customer_id"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the bill-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "SUB_SEQUENCE"

        End With
        objSchema.Add(propValBillSubCustomerId)


        'Value Property: BillLabelName
        Dim propValBillLabelName As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Label names allow up to 8000 characters, the largest MaxLength in this schema.
        With propValBillLabelName
            .Name = "BillLabelName"
            .ColumnName = "bill_label_name"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Bill-To Name"
            .Description = "This value property displays the bill-to label name."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "varchar"

        End With
        objSchema.Add(propValBillLabelName)


        'Value Property: ShipMasterCustomerId
        Dim propValShipMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Mirrors BillMasterCustomerId: runtime-derived MaxLength and the same left zero padding.
        With propValShipMasterCustomerId
            .Name = "ShipMasterCustomerId"
            .ColumnName = "ship_master_customer_id"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Ship-To ID"
            .Description = "This value property displays the ship-to customer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = Enumerations.CapitalizationRuleEnum.DefaultCase
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "CUSTOMER_ID"

        End With
        objSchema.Add(propValShipMasterCustomerId)


        'Value Property: ShipSubCustomerId
        Dim propValShipSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo()
        ' Same default of 0 and range of -999 to 999 as BillSubCustomerId.
        With propValShipSubCustomerId
            .Name = "ShipSubCustomerId"
            .ColumnName = "ship_sub_customer_id"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Sub ID"
            .Description = "This value property displays the ship-to subcustomer ID."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "SUB_SEQUENCE"

        End With
        objSchema.Add(propValShipSubCustomerId)


        'Value Property: ShipLabelName
        Dim propValShipLabelName As New CALNENIX.API.Core.StringValuePropertyInfo()
        ' Same 8000-character limit as BillLabelName.
        With propValShipLabelName
            .Name = "ShipLabelName"
            .ColumnName = "ship_label_name"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Ship-To Name"
            .Description = "This value property displays the ship-to label name."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MaxLength = 8000
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "varchar"

        End With
        objSchema.Add(propValShipLabelName)


        'Value Property: BaseAmount
        Dim propValBaseAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo()
        ' Allows 13 integer digits and 2 decimals each way, from -9999999999999.99 to
        ' 9999999999999.99; the D suffix keeps the literals Decimal.
        With propValBaseAmount
            .Name = "BaseAmount"
            .ColumnName = "base_amount"
            .Type = GetType(Decimal)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Base Amount"
            .Description = "This value property displays the base amount."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "AMOUNT"

        End With
        objSchema.Add(propValBaseAmount)


        'Value Property: ReceiptNumber
        Dim propValReceiptNumber As New CALNENIX.API.Core.LongValuePropertyInfo()
        ' Same 12-digit range as ARTransactionNumber, but optional.
        With propValReceiptNumber
            .Name = "ReceiptNumber"
            .ColumnName = "receipt_no"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Receipt Number"
            .Description = "This value property displays the receipt number."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "NUMERIC_ID"

        End With
        objSchema.Add(propValReceiptNumber)


        'Value Property: TransactionDate
        Dim propValTransactionDate As New CALNENIX.API.Core.DateValuePropertyInfo()
        ' Required date, unlike the optional InvoiceDate.
        With propValTransactionDate
            .Name = "TransactionDate"
            .ColumnName = "txn_date"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Txn Date"
            .Description = "This value property displays the transaction date."
            .IsValueType = True
            .IsRequired = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "datetime"

        End With
        objSchema.Add(propValTransactionDate)


        'Value Property: PostedFlag
        Dim propValPostedFlag As New CALNENIX.API.Core.BooleanValuePropertyInfo()
        ' Its default is True rather than False.
        With propValPostedFlag
            .Name = "PostedFlag"
            .ColumnName = "posted_flag"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Receipt Posted"
            .Description = "This value property allows for the setting of the Posted flag."
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Read
        .TypeRef = "YES_NO"

        End With
        objSchema.Add(propValPostedFlag)


        'Code Property: Transaction Type Code
        Dim propCodeTransactionTypeCode As New CALNENIX.API.Core.CodePropertyInfo()
        ' Code property typed as AppCode, not a plain value; its valid codes are selected by the
        ' two parameters added below.
        With propCodeTransactionTypeCode
            .Name = "TransactionTypeCode"
            .ColumnName = "txn_type_code"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.Code
            .Type = GetType(CALNENIX.API.Core.AppCode)
            .Caption = "Txn Type"
            .Description = "This code property displays theTransaction Type codes."
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.NonKeyProperty
            .IsRequired = True
            .AccessModifier = Enumerations.AccessModifiers.Read
        ' Parameter Type with value TXN_TYPE.
        .Parameters.Add(New CodeParameter("Type", "TXN_TYPE", False))

        ' Parameter Subsystem with value FAR; both parameters are passed with False as the third
        ' argument.
        .Parameters.Add(New CodeParameter("Subsystem", "FAR", False))

        End With
        objSchema.Add(propCodeTransactionTypeCode)


        'List Property: Transaction Detail List
        Dim propListDetailsList As New CALNENIX.API.Core.ListPropertyInfo()
        ' Child list of transaction details; it is not a value column, so it has no ColumnName.
        With propListDetailsList
            .Name = "Details"
            .Type = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
            .PropertyType = Enumerations.PropertyTypeEnum.List
            .Caption = "Details"
            .Description = "This list property displays all transaction details."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
            ' MinOccurs and MaxOccurs are both set to 0.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Links each detail to its parent through ARTransactionNumber on both sides, with the
            ' value propagated on add (ValuePropogationFlags.OnAdd).
            .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ARTransactionNumber", "ARTransactionNumber", True, Enumerations.ValuePropogationFlags.OnAdd))
            ' The relationship is typed as Assembly and, like the value properties, is read-only.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Assembly
            .AccessModifier = Enumerations.AccessModifiers.Read
        End With
        objSchema.Add(propListDetailsList)


        ' The finished schema is added to Schemas only after all properties are in place.
        Me.Schemas.Add(objSchema)

    End Sub
    ''' <summary>
    ''' Shared, so binding code can get the item properties without an instance; the work is handed
    ''' to the item type that the application resolves for the item interface.
    ''' </summary>
    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mInfo As System.Reflection.MethodInfo
        Dim t As Type = Global.App.GetAPITypeForInterface(GetType(API.AccountingInfo.IARTransactionBillShipInfoView))
        ' Looks for a public static method named PropertyDescriptors, including ones inherited
        ' through FlattenHierarchy; GetMethod throws AmbiguousMatchException if more than one
        ' overload matches.
        mInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        ' If the item type has no such method, the fallback is the standard TypeDescriptor
        ' properties of that type.
        If mInfo Is Nothing Then
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoked with no target and no arguments, so the method found must be static and take
            ' no parameters; its Object result is converted implicitly to
            ' PropertyDescriptorCollection.
            Return mInfo.Invoke(Nothing, Nothing)
        End If
    End Function

#End Region

End Class
End Namespace
