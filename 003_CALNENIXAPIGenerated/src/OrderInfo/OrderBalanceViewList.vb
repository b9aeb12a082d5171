' Declares a bindable, serializable collection of order balance view items and the schema that
' maps each item property to a column of the ORDER_BALANCE_VW database view. InitializeClass must
' run before InitializeSchema: it records the list and item interfaces and resolves their concrete
' types through App.GetAPITypeForInterface, and the schema takes its name from the list interface.
' The typed members (Item, Add, AddNew, CreateNew, Remove) cast to IOrderBalanceView and pass
' their work to the inherited collection. The Fill overload loads one order line for one ship-to
' customer by putting the six key properties of the schema into the shared Filter before the base
' load runs. The shared PropertyDescriptors function gives data-binding callers the item's
' property descriptors without needing an instance.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports System.ComponentModel

Namespace OrderInfo

  ''' <summary>
  ''' Serializable needs the serialization constructor below, and ListBindable/Bindable let
  ''' designers and binding sources treat the collection as a bindable list of IOrderBalanceView
  ''' items.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of Order Balance View objects")>
  Public Class OrderBalanceViewList
    Inherits BusinessObjectCollection
    Implements API.OrderInfo.IOrderBalanceViewList

    ''' <summary>
    ''' Builds an empty list with no organization or parent context; all setup beyond that happens
    ''' in the base constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the list for a given organization and organization unit, the same pair that holds key
    ''' positions 1 and 2 in the schema.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the list as a named child of ParentObject; a name passed here is one InitializeClass
    ''' leaves alone.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute; it passes the stored info and
    ''' context to the base so the base can rebuild its state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the class-level metadata the rest of this class relies on; InitializeSchema reads
    ''' _ListInterface, so this has to run first or building the schema fails on a null interface.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty Name is replaced with the default, so a non-empty name assigned earlier is
      ' kept.
      If Me.Name.Length = 0 Then
        Me.Name = "OrderBalanceViewList"
      End If

      Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
      Me._ListInterface = GetType(API.OrderInfo.IOrderBalanceViewList)
      ' The concrete list type is looked up from the interface at run time and not written here,
      ' so the class that implements IOrderBalanceViewList is whatever App maps that interface to.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(API.OrderInfo.IOrderBalanceView)
      ' The item type is resolved the same way; items built by AddNew or CreateNew and the type
      ' used by PropertyDescriptors both come from this interface mapping.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Typed default indexer; an index outside 0 to Count - 1 returns Nothing and does not throw.
    ''' With 3 items, indexes 0, 1 and 2 return items, while -1 and 3 both return Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderBalanceView Implements API.OrderInfo.IOrderBalanceViewList.Item
      Get
        ' Both bounds are checked with And, so each comparison runs; the cast after it assumes
        ' every stored item implements IOrderBalanceView.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(Me.Items.Item(nIndex), API.OrderInfo.IOrderBalanceView)
        Else
          Return Nothing
        End If
      End Get

    End Property

    ''' <summary>
    ''' Loads the rows for a single order line and ship-to customer; the six arguments match key
    ''' positions 1 to 6 in the schema exactly, so the filter covers the whole key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, OrderNumber As String, OrderLineNumber As Integer, ShipMasterCustomerId As String, ShipSubCustomerId As Integer)
      ' Clearing first keeps criteria from an earlier Fill or from caller-set filters from
      ' narrowing this load; without it two calls with different orders would combine their
      ' criteria.
      Me.Filter.Reset()
      ' Filter entries use the schema property Names, such as OrderNumber, not the column names
      ' such as ORDER_NO; renaming a schema property means updating these strings too.
      Me.Filter.Add("OrderNumber", OrderNumber)
      Me.Filter.Add("OrderLineNumber", OrderLineNumber)
      Me.Filter.Add("OrganizationId", OrganizationId)
      Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Me.Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
      Me.Filter.Add("ShipSubCustomerId", ShipSubCustomerId)
      ' Calls the parameterless Fill from the base, which runs with the filter built above.
      Me.Fill()

    End Sub

    ''' <summary>
    ''' Adds the item through the base and returns Count - 1, the index of the last slot; adding to
    ''' a list that held 2 items returns 2, which is the new item's index when the base appends at
    ''' the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceView) As Integer Implements API.OrderInfo.IOrderBalanceViewList.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Gets a new item from the base AddNew and casts it with DirectCast, so an object that does
    ''' not implement IOrderBalanceView raises an InvalidCastException and not a null result.
    ''' </summary>
    Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderBalanceView Implements API.OrderInfo.IOrderBalanceViewList.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderBalanceView)
    End Function

    ''' <summary>
    ''' Makes an item from BaseCreateNew rather than MyBase.AddNew, then marks it as new before
    ''' giving it back.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderBalanceView Implements API.OrderInfo.IOrderBalanceViewList.CreateNew
      Dim o = Me.BaseCreateNew()
      ' The new-object flag is set here explicitly, so callers get an item that reports itself as
      ' new whatever state BaseCreateNew left it in.
      o.IsNewObjectFlag = True
      Return o
    End Function

    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove.
    ''' </summary>
    Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderBalanceView) Implements API.OrderInfo.IOrderBalanceViewList.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes every property of an item: its view column, .NET type, caption, required flag, key
    ''' position, ranges and formatting rules. The finished schema is registered once, at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim mySchema As ISchema = New Core.Schema
      ' The schema name is the full name of the list interface, so it depends on InitializeClass
      ' having set _ListInterface.
      mySchema.Name = Me._ListInterface.FullName
      mySchema.ItemCaption = "Order Balance View"
      mySchema.TableName = "ORDER_BALANCE_VW"
      ' The source is marked as a database view rather than a table, matching the ORDER_BALANCE_VW
      ' name.
      mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      ' OrderNumber is key position 3, after organization and unit. It is padded on the left with
      ' "0" up to MaxLength 10 and carries the padding prefix "1"; the actual padding is applied
      ' by whatever consumes these settings.
      Dim p1 As New StringValuePropertyInfo
      With p1
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        ' Key positions are set explicitly and do not follow the order of the Add calls:
        ' OrganizationId and OrganizationUnitId added later still take positions 1 and 2.
        .KeyPosition = 3
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ORDER_NO"
      End With
      mySchema.Add(p1)

      ' The order line number is key position 4 and is limited to -999 through 999, a three-digit
      ' range either side of zero.
      Dim p2 As New IntegerValuePropertyInfo
      With p2
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Line Number"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 4
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "numeric"
      End With
      mySchema.Add(p2)

      ' ProductId is a Long because its limit of 999,999,999,999 (twelve digits) is far beyond the
      ' Integer maximum of 2,147,483,647; it is required but is not part of the key.
      Dim p3 As New LongValuePropertyInfo
      With p3
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Product Id"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "NUMERIC_ID"
      End With
      mySchema.Add(p3)

      ' Organization ID is key position 1, at most 8 characters, and set to upper case; Fill and
      ' the OrgId constructor both supply it.
      Dim p26 As New StringValuePropertyInfo
      With p26
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Id"
        .Description = "This value property displays the orgainization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ORG"
      End With
      mySchema.Add(p26)

      ' Organization unit ID is key position 2 and follows the same 8-character upper-case rule
      ' and ORG TypeRef as the organization ID.
      Dim p27 As New StringValuePropertyInfo
      With p27
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ORG"
      End With
      mySchema.Add(p27)

      ' ParentProduct and ProductCode below share the PRODUCT_CODE TypeRef and the 24-character
      ' limit, and both are required.
      Dim p4 As New StringValuePropertyInfo
      With p4
        .Name = "ParentProduct"
        .ColumnName = "PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "PRODUCT_CODE"
      End With
      mySchema.Add(p4)

      Dim p5 As New StringValuePropertyInfo
      With p5
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Product Code"
        .Description = "This value property displays the product code."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 24
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "PRODUCT_CODE"
      End With
      mySchema.Add(p5)

      ' Subsystem is a required upper-case code of at most 4 characters; the LineStatusCode and
      ' FulfillStatusCode properties further down pass the name "Subsystem" in their code
      ' parameters.
      Dim p6 As New StringValuePropertyInfo
      With p6
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 4
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      mySchema.Add(p6)

      ' InvoiceNumber uses the same left zero padding and 10-character limit as OrderNumber but an
      ' empty padding prefix, and it is optional.
      Dim p7 As New StringValuePropertyInfo
      With p7
        .Name = "InvoiceNumber"
        .ColumnName = "INVOICE_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Invoice Number"
        .Description = "This value property displays the invoice number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "INVOICE_NO"
      End With
      mySchema.Add(p7)

      ' InvoiceDate and DueDate set no IsRequired, unlike ExchangeRateDate further down, so a row
      ' may leave them unset.
      Dim p8 As New DateValuePropertyInfo
      With p8
        .Name = "InvoiceDate"
        .ColumnName = "INVOICE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Invoice Date"
        .Description = "This value property displays the invoice date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "datetime"
      End With
      mySchema.Add(p8)

      Dim p9 As New DateValuePropertyInfo
      With p9
        .Name = "DueDate"
        .ColumnName = "DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Due Date"
        .Description = "This value property displays the due date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "datetime"
      End With
      mySchema.Add(p9)

      ' Integer count limited to -99,999 through 99,999; the column name here is mixed case,
      ' No_Of_Days, and is kept exactly as written.
      Dim p10 As New IntegerValuePropertyInfo
      With p10
        .Name = "NoOfDays"
        .ColumnName = "No_Of_Days"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "No Of Days"
        .Description = "This value property displays the number of days."
        .IsValueType = True
        .MinValue = -99999
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "int"
      End With
      mySchema.Add(p10)

      ' PayPriority is a required Decimal limited to -999,999 through 999,999.
      Dim p11 As New DecimalValuePropertyInfo
      With p11
        .Name = "PayPriority"
        .ColumnName = "PAY_PRIORITY"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Pay Priority"
        .Description = "This value property displays the pay priority."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999
        .MaxValue = 999999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "numeric"
      End With
      mySchema.Add(p11)

      ' OrderQuantity is a Long with a ten-digit limit, 9,999,999,999, which is too large for
      ' Integer; it defaults to 0 when no value is supplied.
      Dim p12 As New LongValuePropertyInfo
      With p12
        .Name = "OrderQuantity"
        .ColumnName = "ORDER_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Quantity"
        .Description = "This value property displays the order quantity."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -9999999999
        .MaxValue = 9999999999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "QUANTITY"
      End With
      mySchema.Add(p12)

      ' Required short text limited to 100 characters under the COMMENTS_SHORT TypeRef.
      Dim p13 As New StringValuePropertyInfo
      With p13
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "COMMENTS_SHORT"
      End With
      mySchema.Add(p13)

      ' The bill-to customer ID is upper case and padded on the left with zeros, with an empty
      ' prefix.
      Dim p14 As New StringValuePropertyInfo
      With p14
        .Name = "BillMasterCustomerId"
        .ColumnName = "BILL_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Master Customer Id"
        .Description = "This value property displays the bill-to customer ID."
        .IsValueType = True
        .IsRequired = True
        ' MaxLength comes from the run-time CustomerIDLength parameter when the schema is built,
        ' so the limit follows the installation's configured customer ID length and is not fixed
        ' here.
        .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "CUSTOMER_ID"
      End With
      mySchema.Add(p14)

      ' The bill-to sub customer is a required integer from -999 through 999, the same range and
      ' SUB_SEQUENCE TypeRef as the ship-to sub customer.
      Dim p15 As New IntegerValuePropertyInfo
      With p15
        .Name = "BillSubCustomerId"
        .ColumnName = "BILL_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Sub Customer Id"
        .Description = "This value property displays the bill-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "SUB_SEQUENCE"
      End With
      mySchema.Add(p15)

      ' Search and label names are optional varchar fields capped at 8000 characters, with no
      ' capitalization rule.
      Dim p16 As New StringValuePropertyInfo
      With p16
        .Name = "BillSearchName"
        .ColumnName = "BILL_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Search Name"
        .Description = "This value property displays bill-to search name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p16)

      Dim p17 As New StringValuePropertyInfo
      With p17
        .Name = "BillLabelName"
        .ColumnName = "BILL_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Label Name"
        .Description = "This value property displays the bill-to label name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p17)

      ' The ship-to customer ID is key position 5 and, unlike its bill-to counterpart, is part of
      ' the key that Fill filters on; its length also comes from CustomerIDLength.
      Dim p18 As New StringValuePropertyInfo
      With p18
        .Name = "ShipMasterCustomerId"
        .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Master Customer Id"
        .Description = "This value property displays the ship-to customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 5
        .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "CUSTOMER_ID"
      End With
      mySchema.Add(p18)

      ' The ship-to sub customer is key position 6, the last key part, and takes the
      ' ShipSubCustomerId argument in Fill.
      Dim p19 As New IntegerValuePropertyInfo
      With p19
        .Name = "ShipSubCustomerId"
        .ColumnName = "SHIP_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Sub Customer Id"
        .Description = "This value property displays the ship-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 6
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "SUB_SEQUENCE"
      End With
      mySchema.Add(p19)

      Dim p20 As New StringValuePropertyInfo
      With p20
        .Name = "ShipSearchName"
        .ColumnName = "SHIP_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Search Name"
        .Description = "This value property displays the ship-to search name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p20)

      Dim p21 As New StringValuePropertyInfo
      With p21
        .Name = "ShipLabelName"
        .ColumnName = "SHIP_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Label Name"
        .Description = "This value property displays the ship-to label name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p21)

      ' PricingCurrencyCode is a plain string of at most 6 characters, separate from the
      ' CurrencyCode code property that is bound to the CurrencyCode type further down.
      Dim p22 As New StringValuePropertyInfo
      With p22
        .Name = "PricingCurrencyCode"
        .ColumnName = "PRICING_CURRENCY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Pricing Currency Code"
        .Description = "This value property displays the pricing currency code."
        .IsValueType = True
        .MaxLength = 6
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "CURRENCY"
      End With
      mySchema.Add(p22)

      ' ExchangeRate is a required Decimal limited to plus or minus 1,000,000,000 and stored in
      ' the XRATE column.
      Dim p23 As New DecimalValuePropertyInfo
      With p23
        .Name = "ExchangeRate"
        .ColumnName = "XRATE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Exchange Rate"
        .Description = "This value property displays the exchange rate."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -1000000000
        .MaxValue = 1000000000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "EXCHANGE_RATE"
      End With
      mySchema.Add(p23)

      ' The exchange rate date is the only date property here marked as required.
      Dim p28 As New DateValuePropertyInfo
      With p28
        .Name = "ExchangeRateDate"
        .ColumnName = "XRATE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Exchange Rate Date"
        .Description = "This value property displays the exchange rate date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "datetime"
      End With
      mySchema.Add(p28)

      ' AllowPaymentFlag defaults to True, so a row without a value counts as allowing payment;
      ' InvoicePostedFlag below defaults to the opposite, False.
      Dim p24 As New BooleanValuePropertyInfo
      With p24
        .Name = "AllowPaymentFlag"
        .ColumnName = "ALLOW_PAYMENT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Allow Payment Flag"
        .Description = "This value property allows for the setting of the Allow Payment flag."
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(p24)

      ' Address lines are optional, up to 80 characters each, and keep the case they are given,
      ' while LastName, City and State use proper case.
      Dim p25 As New StringValuePropertyInfo
      With p25
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Address 1"
        .Description = "This value property displays the first address line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(p25)

      Dim p29 As New StringValuePropertyInfo
      With p29
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Address 2"
        .Description = "This value property displays the second address line."
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ADDRESS_LINE"
      End With
      mySchema.Add(p29)

      Dim p30 As New StringValuePropertyInfo
      With p30
        .Name = "FirstName"
        .ColumnName = "FIRST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "First Name"
        .Description = "This value property displays the first name."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p30)

      ' LastName is limited to 60 characters and set to proper case, while FirstName above allows
      ' up to 8000 characters and has no case rule.
      Dim p31 As New StringValuePropertyInfo
      With p31
        .Name = "LastName"
        .ColumnName = "LAST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Last Name"
        .Description = "This value property displays the last name."
        .IsValueType = True
        .MaxLength = 60
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "LAST_NAME"
      End With
      mySchema.Add(p31)

      Dim p32 As New StringValuePropertyInfo
      With p32
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "City"
        .Description = "This value property displays the city name."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ADDRESS_CITY"
      End With
      mySchema.Add(p32)

      ' State has a 40-character limit and proper case and shares the ADDRESS_CITY TypeRef with
      ' City.
      Dim p33 As New StringValuePropertyInfo
      With p33
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "State"
        .Description = "This value property displays the state name."
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.ProperCase
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "ADDRESS_CITY"
      End With
      mySchema.Add(p33)

      Dim p34 As New StringValuePropertyInfo
      With p34
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code."
        .IsValueType = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "POSTAL_CODE"
      End With
      mySchema.Add(p34)

      ' Phone and fax are free text of up to 100 characters with no capitalization rule.
      Dim p37 As New StringValuePropertyInfo
      With p37
        .Name = "PrimaryPhone"
        .ColumnName = "PRIMARY_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Primary Phone"
        .Description = "This value property displays the primary phone number."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p37)

      Dim p38 As New StringValuePropertyInfo
      With p38
        .Name = "PrimaryFax"
        .ColumnName = "PRIMARY_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Primary Fax"
        .Description = "This value property displays the primary fax number."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p38)

      ' The email address is limited to 100 characters and is also checked against the pattern on
      ' its ValidationExpression line.
      Dim p39 As New StringValuePropertyInfo
      With p39
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Primary Email Address"
        .Description = "This value property displays the primary email address."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "EMAIL_ADDRESS"
      End With
      mySchema.Add(p39)

      ' Base and actual amount fields set no range and no required flag; all use the AMOUNT
      ' TypeRef.
      Dim p40 As New DecimalValuePropertyInfo
      With p40
        .Name = "BaseBalanceAmount"
        .ColumnName = "BASE_BALANCE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Base Balance Amount"
        .Description = "This value property displays the base balance amount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p40)

      Dim p41 As New DecimalValuePropertyInfo
      With p41
        .Name = "BaseDeferredAmount"
        .ColumnName = "BASE_DEFERRED_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Base Deferred Amount"
        .Description = "This value property displays the base deferred amount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p41)

      Dim p45 As New DateValuePropertyInfo
      With p45
        .Name = "OrderDate"
        .ColumnName = "Order_Date"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Date"
        .Description = "This value property displays the order date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "datetime"
      End With
      mySchema.Add(p45)

      ' ActualBalanceAmount, ActualDeferredAmount and LineTypeCode are the only properties given
      ' the Lowest database fill priority; the other properties leave it at its default.
      Dim p46 As New DecimalValuePropertyInfo
      With p46
        .Name = "ActualBalanceAmount"
        .ColumnName = "ACTUAL_BALANCE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Actual Balance Amount"
        .Description = "This value property displays the Actual Balance Amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Lowest
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p46)

      Dim p47 As New DecimalValuePropertyInfo
      With p47
        .Name = "ActualDeferredAmount"
        .ColumnName = "ACTUAL_DEFERRED_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Actual Deferred Amount"
        .Description = "This value property displays the Actual Deferred Amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Lowest
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p47)

      ' InvoicePostedFlag defaults to False, so an item with no value reads as not posted.
      Dim p48 As New BooleanValuePropertyInfo
      With p48
        .Name = "InvoicePostedFlag"
        .ColumnName = "INVOICE_POSTED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Invoice Posted"
        .Description = "This value property allows for the retrieving of the Invoice Posted Flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(p48)

      Dim p49 As New DecimalValuePropertyInfo
      With p49
        .Name = "BaseTotalAmount"
        .ColumnName = "BASE_TOTAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Base Total Amount"
        .Description = "This value property displays the base total amount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p49)

      ' The property name Writeoff maps to the ACTUAL_WRITEOFF_AMOUNT column; filters and readers
      ' use the name, while the database side uses the column.
      Dim p50 As New DecimalValuePropertyInfo
      With p50
        .Name = "Writeoff"
        .ColumnName = "ACTUAL_WRITEOFF_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Write off"
        .Description = "This value property displays the base writeoff."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p50)

      ' The four credit card billing description fields have separate limits of 25, 13, 13 and 35
      ' characters for general, phone, URL and city text.
      Dim p51 As New StringValuePropertyInfo()
      With p51
        .Name = "CCBillingDescription"
        .ColumnName = "CREDIT_CARD_BILLING_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card Billing Description"
        .Description = "This value property display the credit card billing description"
        .IsValueType = True
        .MaxLength = 25
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p51)

      Dim p52 As New StringValuePropertyInfo()
      With p52
        .Name = "CCPhoneBillingDescription"
        .ColumnName = "CREDIT_CARD_PHONE_BILLING_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card Phone Billing Description"
        .Description = "This value property display the credit card phone billing description"
        .IsValueType = True
        .MaxLength = 13
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p52)

      Dim p53 As New StringValuePropertyInfo()
      With p53
        .Name = "CCURLBillingDescription"
        .ColumnName = "CREDIT_CARD_URL_BILLING_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card URL Billing Description"
        .Description = "This value property displays the credit card URL Billing Description"
        .IsValueType = True
        .MaxLength = 13
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p53)

      Dim p54 As New StringValuePropertyInfo()
      With p54
        .Name = "CCCityBillingDescription"
        .ColumnName = "CREDIT_CARD_CITY_BILLING_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card City Billing Description"
        .Description = "This value property displays the credit card city billing description"
        .IsValueType = True
        .MaxLength = 35
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "varchar"
      End With
      mySchema.Add(p54)

      ' TaxRatio is required and held between 0 and 1 as a fraction, not a percentage. Per its
      ' description, an order line with 8.00 tax on a 100.00 total gives 0.08.
      Dim p55 As New DecimalValuePropertyInfo()
      With p55
        .Name = "TaxRatio"
        .ColumnName = "TAX_RATIO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Tax Ratio"
        .Description = "This value property displays the ratio of ActualTaxAmount/ActualTotalAmount from Order Detail Table, used for credit card level 2 processing."
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 1
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "AMOUNT"
      End With
      mySchema.Add(p55)

      ' RenewableFlag sets no default, unlike AllowPaymentFlag and InvoicePostedFlag.
      Dim p56 As New BooleanValuePropertyInfo
      With p56
        .Name = "RenewableFlag"
        .ColumnName = "RENEWABLE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Renewable"
        .Description = "This value property displays the Renewable flag of the Product."
        .IsValueType = True
        .AccessModifier = AccessModifiers.WithinApp
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(p56)

      ' LineStatusCode is an AppCode looked up with a fixed type, LINE_STATUS, and a subsystem
      ' parameter that names the Subsystem property of this schema.
      Dim p57 As New CodePropertyInfo
      With p57
        .Name = "LineStatusCode"
        .ColumnName = "LINE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(AppCode)
        .Caption = "Line Status Code"
        .Description = "This code property displays the Line Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.WithinApp
        ' The Type parameter is the literal LINE_STATUS with the third argument False; the
        ' Subsystem parameter below passes True instead.
        .Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
      End With
      mySchema.Add(p57)

      ' FulfillStatusCode has the same parameter pattern as LineStatusCode, but with the
      ' FULFILL_STATUS type.
      Dim p58 As New CodePropertyInfo
      With p58
        .Name = "FulfillStatusCode"
        .ColumnName = "FULFILL_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(AppCode)
        .Caption = "Fulfill Status Code"
        .Description = "This code property displays the Fulfill Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.WithinApp
        .Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "Subsystem", True))
      End With
      mySchema.Add(p58)

      ' CurrencyCode uses the CurrencyCode type and no code parameters, unlike the AppCode
      ' properties, which each name a code Type.
      Dim p59 As New CodePropertyInfo
      With p59
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(CurrencyCode)
        .Caption = "Currency Code"
        .Description = "This code property displays the Currency code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.WithinApp
      End With
      mySchema.Add(p59)

      ' AutoPayMethodCode is the only code property not marked required. Both of its parameters
      ' are literals with False: type AUTO_PAY_METHOD and subsystem ORD.
      Dim p60 As New CodePropertyInfo
      With p60
        .Name = "AutoPayMethodCode"
        .ColumnName = "AUTO_PAY_METHOD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(AppCode)
        .Caption = "Auto Pay Method Code"
        .Description = "This code property displays the Auto Pay Method code."
        .AccessModifier = AccessModifiers.WithinApp
        .Parameters.Add(New CodeParameter("Type", "AUTO_PAY_METHOD", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      End With
      mySchema.Add(p60)

      ' LineTypeCode uses type LINE_TYPE and the literal subsystem ORD, but passes True for the
      ' subsystem parameter; it also loads at the Lowest fill priority.
      Dim p61 As New CodePropertyInfo
      With p61
        .Name = "LineTypeCode"
        .ColumnName = "LINE_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(AppCode)
        .Caption = "Line Type Code"
        .Description = "This code property displays the Line Type code."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Lowest
        .IsRequired = True
        .AccessModifier = AccessModifiers.WithinApp
        .Parameters.Add(New CodeParameter("Type", "LINE_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "ORD", True))
      End With
      mySchema.Add(p61)

      ' OrderTransactions is a child list of IARTransactions rather than a view column, so it has
      ' no ColumnName and IsValueType is False.
      Dim p62 As New ListPropertyInfo
      With p62
        .Name = "OrderTransactions"
        .Type = GetType(API.AccountingInfo.IARTransactions)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Order Transactions"
        .Description = "This list property displays the order tansactions."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARTransactions)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' Children are matched on OrderNumber and OrderLineNumber from this item to the same-named
        ' properties on each transaction, with all propagation flags set, so the two key values
        ' are carried across the relationship.
        .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber", True, ValuePropogationFlags.All))
        .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.All))
        ' The relationship is marked as Composition, so the transactions are modelled as owned by
        ' the order balance item rather than merely referenced.
        .Relationship.RelationshipType = RelationshipTypeEnum.Composition
        .AccessModifier = AccessModifiers.WithinApp
      End With
      mySchema.Add(p62)

      ' The schema is registered only after every property has been added, so it is complete when
      ' it becomes part of Schemas.
      Me.Schemas.Add(mySchema)
    End Sub

    ''' <summary>
    ''' Shared helper that returns the property descriptors for the concrete item type, so binding
    ''' code can get columns without an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' The item type is resolved from the interface just as InitializeClass does, so both follow
      ' the same interface mapping.
      Dim oType As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderBalanceView))
      ' Looks for a public static PropertyDescriptors method on the item type; FlattenHierarchy
      ' also finds one declared on a base class.
      Dim mi As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' With no such method, it falls back to the standard TypeDescriptor view of the type's
      ' public properties.
      If mi Is Nothing Then
        Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(oType)
        Return pdc
      Else
        ' The method is static and takes no arguments, so it is invoked with no target and no
        ' parameters, and its result is cast to PropertyDescriptorCollection.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

  End Class

End Namespace
