' Defines a bindable, serializable list of order detail info view items whose construction,
' filtering and schema handling rest on the inherited BusinessObjectCollection. InitializeClass
' records the list and item interfaces and resolves their concrete types through [Global].App.
' InitializeSchema uses _ListInterface for the schema name, so the class setup must run first; it
' then builds one schema that describes a read-only database view. The four-argument Fill loads
' the filter with the four key columns that the schema declares and then calls the inherited Fill.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap base members with casts to the
' item interface, and the shared PropertyDescriptors reaches the item type's descriptors through
' reflection.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Runtime.CompilerServices
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Utilities
Imports CALNENIX.Enumerations

Namespace OrderInfo

''' <summary>
''' The attributes mark the list for runtime serialization and for data binding, so binding sources
''' can treat it as a list of bindable items; the description text is what a designer or property
''' grid shows for the class.
''' </summary>
<Serializable(),
 ListBindable(True),
 Bindable(True),
 ComponentModel.Description("A collection of Order Detail Info View objects")>
Public Class OrderDetailInfoViewList

    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderDetailInfoViewList

#Region "  Constructors  "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates the list scoped to an organization and an organization unit, the same pair that
    ''' forms the first two key columns of the schema; both values go straight to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal OrgId As System.String, _
                   ByVal OrgUnitId As System.String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list as a named member of a parent business object; InitializeClass only assigns
    ''' a default Name when Name is empty, so a non-empty name already present when it runs is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; the serialization formatter finds it by this exact parameter
    ''' list, so changing the signature would stop restored lists from being rebuilt through the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                   ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "  Class Initialize  "

    '---------------------------------------------------------------------------------------------------------
    ' 
    ' InitializeClass
    ' 
    ' This procedure is called immediately after object creation.  It is where instance variables
    ' may be initialized.
    ' 
    '---------------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

        ' Default Name
        If Name.Length = 0 Then Name = "OrderDetailInfoViewList"

        ' Default Namespace
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo

        ' Default List & Item Interfaces
        Me._ListInterface = GetType(API.OrderInfo.IOrderDetailInfoViewList)
        ' The concrete list type is looked up from the interface rather than named directly, so
        ' whichever type [Global].App maps to IOrderDetailInfoViewList is used; _ListInterface
        ' must be assigned on the line above before this call reads it.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        ' This interface is the type that Item, Add, AddNew, CreateNew and Remove accept or cast
        ' to.
        Me._ItemInterface = GetType(API.OrderInfo.IOrderDetailInfoView)
        ' The item type is resolved the same way; PropertyDescriptors further down repeats this
        ' lookup for the same item interface, so both depend on the same mapping in [Global].App.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region "  BindingList Implementation  "

#Region "  Item Property  "

    ' <summary>
    ' Default list item property returns the item associated with the passed 
    ' in index/subscript.
    ' </summary>
    ' <param name="index">The list position of a specific order detail info view object</param>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDetailInfoView Implements API.OrderInfo.IOrderDetailInfoViewList.Item
        Get
            ' And evaluates both comparisons, which is harmless here; an index outside 0 to Count
            ' minus 1 yields Nothing instead of an exception. For example, with three items,
            ' indexes 0, 1 and 2 return items while -1 or 3 return Nothing, so callers must test
            ' the result.
            If (nIndex >= 0 And nIndex < Me.Items.Count) Then
                ' With Option Strict On the base indexer's result needs an explicit cast, which
                ' throws InvalidCastException if the stored object does not implement
                ' IOrderDetailInfoView.
                Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderDetailInfoView)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "  Fill Method  "

    ''' <summary>
    ''' Loads the list for one order line by its four-part key. The arguments match, in order, the
    ''' schema properties with KeyPosition 1 through 4, so the filter targets the full composite
    ''' key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
                                          ByVal OrganizationUnitId As String, _
                                          ByVal OrderNumber As String, _
                                          ByVal OrderLineNumber As Decimal)

        ' The filter is cleared first so entries left by an earlier Fill or by a caller do not
        ' combine with these four; without the reset, stale conditions could narrow or conflict
        ' with this load.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("OrderNumber", OrderNumber)
        ' The decimal line number is turned into text with CType, which formats by the current
        ' culture; 3D becomes "3", while 1.5D becomes "1.5" or "1,5" depending on the culture in
        ' effect.
        Filter.Add("OrderLineNumber", CType(OrderLineNumber, String))
        ' The inherited parameterless Fill runs only after all four entries are in place, so the
        ' filter it runs with holds exactly these values.
        Fill()

    End Sub

