' Defines a bindable collection of order advertising AR detail rows read from the
' ORDER_ADV_FAR_DETAIL_VW database view. InitializeClass records the list and item interfaces and
' resolves their concrete types through App. InitializeSchema then builds one schema that maps
' each item property to a view column, with value limits, padding, code lists and two links to
' product and customer data. The schema name is read from _ListInterface, which in this class only
' InitializeClass assigns. Fill with an order number and line number resets and refills the
' inherited Filter before running the inherited parameterless Fill, and the typed Item, Add,
' AddNew, CreateNew and Remove members wrap the base collection's untyped ones.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations


Namespace OrderInfo
  ''' <summary>
  ''' Bindable and ListBindable mark the class for data binding, and designers show the Description
  ''' text for it. Serializable works together with the deserialization constructor below so the
  ''' collection can be rebuilt from a serialized stream.
  ''' </summary>
  <Serializable(), _
    System.ComponentModel.BindableAttribute(True), _
    System.ComponentModel.ListBindableAttribute(True), _
    System.ComponentModel.Description("A collection of Order Advertising AR Detail View objects")> _
  Public Class OrderAdvertisingARDetailViewList
    Inherits BusinessObjectCollection
    Implements IOrderAdvertisingARDetailViewList


#Region "  IBusinessObjectCollection  "

    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection and adds no setup
    ''' of its own. The class-specific setup lives in the InitializeClass and InitializeSchema
    ''' overrides.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor.
    ''' The items carry their own OrganizationId and OrganizationUnitId, each limited to 8
    ''' upper-case characters in the schema below.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, used to rebuild the collection when it is deserialized.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' The parameter list, SerializationInfo followed by StreamingContext, is the shape the .NET
      ' serializer looks for when rebuilding an ISerializable object. Keep these parameter types
      ' as they are, even though the body only forwards to the base.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity of the collection: its name, its namespace group, and the interface and
    ''' concrete types for the list and for its items. InitializeSchema below reads _ListInterface,
    ''' so the schema name depends on this method having assigned it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name supplied through the Name/ParentObject constructor is kept; only an empty name
      ' falls back to the class name.
      If Me.Name.Length = 0 Then Me.Name = "OrderAdvertisingARDetailViewList"
      ' Groups this collection under the OrderInfo value of NamespaceEnum, matching the Namespace
      ' block it is declared in.
      CALNENIXNamespace = NamespaceEnum.OrderInfo
      ' The list interface is stored both to look up the concrete list type on the next line and
      ' to name the schema built in InitializeSchema.
      _ListInterface = GetType(IOrderAdvertisingARDetailViewList)
      ' The concrete list and item types come from the interface registry in App. The types used
      ' are whatever is registered for these interfaces, not necessarily the generated classes.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' IOrderAdvertisingARDetailView is the type that every typed member of this class takes or
      ' returns. PropertyDescriptors resolves the same interface again on its own, because a
      ' Shared method cannot read these instance fields.
      _ItemInterface = GetType(IOrderAdvertisingARDetailView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "  IBusinessObjectCollection  "

    ''' <summary>
    ''' Returns the element typed as IOrderAdvertisingARDetailView. For example, with three items,
    ''' indexes 0, 1 and 2 return items, while 3 or -1 return Nothing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderAdvertisingARDetailView
      Get
        ' An index outside 0 to Count - 1, including a negative one, yields Nothing instead of an
        ' exception, so callers must check the result.
        If (nIndex >= 0 And nIndex < Me.Items.Count) Then
          ' CType throws InvalidCastException if the stored element does not implement the item
          ' interface, so an in-range index can still fail.
          Return CType(MyBase.Item(nIndex), IOrderAdvertisingARDetailView)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region "  Fill  "

    ''' <summary>
    ''' Loads only the rows for one order line. Reset runs first so criteria from an earlier Fill
    ''' are not combined with these. The two filters use the properties given KeyPosition 1 and 2 in
    ''' the schema below.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal) Implements IOrderAdvertisingARDetailViewList.Fill
      Me.Filter.Reset()
      ' The order number goes into the filter exactly as passed. Nothing in this method pads it to
      ' the ten-character form the schema declares for OrderNumber.
      Me.Filter.Add("OrderNumber", OrderNumber)
      ' The decimal line number is passed to the filter as text, so a line number of 3D is sent as
      ' "3".
      Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      ' CStr above follows the current culture, so a fractional line number such as 2.5D becomes
      ' "2,5" where the comma is the decimal separator. This runs the inherited parameterless
      ' Fill, with the Filter entries just added in place.
      Me.Fill()
    End Sub

