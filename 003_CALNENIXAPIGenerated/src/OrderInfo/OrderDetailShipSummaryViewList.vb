' Exposes a typed, bindable list of order detail ship summary view items on top of
' BusinessObjectCollection, whose rows come from the ORD_DETAIL_SHIP_SUMMARY_VW database view.
' InitializeClass records the list and item interfaces and resolves their concrete types at
' runtime through App.GetAPITypeForInterface. InitializeSchema then describes every item property:
' its column, .NET type, limits, key position, padding and casing. It also describes one related
' transaction list, and registers the finished schema with the base. Callers normally use the
' three-argument Fill, which rebuilds the shared Filter from an order number and organization keys
' and then runs the base Fill. The typed Add, AddNew, CreateNew and Remove members only cast to
' and from IBusinessObject around the base collection.
Option Strict On

Imports System
Imports System.Collections.Generic
Imports System.Reflection
Imports CALNENIX.API.Core

Namespace OrderInfo
''' <summary>
''' A collection of Order Detail Ship Summary View objects
''' </summary>
<Global.System.Serializable(), _
System.ComponentModel.Description("A collection of Order Detail Ship Summary View objects"), _
System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
 Public Class OrderDetailShipSummaryViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderDetailShipSummaryViewList


#Region "    Constructor   "

  ''' <summary>
  ''' This constructor accepts an OrganizationId and OrganizationUnitId and stores them internally.
  ''' </summary>
  ''' <param name="OrgId">Organization ID.</param>
  ''' <param name="OrgUnitId">Organization Unit ID.</param>
  Public Sub New(ByVal OrgId As String, _
                 ByVal OrgUnitId As String)

    ' Hands both organization identifiers to the base constructor; this class keeps no copy of its
    ' own.
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Parameterless form, which leaves naming and organization context to the base collection.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Builds a list that is named and attached to a parent business object; a name given here is
  ''' kept, because InitializeClass only replaces an empty Name.
  ''' </summary>
  Public Sub New(ByVal Name As String, _
                 ByVal ParentObject As IBusinessObject)

    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that passes SerializationInfo and StreamingContext straight to the
  ''' base; this class declares no fields, so there is nothing extra to restore here.
  ''' </summary>
  Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, _
                 ByVal context As Global.System.Runtime.Serialization.StreamingContext)

    MyBase.New(info, context)
  End Sub

#End Region