#End Region

#Region "  Add & AddNew Methods  "

    '--------------------------------------------------------------------------------------------------
    ' 
    ' Add
    ' 
    ' This function adds an already instantiated Order Detail Info View object to the collection.
    ' 
    '--------------------------------------------------------------------------------------------------
    Public Function Add(ByVal Item As API.OrderInfo.IOrderDetailInfoView) As Integer Implements API.OrderInfo.IOrderDetailInfoViewList.Add
        ' The item is handed to the base collection, and the index is worked out afterwards from
        ' Count.
        MyBase.Add(Item)
        ' Count - 1 is the last position, which equals the new item's index when the base Add
        ' appends it; for example, adding to an empty list gives Count 1 and returns 0, and adding
        ' to a list of four items returns 4.
        Add = Me.Count - 1
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 
    ' AddNew
    ' 
    ' This function instantiates a new Order Detail Info View object and adds it to the collection.
    ' 
    '---------------------------------------------------------------------------------------------------
    Public Function AddNew() As API.OrderInfo.IOrderDetailInfoView Implements API.OrderInfo.IOrderDetailInfoViewList.AddNew
        ' The base AddNew creates and inserts the item; this wrapper only narrows the result to
        ' the item interface, and the cast throws if the created object does not implement it.
        AddNew = CType(MyBase.AddNew(), API.OrderInfo.IOrderDetailInfoView)
    End Function

#End Region


#Region "  CreateNew Method  "

    '--------------------------------------------------------------------------------------
    ' 
    ' CreateNew
    ' 
    ' This function creates a new Order Detail Info View item and returns 
    ' a reference to it.  Note that the new item is not added to this list.
    ' Use Add, Item.Add, AddNew, or Item.AddNew to add the new object to the list or 
    ' collection.
    ' 
    '--------------------------------------------------------------------------------------
    Public Shadows Function CreateNew() As API.OrderInfo.IOrderDetailInfoView Implements API.OrderInfo.IOrderDetailInfoViewList.CreateNew
        ' BaseCreateNew builds the item; unlike AddNew, nothing here inserts it into the list, so
        ' the caller holds it until it is passed to Add.
        Dim o As IBusinessObject = BaseCreateNew()
        ' The flag is set before the object is returned, so every item from this method is already
        ' marked new when the caller first receives it.
        o.IsNewObjectFlag = True
        ' The same object is returned, cast from IBusinessObject to the item interface; the cast
        ' throws if the created object does not implement IOrderDetailInfoView.
        CreateNew = CType(o, API.OrderInfo.IOrderDetailInfoView)
    End Function

#End Region