#End Region

#Region "  Add  "

    ''' <summary>
    ''' Shadows hides the base Add only for calls made through this type; a call through a
    ''' BusinessObjectCollection reference goes straight to the base method. The return value is
    ''' Count - 1, for example 4 when the list held four items before, which is the new item's index
    ''' when the base appends at the end.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As IOrderAdvertisingARDetailView) As Integer

      ' MyBase.Add does the insertion. This overload only narrows the parameter type to the item
      ' interface.
      MyBase.Add(Item)
      ' Count is read after the add, so adding to an empty list returns 0.
      Return Me.Count - 1
    End Function

#End Region

#Region "  AddNew  "

    ''' <summary>
    ''' Typed wrapper over the base AddNew; unlike CreateNew, it does not set IsNewObjectFlag
    ''' itself. Because of Shadows, a call through a base-class reference runs the base AddNew and
    ''' gets the untyped result. The cast throws InvalidCastException if the base returns an object
    ''' that does not implement the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As IOrderAdvertisingARDetailView
      Return CType(MyBase.AddNew, IOrderAdvertisingARDetailView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this sets IsNewObjectFlag on the created object before returning it.
    ''' </summary>
    Public Shadows Function CreateNew() As IOrderAdvertisingARDetailView Implements IOrderAdvertisingARDetailViewList.CreateNew
      Dim obj As IBusinessObject
      ' BaseCreateNew is inherited and returns the object as IBusinessObject. Holding it in that
      ' type is what lets IsNewObjectFlag be set before the cast to the item interface.
      obj = BaseCreateNew()
      obj.IsNewObjectFlag = True
      ' The cast comes last, after the flag is set, so the caller receives an object already
      ' marked new. It throws InvalidCastException if the created object does not implement
      ' IOrderAdvertisingARDetailView.
      Return CType(obj, IOrderAdvertisingARDetailView)
    End Function

#End Region

#Region "  Remove  "

    ''' <summary>
    ''' Accepts only the item interface when called through this type. Because of Shadows, a call
    ''' through a BusinessObjectCollection reference goes to the base Remove directly.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IOrderAdvertisingARDetailView)
      MyBase.Remove(Item)
    End Sub

#End Region

#Region "  InitializeSchema  "

    ''' <summary>
    ''' Builds the single schema for this collection in a fixed order: the table name and object
    ''' type first, then one PropertyInfo per view column, then two list properties for related
    ''' product and customer data, and finally registration. Every property block follows the same
    ''' pattern: create the typed PropertyInfo, set the common fields in a With block, set
    ''' type-specific limits through casts, then add it to the schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' _Schema and _Property are locals reused for every block. _Property is declared as
      ' PropertyInfo and cast to the specific subtype in each block to reach members such as
      ' MinValue, MaxLength or Parameters.
      Dim _Schema As ISchema
      Dim _Property As PropertyInfo


      _Schema = New Schema
      ' The schema is named after the list interface's full name, not after the class name or the
      ' Name property.
      _Schema.Name = Me._ListInterface.FullName
      _Schema.ItemCaption = "Order Advertising AR Detail View"
      ' Rows come from a database view, which matches the display-only wording of every property
      ' description.
      _Schema.TableName = "ORDER_ADV_FAR_DETAIL_VW"
      ' Marks the table name above as a database view rather than a table.
      _Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