#Region "    Class Configuration Settings   "

  ''' <summary>
  ''' Configures identity and types before the list is used; InitializeSchema reads
  ''' _ListInterface.FullName, so these assignments must already be in place when the schema is
  ''' built.
  ''' </summary>
  Protected Overrides Sub InitializeClass()

    ' Only an empty Name falls back to the class name, so a caller-supplied name survives
    ' initialization.
    If Name.Length = 0 Then
      Name = "OrderDetailShipSummaryViewList"
    End If

    ' Tags the collection with the OrderInfo namespace value from the framework enumeration.
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
    _ListInterface = GetType(API.OrderInfo.IOrderDetailShipSummaryViewList)
    ' The concrete list type is looked up from the interface at runtime, so whatever class App has
    ' registered for the interface is the one used, not a fixed class.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(API.OrderInfo.IOrderDetailShipSummaryView)
    ' Same lookup for items; objects created through CreateNew or AddNew are cast back to
    ' IOrderDetailShipSummaryView, so the registered item type must implement it.
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#Region " Obsolete Property "

  ''' <summary>
  ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing; with three
  ''' items, indexes 0 to 2 return items while -1 or 3 return Nothing.
  ''' </summary>
  Public ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDetailShipSummaryView

    Get

      If nIndex >= 0 And nIndex < Items.Count Then
        ' The base item is cast to the item interface, so an element of another type would raise
        ' InvalidCastException here.
        Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderDetailShipSummaryView)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region "  Fill Method "

  ''' <summary>
  ''' Loads the rows for one order within one organization and organization unit. Filter.Reset runs
  ''' first so criteria from an earlier Fill do not pile up with the new ones.
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, _
                                      ByVal OrganizationUnitId As String, _
                                      ByVal OrderNumber As String)
    '  Put detailed the individual search criteria here:
    Filter.Reset()
    ' Filter keys use the schema property names (OrderNumber, OrganizationId, OrganizationUnitId),
    ' not the column names, matching the names defined in InitializeSchema.
    Filter.Add("OrderNumber", OrderNumber)
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)

    ' The parameterless base Fill does the actual load using the criteria just placed in Filter.
    Fill()
  End Sub

#End Region

#Region "    Method Overrides   "

  ''' <summary>
  ''' Adds an existing item and returns Count - 1, computed after the add; that equals the item's
  ''' position when the base appends at the end, so adding to a list of 4 returns 4.
  ''' </summary>
  Public Function Add(ByVal Item As API.OrderInfo.IOrderDetailShipSummaryView) As Integer

    MyBase.Add(DirectCast(Item, IBusinessObject))
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' Casting Me to BindingList(Of IBusinessObject) calls the binding list's own AddNew, which
  ''' creates the new item and appends it, rather than calling back into this method; the result is
  ''' then cast to the item interface.
  ''' </summary>
  Public Function AddNew() As API.OrderInfo.IOrderDetailShipSummaryView Implements API.OrderInfo.IOrderDetailShipSummaryViewList.AddNew

    Return DirectCast(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), API.OrderInfo.IOrderDetailShipSummaryView)
  End Function

  ''' <summary>
  ''' Gets a fresh object from BaseCreateNew and sets IsNewObjectFlag before returning it typed.
  ''' DirectCast raises InvalidCastException if the created object does not implement
  ''' IOrderDetailShipSummaryView.
  ''' </summary>
  Public Function CreateNew() As API.OrderInfo.IOrderDetailShipSummaryView Implements API.OrderInfo.IOrderDetailShipSummaryViewList.CreateNew

    Dim BusObj As IBusinessObject
    BusObj = MyBase.BaseCreateNew()
    ' The flag is set here, on the object BaseCreateNew returned, before any caller sees it.
    BusObj.IsNewObjectFlag = True
    Return DirectCast(BusObj, API.OrderInfo.IOrderDetailShipSummaryView)
  End Function

  Public Sub Remove(ByVal Item As API.OrderInfo.IOrderDetailShipSummaryView)

    ' Removal works by the IBusinessObject reference, so only that exact instance is taken out of
    ' the list.
    MyBase.Remove(DirectCast(Item, IBusinessObject))
  End Sub

#End Region

#Region "    Schema Initialization   "

  ''' <summary>
  ''' Builds one schema describing each item's properties, names it after the list interface's full
  ''' name, and registers it through Schemas.Add. Every property follows the same pattern: create a
  ''' typed property info, set name, column, type, limits and access, then add it.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    Dim Schema As ISchema
    Schema = New Schema
    Schema.Name = _ListInterface.FullName

    Schema.ItemCaption = "Order Detail Ship Summary View"
    Schema.TableName = "ORD_DETAIL_SHIP_SUMMARY_VW"
    ' Marks the source as a database view rather than a table.
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
    ' Implementation   
    Dim OrderNumberPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With OrderNumberPI
      .Name = "OrderNumber"
      .ColumnName = "order_no"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Order Number"
      .Description = "This value property displays the order number."
      .IsValueType = True
      .IsRequired = True
      ' The composite key order is OrganizationId (1), OrganizationUnitId (2), then OrderNumber
      ' (3).
      .KeyPosition = 3
      .MaxLength = 10
      ' Order numbers are limited to 10 characters and padded on the left with '0', with
      ' PaddingPrefix set to "1" for this property.
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
      .PaddingCharacter = "0"c
      .PaddingPrefix = "1"
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "ORDER_NO"
    End With
    Schema.Add(OrderNumberPI)

    ' Implementation   
    Dim OrderLineNumberPI As New DecimalValuePropertyInfo()
    ' End of Implementationion

    With OrderLineNumberPI
      .Name = "OrderLineNumber"
      .ColumnName = "order_line_no"
      .Type = GetType(System.Decimal)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Line"
      .Description = "This value property displays the order line number."
      .IsValueType = True
      .IsRequired = True
      ' Line numbers are limited to -999 through 999 even though the .NET type is Decimal.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "numeric"
    End With
    Schema.Add(OrderLineNumberPI)

    ' Implementation   
    Dim ProductDescriptionPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With ProductDescriptionPI
      .Name = "ProductDescription"
      .ColumnName = "product_description"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Product Description"
      .Description = "This value property displays the product short name."
      .IsValueType = True
      ' Description text may be up to 8000 characters and is not required.
      .MaxLength = 8000
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "varchar"
    End With
    Schema.Add(ProductDescriptionPI)

    ' Implementation   
    Dim OrderQuantityPI As New LongValuePropertyInfo()
    ' End of Implementationion

    With OrderQuantityPI
      .Name = "OrderQuantity"
      .ColumnName = "order_qty"
      .Type = GetType(System.Int64)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Order Quantity"
      .Description = "This value property displays the order quanitity."
      .IsValueType = True
      .IsRequired = True
      ' Quantity defaults to 0 and is required. Bounds of ten nines lie beyond the Int32 range, so
      ' they fit only the Int64 type declared for this property.
      .DefaultValue = 0
      .MinValue = -9999999999
      .MaxValue = 9999999999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "QUANTITY"
    End With
    Schema.Add(OrderQuantityPI)

    ' Implementation   
    Dim DueDatePI As New DateValuePropertyInfo()
    ' End of Implementationion

    With DueDatePI
      .Name = "DueDate"
      .ColumnName = "due_date"
      .Type = GetType(System.DateTime)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Due Date"
      .Description = "This value property displays the due date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    Schema.Add(DueDatePI)

    ' Implementation   
    Dim InvoiceNumberPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With InvoiceNumberPI
      .Name = "InvoiceNumber"
      .ColumnName = "invoice_no"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Invoice Number"
      .Description = "This value property displays the invoice number."
      .IsValueType = True
      .MaxLength = 10
      ' Invoice numbers share order numbers' 10-character, left '0' padding, with a different
      ' PaddingPrefix value and no IsRequired setting.
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "INVOICE_NO"
    End With
    Schema.Add(InvoiceNumberPI)

    ' Implementation   
    Dim InvoiceDatePI As New DateValuePropertyInfo()
    ' End of Implementationion

    With InvoiceDatePI
      .Name = "InvoiceDate"
      .ColumnName = "invoice_date"
      .Type = GetType(System.DateTime)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Invoice Date"
      .Description = "This value property displays the invoice date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    Schema.Add(InvoiceDatePI)

    ' Implementation   
    Dim FulfillDatePI As New DateValuePropertyInfo()
    ' End of Implementationion

    With FulfillDatePI
      .Name = "FulfillDate"
      .ColumnName = "fulfill_date"
      .Type = GetType(System.DateTime)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Fulfill Date"
      .Description = "This value property displays the fulfill date."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    Schema.Add(FulfillDatePI)

    ' Implementation   
    Dim BatchPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With BatchPI
      .Name = "Batch"
      .ColumnName = "batch"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Batch"
      .Description = "This value property displays the batch."
      .IsValueType = True
      .MaxLength = 10
      ' Batch values are capped at 10 characters and set to be stored in uppercase.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "BATCH_ID"
    End With
    Schema.Add(BatchPI)

    ' Implementation   
    Dim PackageProductIdPI As New LongValuePropertyInfo()
    ' End of Implementationion

    With PackageProductIdPI
      .Name = "PackageProductId"
      .ColumnName = "package_product_id"
      .Type = GetType(System.Int64)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Package Product Id"
      .Description = "This value property displays the package product ID."
      .IsValueType = True
      ' Package product IDs are bounded to twelve digits either side of zero.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "NUMERIC_ID"
    End With
    Schema.Add(PackageProductIdPI)

    ' Implementation   
    Dim ShipMasterCustomerIdPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With ShipMasterCustomerIdPI
      .Name = "ShipMasterCustomerId"
      .ColumnName = "ship_master_customer_id"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Ship Master Customer Id"
      .Description = "This value property displays the ship-to customer ID."
      .IsValueType = True
      .IsRequired = True
      ' The maximum length is read from the application's runtime parameters when the schema is
      ' built, so it follows configuration rather than a fixed number.
      .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      ' The ship-to customer ID is required, uppercased, and left-padded with '0' up to that
      ' configured length.
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftPadding
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "CUSTOMER_ID"
    End With
    Schema.Add(ShipMasterCustomerIdPI)

    ' Implementation   
    Dim ShipSubCustomerIdPI As New IntegerValuePropertyInfo()
    ' End of Implementationion

    With ShipSubCustomerIdPI
      .Name = "ShipSubCustomerId"
      .ColumnName = "ship_sub_customer_id"
      .Type = GetType(System.Int32)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Ship Sub Customer Id"
      .Description = "This value property displays the ship-to subcustomer ID."
      .IsValueType = True
      .IsRequired = True
      ' Sub-customer IDs are Int32 values limited to -999 through 999.
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "SUB_SEQUENCE"
    End With
    Schema.Add(ShipSubCustomerIdPI)

    ' Implementation   
    Dim ShipLabelNamePI As New StringValuePropertyInfo()
    ' End of Implementationion

    With ShipLabelNamePI
      .Name = "ShipLabelName"
      .ColumnName = "ship_label_name"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Ship-to"
      .Description = "This value property displays the ship-to label name."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 8000
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "varchar"
    End With
    Schema.Add(ShipLabelNamePI)

    ' Implementation   
    Dim BaseBalanceAmountPI As New DecimalValuePropertyInfo()
    ' End of Implementationion

    With BaseBalanceAmountPI
      .Name = "BaseBalanceAmount"
      .ColumnName = "base_balance_amount"
      .Type = GetType(System.Decimal)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Balance"
      .Description = "This value property displays the base balance amount."
      .IsValueType = True
      ' Amount bounds allow thirteen integer digits and two decimal places, from -9999999999999.99
      ' to 9999999999999.99; the same range is used by every amount property below.
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "numeric"
    End With
    Schema.Add(BaseBalanceAmountPI)

    ' Implementation   
    Dim BaseBilledAmountPI As New DecimalValuePropertyInfo()
    ' End of Implementationion

    With BaseBilledAmountPI
      .Name = "BaseBilledAmount"
      .ColumnName = "base_billed_amount"
      .Type = GetType(System.Decimal)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Billed"
      .Description = "This value property displays the base billed amount."
      .IsValueType = True
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "numeric"
    End With
    Schema.Add(BaseBilledAmountPI)

    ' Implementation   
    Dim AddedOnPI As New DateValuePropertyInfo()
    ' End of Implementationion

    With AddedOnPI
      .Name = "AddedOn"
      .ColumnName = "adddate"
      .Type = GetType(System.DateTime)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added On"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .IsRequired = True
      ' The default is computed once, at schema build time, and keeps only the date part; a server
      ' time of 14:30 yields midnight of that same day.
      .DefaultValue = App.ServerDateTime.Date
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    Schema.Add(AddedOnPI)

    ' Implementation   
    Dim AddedByPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With AddedByPI
      .Name = "AddedBy"
      .ColumnName = "addoper"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who created the record."
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      ' User IDs for the creator are required, capped at 20 characters and uppercased. The
      ' matching ChangedBy property below has the same limits but is not required.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "USER_ID"
    End With
    Schema.Add(AddedByPI)

    ' Implementation   
    Dim ChangedOnPI As New DateValuePropertyInfo()
    ' End of Implementationion

    With ChangedOnPI
      .Name = "ChangedOn"
      .ColumnName = "moddate"
      .Type = GetType(System.DateTime)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "datetime"
    End With
    Schema.Add(ChangedOnPI)

    ' Implementation   
    Dim ChangedByPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With ChangedByPI
      .Name = "ChangedBy"
      .ColumnName = "modoper"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "USER_ID"
    End With
    Schema.Add(ChangedByPI)

    ' Implementation   
    Dim OrganizationIdPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With OrganizationIdPI
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "OrganizationId"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      ' Organization ID is part of the key and is marked read-only on update, so it cannot change
      ' once a record exists; the unit ID below is handled the same way.
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 1
      .MaxLength = 8
      ' Organization ID is capped at 8 characters and uppercased, while OrganizationUnitId below
      ' has no capitalization rule.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "ORG"
    End With
    Schema.Add(OrganizationIdPI)

    ' Implementation   
    Dim OrganizationUnitIdPI As New StringValuePropertyInfo()
    ' End of Implementationion

    With OrganizationUnitIdPI
      .Name = "OrganizationUnitId"
      .ColumnName = ""
      .Type = GetType(System.String)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "OrganizationId Unit"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition = 2
      .MaxLength = 8
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "ORG_UNIT_ID"
    End With
    Schema.Add(OrganizationUnitIdPI)

    ' Implementation   
    Dim ActualBilledAmountPI As New DecimalValuePropertyInfo()
    ' End of Implementationion

    With ActualBilledAmountPI
      .Name = "ActualBilledAmount"
      .ColumnName = "actual_billed_amount"
      .Type = GetType(System.Decimal)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Inv. Billed"
      .Description = "This value property displays the actual billed amount."
      .IsValueType = True
      ' ActualBilledAmount, ActualBalanceAmount and CurrencyCode are the properties here marked
      ' AlwaysFillFirst for database loading.
      .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AlwaysFillFirst
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "numeric"
    End With
    Schema.Add(ActualBilledAmountPI)

    ' Implementation   
    Dim ActualBalanceAmountPI As New DecimalValuePropertyInfo()
    ' End of Implementationion

    With ActualBalanceAmountPI
      .Name = "ActualBalanceAmount"
      .ColumnName = "actual_balance_amount"
      .Type = GetType(System.Decimal)


      .PropertyType = Enumerations.PropertyTypeEnum.Value
      ' This caption repeats BaseBalanceAmount's "Balance", so the two can only be told apart by
      ' property name.
      .Caption = "Balance"
      .Description = "This value property displays the actual balance amount."
      .IsValueType = True
      .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AlwaysFillFirst
      .MinValue = -9999999999999.99D
      .MaxValue = 9999999999999.99D
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .TypeRef = "numeric"
    End With
    Schema.Add(ActualBalanceAmountPI)

    ' Implementation   
    Dim LineStatusCodePI As New CodePropertyInfo()
    ' End of Implementationion

    With LineStatusCodePI
      .Name = "LineStatusCode"
      .ColumnName = "line_status_code"
      .IsValueType = True
      ' Code properties use PropertyTypeEnum.Code with AppCode as their type, unlike the value
      ' properties above.
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Line Status Code"
      .Description = "This code property displays the Line Status code."
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      ' The "Type" parameter carries the code type name for this property, which here matches the
      ' column name; the two code properties below follow the same pattern.
      .Parameters.Add(New CodeParameter("Type", "line_status_code", False))
    End With
    Schema.Add(LineStatusCodePI)

    ' Implementation   
    Dim FulfillStatusCodePI As New CodePropertyInfo()
    ' End of Implementationion

    With FulfillStatusCodePI
      .Name = "FulfillStatusCode"
      .ColumnName = "fulfill_status_code"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Fulfill Status Code"
      .Description = "This code property displays the  Fulfill Status code."
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .Parameters.Add(New CodeParameter("Type", "fulfill_status_code", False))
    End With
    Schema.Add(FulfillStatusCodePI)

    ' Implementation   
    Dim CurrencyCodePI As New CodePropertyInfo()
    ' End of Implementationion

    With CurrencyCodePI
      .Name = "CurrencyCode"
      .ColumnName = "currency_code"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Currency"
      .Description = "This code property displays the Currency code."
      .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.AlwaysFillFirst
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.Friend
      .Parameters.Add(New CodeParameter("Type", "currency_code", False))
    End With
    Schema.Add(CurrencyCodePI)

    ' Implementation   
    Dim OrderTransactionsPI As New ListPropertyInfo()
    ' End of Implementationion

    With OrderTransactionsPI
      ' Describes a child list of accounting transactions instead of a column, so no ColumnName is
      ' set and IsValueType is False.
      .Name = "OrderTransactions"
      .Type = GetType(API.AccountingInfo.IARTransactions)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .Caption = "Order Transactions"
      .Description = "This list property displays the order transactions."
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactions)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Transactions are related one-to-many by matching both OrderNumber and OrderLineNumber, so
      ' each summary line links to the transactions for its own order line, not the whole order.
      .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.Default))
      .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.Default))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
      .AccessModifier = Enumerations.AccessModifiers.Friend
    End With
    Schema.Add(OrderTransactionsPI)

    ' The finished schema is registered only after all properties have been added to it.
    Schemas.Add(Schema)
  End Sub

#End Region

#Region "    Shared Property Descriptors   "

  ''' <summary>
  ''' Returns property descriptors for the item type without needing an instance. It looks for a
  ''' public static PropertyDescriptors method on the resolved item type, including inherited
  ''' statics through FlattenHierarchy.
  ''' </summary>
  Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    Dim ModelType As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailShipSummaryView))
    ' If that type exposes more than one public static overload named PropertyDescriptors,
    ' GetMethod raises AmbiguousMatchException.
    Dim mi As MethodInfo = ModelType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then
      ' Without such a method, the standard TypeDescriptor properties of the resolved item type
      ' are returned.
      Return System.ComponentModel.TypeDescriptor.GetProperties(ModelType)
    End If
    ' The static method is invoked with no target and no arguments, and its result must be a
    ' PropertyDescriptorCollection, or DirectCast throws.
    Return DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

#End Region

End Class
End Namespace