#Region "  Remove & Contains Methods  "

    '---------------------------------------------------------------------------------------------------
    ' 
    ' Remove
    ' 
    ' Removes the passed in Order Detail Info View object from the collection.
    ' 
    '--------------------------------------------------------------------------------------------------
    Public Shadows Sub Remove(ByVal Item As API.OrderInfo.IOrderDetailInfoView) Implements API.OrderInfo.IOrderDetailInfoViewList.Remove
        ' Removal is delegated to the base collection; Shadows hides the base Remove only for
        ' calls made through this class type, while calls through a base-class reference still
        ' reach the base member directly.
        MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region "  Schema Initialization  "

    '-------------------------------------------------------------------------------------------------------------------------------------------------
    ' 
    ' InitializeSchema
    ' 
    ' This function creates an ISchema construct that represents this list's schema.
    ' 
    '--------------------------------------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeSchema()

        ' One schema is built here and registered at the end; every property below is added to it
        ' in turn.
        Dim s As Core.ISchema

        Dim OrganizationIdProperty As Core.StringValuePropertyInfo
        Dim OrganizationUnitIdProperty As Core.StringValuePropertyInfo
        Dim OrderNumberProperty As Core.StringValuePropertyInfo
        Dim OrderLineNumberProperty As Core.DecimalValuePropertyInfo

        ' Schema
        s = New Schema()
        ' The schema is named after the full name of the list interface, so InitializeClass must
        ' have assigned _ListInterface before this runs, or reading FullName fails on Nothing.
        s.Name = Me._ListInterface.FullName
        s.ItemCaption = "Order Detail Info View"
        ' The schema maps to a database view rather than a table, and every property added below
        ' is declared ReadOnly.
        s.TableName = "ORD_ORDER_DETAIL_INFO_VW"
        s.DatabaseObjectType = DatabaseObjectTypeEnum.View

        ' OrganizationId Property
        OrganizationIdProperty = New StringValuePropertyInfo()
        ' OrganizationId, OrganizationUnitId, OrderNumber and OrderLineNumber carry KeyPosition 1
        ' to 4 and IsRequired, forming the composite key that the four-argument Fill filters on in
        ' the same order.
        With OrganizationIdProperty
            .Name = "OrganizationId"
            .ColumnName = "org_id"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Id"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = (1)
            ' Organization ids are limited to 8 characters and forced to uppercase, and the
            ' organization unit id below uses the same rules.
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        s.Add(OrganizationIdProperty)

        ' OrganizationUnitId Property
        OrganizationUnitIdProperty = New StringValuePropertyInfo()
        With OrganizationUnitIdProperty
            .Name = "OrganizationUnitId"
            .ColumnName = "org_unit_id"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization Unit Id"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = (2)
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORG"
        End With
        s.Add(OrganizationUnitIdProperty)

        ' OrderNumber Property
        OrderNumberProperty = New StringValuePropertyInfo()
        With OrderNumberProperty
            .Name = "OrderNumber"
            .ColumnName = "order_no"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = (3)
            .MaxLength = 10
            ' Order numbers are left-padded with the zero character up to MaxLength 10, with
            ' PaddingPrefix set to "1"; the invoice number below uses the same padding with an
            ' empty prefix.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = Chr(48) ' zero character
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "ORDER_NO"
        End With
        s.Add(OrderNumberProperty)

        ' OrderLineNumber Property
        OrderLineNumberProperty = New DecimalValuePropertyInfo()
        With OrderLineNumberProperty
            .Name = "OrderLineNumber"
            .ColumnName = "order_line_no"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Line Number"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = (4)
            ' Line numbers are bounded to -999 through 999 here; the four-argument Fill does no
            ' range check of its own on the value it is given.
            .MinValue = -999D
            .MaxValue = 999D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        s.Add(OrderLineNumberProperty)

        ' Batch Property
        Dim BatchProperty As Core.StringValuePropertyInfo
        BatchProperty = New StringValuePropertyInfo()
        With BatchProperty
            .Name = "Batch"
            .ColumnName = "batch"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Batch"
            .Description = "This value property displays the batch."
            .IsValueType = True
            ' Batch has no IsRequired setting, unlike the key columns, and is limited to 10
            ' uppercase characters.
            .MaxLength = 10
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "BATCH_ID"
        End With
        s.Add(BatchProperty)

        ' BaseTotalAmount Property
        Dim BaseTotalAmountProperty As Core.DecimalValuePropertyInfo
        BaseTotalAmountProperty = New DecimalValuePropertyInfo()
        With BaseTotalAmountProperty
            .Name = "BaseTotalAmount"
            .ColumnName = "base_total_amount"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Base Total Amount"
            .Description = "This value property displays the base total amount."
            .IsValueType = True
            .IsRequired = True
            ' Both total amounts default to 0 and allow up to 13 integer digits and 2 decimal
            ' places in either sign, as the bounds of plus or minus 9999999999999.99 show.
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        s.Add(BaseTotalAmountProperty)

        ' BillToLabelName Property Info
        Dim BillToLabelNameProperty As Core.StringValuePropertyInfo
        BillToLabelNameProperty = New StringValuePropertyInfo()
        With BillToLabelNameProperty
            .Name = "BillToLabelName"
            .ColumnName = "bill_to_label_name"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Bill To Label Name"
            .Description = "This value property displays the billl-to label name."
            .IsValueType = True
            ' The label names allow up to 8000 characters, far wider than the other strings here,
            ' and neither is required.
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        s.Add(BillToLabelNameProperty)

        ' ShipToLabelName Property Info
        Dim ShipToLabelNameProperty As Core.StringValuePropertyInfo
        ShipToLabelNameProperty = New StringValuePropertyInfo()
        With ShipToLabelNameProperty
            .Name = "ShipToLabelName"
            .ColumnName = "ship_to_label_name"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ship To Label Name"
            .Description = "This value property displays the ship-to label name."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "varchar"
        End With
        s.Add(ShipToLabelNameProperty)

        ' Description Property
        Dim DescriptionProperty As Core.StringValuePropertyInfo
        DescriptionProperty = New StringValuePropertyInfo()
        With DescriptionProperty
            .Name = "Description"
            .ColumnName = "description"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Description"
            .Description = "This value property displays the description."
            .IsValueType = True
            .IsRequired = True
            ' Description is required and limited to 50 characters.
            .MaxLength = 50
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        s.Add(DescriptionProperty)

        ' OrderDate Property
        Dim OrderDateProperty As Core.DateValuePropertyInfo
        OrderDateProperty = New DateValuePropertyInfo()
        With OrderDateProperty
            .Name = "OrderDate"
            .ColumnName = "order_date"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Date"
            .Description = "This value property displays the order date."
            .IsValueType = True
            ' OrderDate is required, whereas InvoiceDate below sets no IsRequired.
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        s.Add(OrderDateProperty)

        ' PayPriority Property
        Dim PayPriorityProperty As Core.DecimalValuePropertyInfo
        PayPriorityProperty = New DecimalValuePropertyInfo()
        With PayPriorityProperty
            .Name = "PayPriority"
            .ColumnName = "pay_priority"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Pay Priority"
            .Description = "This value property displays the pay priority."
            .IsValueType = True
            .IsRequired = True
            ' Pay priority is a decimal bounded to six digits on either side of zero, -999999
            ' through 999999.
            .MinValue = -999999D
            .MaxValue = 999999D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "numeric"
        End With
        s.Add(PayPriorityProperty)

        ' OrderQuantity Property
        Dim OrderQuantityProperty As Core.LongValuePropertyInfo
        OrderQuantityProperty = New LongValuePropertyInfo()
        With OrderQuantityProperty
            .Name = "OrderQuantity"
            .ColumnName = "order_qty"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Order Quantity"
            .Description = "This value property displays the order quanitity."
            .IsValueType = True
            .IsRequired = True
            ' Order quantity is an Int64 with default 0 and a ten-digit bound of plus or minus
            ' 9999999999, which exceeds the Int32 range and so needs the long type.
            .DefaultValue = 0
            .MinValue = -9999999999L
            .MaxValue = 9999999999L
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "QUANTITY"
        End With
        s.Add(OrderQuantityProperty)

        ' InvoiceNumber Property
        Dim InvoiceNumberProperty As Core.StringValuePropertyInfo
        InvoiceNumberProperty = New StringValuePropertyInfo()
        With InvoiceNumberProperty
            .Name = "InvoiceNumber"
            .ColumnName = "invoice_no"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Invoice Number"
            .Description = "This value property displays the invoice number."
            .IsValueType = True
            .MaxLength = 10
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = Chr(48) ' zero character
            ' The empty prefix here, against "1" for OrderNumber, is the only difference between
            ' their padding settings.
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "INVOICE_NO"
        End With
        s.Add(InvoiceNumberProperty)

        ' InvoiceDate Property
        Dim InvoiceDateProperty As Core.DateValuePropertyInfo
        InvoiceDateProperty = New DateValuePropertyInfo()
        With InvoiceDateProperty
            .Name = "InvoiceDate"
            .ColumnName = "invoice_date"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Invoice Date"
            .Description = "This value property displays the invoice date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "datetime"
        End With
        s.Add(InvoiceDateProperty)

        ' ProductId Property
        Dim ProductIdProperty As Core.LongValuePropertyInfo
        ProductIdProperty = New LongValuePropertyInfo()
        With ProductIdProperty
            .Name = "ProductId"
            .ColumnName = "product_id"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Id"
            .Description = "This value property displays the product ID."
            .IsValueType = True
            .IsRequired = True
            ' Product ids are Int64 values limited to twelve digits in either sign.
            .MinValue = -999999999999L
            .MaxValue = 999999999999L
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "NUMERIC_ID"
        End With
        s.Add(ProductIdProperty)

        ' ParentProduct Property
        Dim ParentProductProperty As Core.StringValuePropertyInfo
        ParentProductProperty = New StringValuePropertyInfo()
        With ParentProductProperty
            .Name = "ParentProduct"
            .ColumnName = "parent_product"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Parent Product"
            .Description = "This value property displays the parent product."
            .IsValueType = True
            .IsRequired = True
            ' ParentProduct and ProductCode share the PRODUCT_CODE type reference and the
            ' 24-character limit, and both are required.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        s.Add(ParentProductProperty)

        ' ProductCode Property
        Dim ProductCodeProperty As Core.StringValuePropertyInfo
        ProductCodeProperty = New StringValuePropertyInfo()
        With ProductCodeProperty
            .Name = "ProductCode"
            .ColumnName = "product_code"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Product Code"
            .Description = "This value property displays the product code."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_CODE"
        End With
        s.Add(ProductCodeProperty)

        ' ActualTotalAmount Property
        Dim ActualTotalAmountProperty As Core.DecimalValuePropertyInfo
        ActualTotalAmountProperty = New DecimalValuePropertyInfo()
        With ActualTotalAmountProperty
            .Name = "ActualTotalAmount"
            .ColumnName = "actual_total_amount"
            .Type = GetType(System.Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Actual Total Amount"
            .Description = "This value property displays the actual total amount."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -9999999999999.99D
            .MaxValue = 9999999999999.99D
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "AMOUNT"
        End With
        s.Add(ActualTotalAmountProperty)

        ' Subsystem Property
        Dim SubsystemProperty As Core.StringValuePropertyInfo
        SubsystemProperty = New StringValuePropertyInfo()
        With SubsystemProperty
            .Name = "Subsystem"
            .ColumnName = "subsystem"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Subsystem"
            .Description = ""
            .IsValueType = True
            ' Subsystem and the customer and short-name properties that follow all use Medium fill
            ' priority and are marked available for advanced search; none of them sets IsRequired.
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUBSYSTEM_CODE"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(SubsystemProperty)

        ' BillMasterCustomerId Property Info
        Dim BillMasterCustomerIdProperty As Core.StringValuePropertyInfo
        BillMasterCustomerIdProperty = New StringValuePropertyInfo()
        With BillMasterCustomerIdProperty
            .Name = "BillMasterCustomerId"
            .ColumnName = "bill_master_customer_id"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Bill-To ID"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            ' The bill-to and ship-to master ids both use PropertySequenceNumber 4; no other
            ' property in this schema sets a sequence number.
            .PropertySequenceNumber = 4
            ' The maximum customer id length is read from the application runtime parameters each
            ' time InitializeSchema runs rather than being fixed here; CInt throws if that
            ' parameter cannot be converted to Integer.
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = Chr(48) ' zero character
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(BillMasterCustomerIdProperty)

        ' BillSubCustomerId Property Info
        Dim BillSubCustomerIdProperty As Core.IntegerValuePropertyInfo
        BillSubCustomerIdProperty = New IntegerValuePropertyInfo()
        With BillSubCustomerIdProperty
            .Name = "BillSubCustomerId"
            .ColumnName = "bill_sub_customer_id"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Bill-To Sub ID"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            ' The sub ids set only a MaxValue of 999 and no MinValue, unlike every other numeric
            ' property in this schema.
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(BillSubCustomerIdProperty)

        ' ShipMasterCustomerId Property Info
        Dim ShipMasterCustomerIdProperty As Core.StringValuePropertyInfo
        ShipMasterCustomerIdProperty = New StringValuePropertyInfo()
        With ShipMasterCustomerIdProperty
            .Name = "ShipMasterCustomerId"
            .ColumnName = "ship_master_customer_id"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ship-To ID"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            .PropertySequenceNumber = 4
            ' Uses the same runtime length as the bill-to id, so both master customer ids share
            ' one configured width.
            .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = Chr(48) ' zero character
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "CUSTOMER_ID"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(ShipMasterCustomerIdProperty)

        ' ShipSubCustomerId Property Info
        Dim ShipSubCustomerIdProperty As Core.IntegerValuePropertyInfo
        ShipSubCustomerIdProperty = New IntegerValuePropertyInfo()
        With ShipSubCustomerIdProperty
            .Name = "ShipSubCustomerId"
            .ColumnName = "ship_sub_customer_id"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Ship-To Sub ID"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "SUB_SEQUENCE"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(ShipSubCustomerIdProperty)

        ' ShortName Property Info
        Dim ShortNameProperty As Core.StringValuePropertyInfo
        ShortNameProperty = New StringValuePropertyInfo()
        With ShortNameProperty
            .Name = "ShortName"
            .ColumnName = "short_name"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Short Name"
            .Description = ""
            .IsValueType = True
            .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
            .MaxLength = 500
            .AccessModifier = AccessModifiers.ReadOnly
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            .IsAvailableforAdvancedSearch = True
        End With
        s.Add(ShortNameProperty)

        ' LineStatusCode Property Info
        Dim LineStatusCodeProperty As Core.CodePropertyInfo
        ' Code properties use CodePropertyInfo with AppCode as their type and the CodeProperty
        ' property type; the Type parameter names the code category, here line_status_code, and
        ' the currency code below follows the same pattern.
        LineStatusCodeProperty = New Core.CodePropertyInfo()
        With LineStatusCodeProperty
            .Name = "LineStatusCode"
            .ColumnName = "line_status_code"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Line Status Code"
            .Description = "This code property displays the Line Status code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "line_status_code", False))
        End With
        s.Add(LineStatusCodeProperty)

        ' CurrencyCode Property Info
        Dim CurrencyCodeProperty As Core.CodePropertyInfo
        CurrencyCodeProperty = New Core.CodePropertyInfo()
        With CurrencyCodeProperty
            .Name = "CurrencyCode"
            .ColumnName = "currency_code"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeProperty
            .Type = GetType(AppCode)
            .Caption = "Currency Code"
            .Description = "This code property displays the Currency code."
            .IsRequired = True
            .AccessModifier = AccessModifiers.ReadOnly
            .Parameters.Add(New CodeParameter("Type", "currency_code", False))
        End With
        s.Add(CurrencyCodeProperty)

        ' OrderARTransactions List Property
        Dim OrderARTransactionsProperty As Core.ListPropertyInfo
        ' OrderARTransactions is a one-to-many child list of AR transactions rather than a column,
        ' so it has no ColumnName; its link to the child list is described by the relationship
        ' pairs below.
        OrderARTransactionsProperty = New ListPropertyInfo()
        With OrderARTransactionsProperty
            .Name = "OrderARTransactions"
            .Type = GetType(API.AccountingInfo.IARTransactions)
            .PropertyType = PropertyTypeEnum.ObjectList
            .Caption = "Order AR Transactions"
            .Description = "This list property displays the order AR transactions."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactions)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each pair joins a property of this item to the same-named property of the child with
            ' parent-to-child value propagation; only OrderNumber and OrderLineNumber are paired,
            ' not the organization keys.
            .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.ParentToChild))
            .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.ReadOnly
        End With
        s.Add(OrderARTransactionsProperty)

        ' The schema is added to Schemas only after all of its properties have been configured and
        ' added.
        Me.Schemas.Add(s)

    End Sub


    ''' <summary>
    ''' Shared, so it can be called without a list instance, and Shadows, so it hides a same-named
    ''' base member for calls made through this class; it returns the descriptors of the item type,
    ''' not those of the list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Holds the item type's public static PropertyDescriptors method when reflection finds
        ' one; the interface lookup below must return a type, or GetMethod fails on Nothing.
        Dim m As System.Reflection.MethodInfo

        '' Get the API type associated with the item interface
        Dim APIType As System.Type = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailInfoView))
        '' Get the shared PropertyDescriptors method of this type
        m = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
        ' FlattenHierarchy with Public and Static lets GetMethod also find a shared
        ' PropertyDescriptors declared on a base class of the item type. When none exists, the
        ' standard TypeDescriptor properties of the item type are returned instead. A method that
        ' is found is invoked with no target and no arguments, so it must be shared and
        ' parameterless, and its result is cast to PropertyDescriptorCollection.
        If m Is Nothing Then
            '' Type has no PropertyDescriptors method
            Return ComponentModel.TypeDescriptor.GetProperties(APIType)
        End If
        '' Invoke the method
        PropertyDescriptors = CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End Function

#End Region

End Class

End Namespace