#Region "  Properties  "

      ' ProductId and OrderQuantity, the other Long properties, are marked IsRequired, but
      ' AdvertisingContractId is not.
      _Property = New LongValuePropertyInfo
      With CType(_Property, LongValuePropertyInfo)
        .Name = "AdvertisingContractId"
        .ColumnName = "ADV_CONTRACT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Advertising Contract Id"
        .Description = "This value property displays the advertsing contract ID."
        ' IsValueType is True for every column property in this schema and False for the two list
        ' properties at the end.
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "NUMERIC_ID"
      End With
      ' Twelve nines in each direction, the same bounds used for ProductId.
      CType(_Property, LongValuePropertyInfo).MinValue = -999999999999
      CType(_Property, LongValuePropertyInfo).MaxValue = 999999999999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        ' IsRequired is set on only some properties. Here it covers OrderNumber, and
        ' OrderLineNumber below sets it too.
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        ' OrderNumber (KeyPosition 1) and OrderLineNumber (KeyPosition 2) form the composite key
        ' that Fill filters on. Renaming either property here without changing Fill breaks the
        ' filter.
        .KeyPosition = 1
        .TypeRef = "ORDER_NO"
      End With
      ' Stored as at most 10 characters, left-padded with "0" and using the prefix "1".
      ' InvoiceNumber below uses the same padding with an empty prefix.
      CType(_Property, StringValuePropertyInfo).MaxLength = 10
      CType(_Property, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
      CType(_Property, StringValuePropertyInfo).PaddingCharacter = "0"
      CType(_Property, StringValuePropertyInfo).PaddingPrefix = "1"
      _Schema.Add(CType(_Property, IPropertyInfo))

      ' OrderLineNumber is a Decimal, which is why Fill takes a Decimal line number and converts
      ' it with CStr.
      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Order Line Number"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .KeyPosition = 2
        .TypeRef = "numeric"
      End With
      ' Line numbers are limited to three digits in each direction, -999 to 999.
      CType(_Property, DecimalValuePropertyInfo).MinValue = -999
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New LongValuePropertyInfo
      With CType(_Property, LongValuePropertyInfo)
        ' ProductId is the value matched against the product's ProductId in the ProductInfo list
        ' property near the end of this method.
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Product Id"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "NUMERIC_ID"
      End With
      CType(_Property, LongValuePropertyInfo).MinValue = -999999999999
      CType(_Property, LongValuePropertyInfo).MaxValue = 999999999999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "ORG"
      End With
      ' OrganizationId and OrganizationUnitId are configured identically: TypeRef ORG, required,
      ' at most 8 characters, and AllCaps capitalization.
      CType(_Property, StringValuePropertyInfo).MaxLength = 8
      CType(_Property, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AllCaps
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the organizational unit ID."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "ORG"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 8
      CType(_Property, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AllCaps
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        ' ParentProduct and ProductCode share the PRODUCT_CODE TypeRef and the same 24-character
        ' limit, and both are required.
        .Name = "ParentProduct"
        .ColumnName = "PARENT_PRODUCT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Parent Product"
        .Description = "This value property displays the parent product."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRODUCT_CODE"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 24
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "ProductCode"
        .ColumnName = "PRODUCT_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Product Code"
        .Description = "This value property displays the product code."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRODUCT_CODE"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 24
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        ' InvoiceNumber is not required, unlike OrderNumber, although it is configured with the
        ' same ten-character limit and left padding with "0".
        .Name = "InvoiceNumber"
        .ColumnName = "INVOICE_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Invoice Number"
        .Description = "This value property displays the invoice number."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "INVOICE_NO"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 10
      CType(_Property, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
      CType(_Property, StringValuePropertyInfo).PaddingCharacter = "0"
      CType(_Property, StringValuePropertyInfo).PaddingPrefix = ""
      _Schema.Add(CType(_Property, IPropertyInfo))

      ' No date property in this schema sets MinValue, MaxValue or DefaultValue. Only the common
      ' fields are filled in for InvoiceDate, DueDate, CycleBeginDate, CycleEndDate, IssueDate and
      ' AdDate.
      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "InvoiceDate"
        .ColumnName = "INVOICE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Invoice Date"
        .Description = "This value property displays the invoice date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "DueDate"
        .ColumnName = "DUE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Due Date"
        .Description = "This value property displays the due date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        ' PayPriority allows six digits in each direction, -999999 to 999999, and is required.
        .Name = "PayPriority"
        .ColumnName = "PAY_PRIORITY"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Pay Priority"
        .Description = "This value property displays the pay priority."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "numeric"
      End With
      CType(_Property, DecimalValuePropertyInfo).MinValue = -999999
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 999999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New LongValuePropertyInfo
      With CType(_Property, LongValuePropertyInfo)
        .Name = "OrderQuantity"
        .ColumnName = "ORDER_QTY"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Order Quantity"
        .Description = "This value property displays the order quantity."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "QUANTITY"
      End With
      CType(_Property, LongValuePropertyInfo).DefaultValue = 0
      ' Ten nines in each direction, so quantities stay within 10 digits. A new value starts at 0.
      CType(_Property, LongValuePropertyInfo).MinValue = -9999999999
      CType(_Property, LongValuePropertyInfo).MaxValue = 9999999999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        ' Description holds up to 500 characters, ten times the 50 allowed for IssueDescription
        ' further down.
        .Name = "Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Description"
        .Description = "This value property diaplays the description."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 500
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "CycleBeginDate"
        .ColumnName = "CYCLE_BEGIN_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Cycle Begin Date"
        .Description = "This value property displays the cycle begin date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "CycleEndDate"
        .ColumnName = "CYCLE_END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Cycle End Date"
        .Description = "This value property displays the cycle end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        ' The four PRICE properties, BaseUnitPrice, AgencyUnitDiscount, BaseUnitDiscount and
        ' BaseAdjustment, all default to 0. Of these, only BaseUnitPrice is marked required.
        .Name = "BaseUnitPrice"
        .ColumnName = "BASE_UNIT_PRICE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Unit Price"
        .Description = "This value property displays the base unit price."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRICE"
      End With
      CType(_Property, DecimalValuePropertyInfo).DefaultValue = 0
      ' PRICE values allow 10 integer digits and 2 decimals, so 9999999999.99 is the largest. The
      ' AMOUNT fields allow 13 integer digits, up to 9999999999999.99.
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        .Name = "AgencyUnitDiscount"
        .ColumnName = "AGENCY_UNIT_DISCOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Agency Unit Discount"
        .Description = "This value property displays the agency unit discount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRICE"
      End With
      CType(_Property, DecimalValuePropertyInfo).DefaultValue = 0
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        .Name = "BaseUnitDiscount"
        .ColumnName = "BASE_UNIT_DISCOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Unit Discount"
        .Description = "This value property displays the base unit discount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRICE"
      End With
      CType(_Property, DecimalValuePropertyInfo).DefaultValue = 0
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        ' BaseCouponAmount sets no DefaultValue and is not required. BaseTotalAmount, the other
        ' AMOUNT property, defaults to 0 and is required.
        .Name = "BaseCouponAmount"
        .ColumnName = "BASE_COUPON_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Coupon Amount"
        .Description = "This value property displays the base coupon amount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "AMOUNT"
      End With
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        .Name = "BaseAdjustment"
        .ColumnName = "BASE_ADJUSTMENT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Adjustment"
        .Description = "This value property displays the base adjustment."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "PRICE"
      End With
      CType(_Property, DecimalValuePropertyInfo).DefaultValue = 0
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        .Name = "BaseTotalAmount"
        .ColumnName = "BASE_TOTAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Total Amount"
        .Description = "This value property displays the base total amount."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "AMOUNT"
      End With
      CType(_Property, DecimalValuePropertyInfo).DefaultValue = 0
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        ' The master customer ID is a padded string, while the paired sub customer ID below is an
        ' Integer. Both feed the AdvertisingAgencyCustomerInfo relationship.
        .Name = "AdvertisingAgencyMasterCustomerId"
        .ColumnName = "ADV_AGENCY_MAST_CUST_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Advertising Agency Master Customer Id"
        .Description = "This value property displays the agency's master customer ID."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "CUSTOMER_ID"
      End With
      ' The width follows the configured customer ID length, read when this schema is built,
      ' rather than a fixed number. The parameter must fit in an Integer for CInt to succeed.
      CType(_Property, StringValuePropertyInfo).MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
      ' Uses the same AllCaps rule as the organization IDs and the same zero left padding as
      ' OrderNumber and InvoiceNumber, applied to a width set at runtime.
      CType(_Property, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.AllCaps
      CType(_Property, StringValuePropertyInfo).PaddingDirection = StringPaddingDirectionEnum.Left
      CType(_Property, StringValuePropertyInfo).PaddingCharacter = "0"
      CType(_Property, StringValuePropertyInfo).PaddingPrefix = ""
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New IntegerValuePropertyInfo
      With CType(_Property, IntegerValuePropertyInfo)
        .Name = "AdvertisingAgencySubCustomerId"
        .ColumnName = "ADV_AGENCY_SUB_CUST_ID"
        ' Typed as Integer rather than Long like the other numeric IDs, so it uses
        ' IntegerValuePropertyInfo and its bounds.
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Advertising Agency Sub Customer Id"
        .Description = "This value property displays the ageny's subcustomer ID."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "SUB_SEQUENCE"
      End With
      ' Sub customer IDs span -999 to 999. Together with the master customer ID they form the pair
      ' used below to find the agency customer.
      CType(_Property, IntegerValuePropertyInfo).MinValue = -999
      CType(_Property, IntegerValuePropertyInfo).MaxValue = 999
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "IssueDate"
        .ColumnName = "ISSUE_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Issue Date"
        .Description = "This value property displays the issue date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "IssueDescription"
        .ColumnName = "ISSUE_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Issue Description"
        .Description = "This value property dispalys the issue description."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 50
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DateValuePropertyInfo
      With CType(_Property, DateValuePropertyInfo)
        .Name = "AdDate"
        .ColumnName = "AD_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Ad Date"
        .Description = "This value property displays the advertising date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "datetime"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "TaxShipCancelFee"
        .ColumnName = "TAX_SHIP_CANCEL_FEE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Tax Ship Cancel Fee"
        .Description = "This value property displays the tax, shipping, and cancellation fee."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "varchar"
      End With
      ' TaxShipCancelFee, UninvoicedBaseBalance and InvoicedBaseBalance are typed as String with
      ' an 8000-character limit, so any arithmetic on them needs parsing first.
      CType(_Property, StringValuePropertyInfo).MaxLength = 8000
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New DecimalValuePropertyInfo
      With CType(_Property, DecimalValuePropertyInfo)
        ' BasePaidAmount uses TypeRef "numeric" but takes the same ±9999999999999.99 bounds as the
        ' AMOUNT properties. It sets no default and is not required.
        .Name = "BasePaidAmount"
        .ColumnName = "BASE_PAID_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Base Paid Amount"
        .Description = "This value property displays the base paid amount."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "numeric"
      End With
      CType(_Property, DecimalValuePropertyInfo).MinValue = -9999999999999.99D
      CType(_Property, DecimalValuePropertyInfo).MaxValue = 9999999999999.99D
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New BooleanValuePropertyInfo
      With CType(_Property, BooleanValuePropertyInfo)
        ' The only Boolean in the schema, using TypeRef YES_NO and setting no default.
        .Name = "MasterProductFlag"
        .ColumnName = "MASTER_PRODUCT_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Master Product Flag"
        .Description = "This value property displays whether this is a master product."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "YES_NO"
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "UninvoicedBaseBalance"
        .ColumnName = "UNINVOICED_BASE_BALANCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Uninvoiced Base Balance"
        .Description = "This value property displays the uninvoiced base balance."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "varchar"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 8000
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New StringValuePropertyInfo
      With CType(_Property, StringValuePropertyInfo)
        .Name = "InvoicedBaseBalance"
        .ColumnName = "INVOICED_BASE_BALANCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Invoiced Base Balance"
        .Description = "This value property displays the invoiced base balance."
        .IsValueType = True
        .AccessModifier = AccessModifiers.All
        .TypeRef = "varchar"
      End With
      CType(_Property, StringValuePropertyInfo).MaxLength = 8000
      _Schema.Add(CType(_Property, IPropertyInfo))

      ' Code properties differ from the attribute ones: PropertyType is Code, Type is AppCode
      ' rather than a primitive, and no TypeRef or length limit is set. The code list comes from
      ' the Parameters entry below, and both code properties are required.
      _Property = New CodePropertyInfo
      With CType(_Property, CodePropertyInfo)
        .Name = "LineStatusCode"
        .ColumnName = "LINE_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Line Status Code"
        .Description = "This code property displays the Line Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
      End With
      ' The "Type" parameter ties this code to the LINE_STATUS code list. FulfillStatusCode uses
      ' FULFILL_STATUS the same way.
      CType(_Property, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New CodePropertyInfo
      With CType(_Property, CodePropertyInfo)
        .Name = "FulfillStatusCode"
        .ColumnName = "FULFILL_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        .Type = GetType(AppCode)
        .Caption = "Fulfill Status Code"
        .Description = "This code property displays the Fulfill Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.All
      End With
      CType(_Property, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
      _Schema.Add(CType(_Property, IPropertyInfo))

#Region "  List Properties  "

      ' List properties have no ColumnName. They describe a link to another collection through
      ' their Relationship settings, and their IsValueType is False.
      _Property = New ListPropertyInfo
      With CType(_Property, ListPropertyInfo)
        .Name = "ProductInfo"
        .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Product"
        .Description = "This List Property displays Product Info"
        .IsValueType = False
        ' Type names the single related item interface IProduct, while TargetCollectionInterface
        ' names the collection interface IProducts for the related side.
        CType(_Property, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
        ' MinOccurs 0 and MaxOccurs 1 mean a row may have no matching product, and never more than
        ' one.
        CType(_Property, ListPropertyInfo).Relationship.MinOccurs = 0
        CType(_Property, ListPropertyInfo).Relationship.MaxOccurs = 1
        ' ProductId on this row is matched to ProductId on the product. Values propagate from this
        ' row to the product, not back.
        CType(_Property, ListPropertyInfo).Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.ParentToChild))
        ' ParentChild makes this detail row the parent side and the product the child, which
        ' matches the ParentToChild propagation on the pair above.
        CType(_Property, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
        .AccessModifier = AccessModifiers.All
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

      _Property = New ListPropertyInfo
      With CType(_Property, ListPropertyInfo)
        .Name = "AdvertisingAgencyCustomerInfo"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "Advertising Agency Customer"
        .Description = "This List Property displays Advertising Agency Customer Info"
        .IsValueType = False
        CType(_Property, ListPropertyInfo).Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        CType(_Property, ListPropertyInfo).Relationship.MinOccurs = 0
        CType(_Property, ListPropertyInfo).Relationship.MaxOccurs = 1
        ' The agency customer is matched on both pairs together, master and sub customer ID.
        ' Dropping either pair would match on only part of the customer key.
        CType(_Property, ListPropertyInfo).Relationship.Add(New RelationshipPair("AdvertisingAgencyMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
        CType(_Property, ListPropertyInfo).Relationship.Add(New RelationshipPair("AdvertisingAgencySubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
        ' Also ParentChild, with the detail row as parent of the agency customer.
        CType(_Property, ListPropertyInfo).Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
        .AccessModifier = AccessModifiers.All
      End With
      _Schema.Add(CType(_Property, IPropertyInfo))

#End Region

      ' The schema is registered only after every property and relationship has been added to it.
      Schemas.Add(_Schema)

#End Region


    End Sub

#End Region

#Region "  Shared   "
    ''' <summary>
    ''' Shared, so binding code can get the item columns without an instance of the list. It
    ''' resolves the registered item type, then either calls that type's own public static
    ''' PropertyDescriptors or falls back to TypeDescriptor.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim btObjectType As Type
      Dim _methodInfo As System.Reflection.MethodInfo
      ' Repeats the lookup that InitializeClass makes for _ItemType, since a Shared method cannot
      ' read instance fields. If the registry returned Nothing here, the GetMethod call below
      ' would throw NullReferenceException.
      btObjectType = App.GetAPITypeForInterface(GetType(IOrderAdvertisingARDetailView))

      ' FlattenHierarchy lets a public static PropertyDescriptors method inherited from a base
      ' class be found. GetMethod by name throws AmbiguousMatchException if more than one overload
      ' exists. Invoke passes no arguments, so the method must be static and parameterless.
      _methodInfo = btObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If _methodInfo Is Nothing Then
        ' When the item type has no such method, descriptors come from standard TypeDescriptor
        ' reflection over the item type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(btObjectType)
      Else
        ' An exception thrown inside the invoked method reaches the caller wrapped in
        ' TargetInvocationException. CType throws InvalidCastException if the result is not a
        ' PropertyDescriptorCollection.
        Return CType(_methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region
  End Class 'OrderAdvertisingARDetailViewList
End Namespace
