' Holds a bindable, serializable collection of read-only rows from the WEB_ORDER_BALANCE_VW
' database view. InitializeClass sets a default name and namespace and resolves the concrete list
' and item types from their interfaces. InitializeSchema maps every column, with seven of them
' marked as key positions 1 to 7. The seven-argument Fill resets the filter, adds one criterion
' per key in the same order, and then calls the base parameterless Fill. The typed members cast
' base results to IWebOrderBalanceView, and PropertyDescriptors defers to the item type when it
' can.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace WebInfo

''' <summary>
''' Bindable and ListBindable expose the collection to data-binding designers. Serializable works
''' together with the SerializationInfo constructor below.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.Description("A collection of Web Order Balance View objects")> _
Public Class WebOrderBalanceViewList
	Inherits BusinessObjectCollection
	Implements IWebOrderBalanceViewList


#Region " Constructors "

	''' <summary>
	''' None of the constructors sets any state itself; each forwards to the base, and the
	''' class-specific setup lives in the InitializeClass and InitializeSchema overrides.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' InitializeClass replaces Name only when it is empty, so a non-empty name already in place at
	''' that point is kept rather than overwritten with the default.
	''' </summary>
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor; the base restores state from the serialization info, so nothing
	''' class-specific is read here.
	''' </summary>
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

	Protected Overrides Sub InitializeClass()
		' Only an empty name gets the default; for example, a list created through the
		' Name/ParentObject constructor with "Balances" keeps that name.
		If Name.Length = 0 Then Name = "WebOrderBalanceViewList"
		CALNENIXNamespace = NamespaceEnum.WebInfo
		_ListInterface = GetType(IWebOrderBalanceViewList)
		' The concrete list and item types are looked up at run time from their interfaces rather
		' than fixed in this class; InitializeSchema and PropertyDescriptors both depend on this
		' lookup.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IWebOrderBalanceView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' An out-of-range index returns Nothing instead of throwing. With three items, index 3 or -1
	''' gives Nothing, and index 2 gives the last item.
	''' </summary>
	Public Overloads ReadOnly Property Item(nIndex As Integer) As IWebOrderBalanceView Implements IWebOrderBalanceViewList.Item
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), IWebOrderBalanceView)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' The parameters match the schema's KeyPosition 1 to 7 in order. Non-string keys are turned
	''' into text with CStr, which uses the current culture; for example, OrderLineNumber 2D becomes
	''' "2" and ShipSubCustomerId 0 becomes "0". BaseBalanceAmount and BaseDeferredAmount are
	''' strings because the schema declares those columns as String.
	''' </summary>
	Public Overridable Overloads Sub Fill(OrderNumber As [String], OrderLineNumber As [Decimal], ProductId As Long, ShipMasterCustomerId As [String], ShipSubCustomerId As [Int32], BaseBalanceAmount As [String], BaseDeferredAmount As [String])
		' Resetting first means the criteria in effect come from this call rather than from an
		' earlier one.
		Me.Filter.Reset()
		Me.Filter.Add("OrderNumber", OrderNumber)
		Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
		Me.Filter.Add("ProductId", CStr(ProductId))
		Me.Filter.Add("ShipMasterCustomerId", ShipMasterCustomerId)
		Me.Filter.Add("ShipSubCustomerId", CStr(ShipSubCustomerId))
		Me.Filter.Add("BaseBalanceAmount", BaseBalanceAmount)
		Me.Filter.Add("BaseDeferredAmount", BaseDeferredAmount)
		' Hands off to the base parameterless Fill, which works from the filter built just above.
		Me.Fill()
	End Sub

	''' <summary>
	''' The returned index is Count - 1 after the add, which is the new item's position when the
	''' base appends at the end. For example, adding to four items gives 4.
	''' </summary>
	Public Overloads Function Add(Item As IWebOrderBalanceView) As Integer Implements IWebOrderBalanceViewList.Add
		MyBase.Add(Item)
		Return Count - 1
	End Function


	Public Overloads Function AddNew() As IWebOrderBalanceView Implements IWebOrderBalanceViewList.AddNew
		' DirectCast throws InvalidCastException if the base returns an object that does not
		' implement IWebOrderBalanceView.
		Return DirectCast(MyBase.AddNew, IWebOrderBalanceView)
	End Function

	Public Overloads Function CreateNew() As IWebOrderBalanceView Implements IWebOrderBalanceViewList.CreateNew
		' The object is marked as new before it is returned. Nothing in this method places it in
		' the collection, unlike AddNew, which goes through the base AddNew.
		Dim o As IBusinessObject = BaseCreateNew()
		o.IsNewObjectFlag = True
		Return DirectCast(o, IWebOrderBalanceView)
	End Function

	Public Overloads Sub Remove(Item As IWebOrderBalanceView) Implements IWebOrderBalanceViewList.Remove
		MyBase.Remove(Item)
	End Sub

	'Schema Definition
	Protected Overrides Sub InitializeSchema()
		'Establish schema related information...

		Dim Schema As ISchema = New CALNENIX.API.Core.Schema()
		' Uses _ListInterface, so InitializeClass must already have run; otherwise FullName is
		' read from Nothing.
		Schema.Name = _ListInterface.FullName
		Schema.ItemCaption = "Web Order Balance View"
		Schema.TableName = "WEB_ORDER_BALANCE_VW"
		' The source is a view, and every property added below has AccessModifier ReadOnly.
		Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

		Dim vp As StringValuePropertyInfo

		' This is key position 1 of 7: up to 10 characters, left-padded with '0', with padding
		' prefix "1".
		vp = New StringValuePropertyInfo With {
			.Name = "OrderNumber",
			.ColumnName = "ORDER_NO",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Order Number",
			.Description = "Order Number",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 1,
			.MaxLength = 10,
			.PaddingDirection = StringPaddingDirectionEnum.Left,
			.PaddingCharacter = "0"c,
			.PaddingPrefix = "1",
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "ORDER_NO"
		}
		Schema.Add(vp)

		' Key position 2, with a decimal range of -999 to 999.
		Dim dcp As DecimalValuePropertyInfo = New DecimalValuePropertyInfo With {
			.Name = "OrderLineNumber",
			.ColumnName = "ORDER_LINE_NO",
			.Type = GetType([Decimal]),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Order Line Number",
			.Description = "Order Line Number",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 2,
			.MinValue = -999,
			.MaxValue = 999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "numeric"
		}
		Schema.Add(dcp)

		' Key position 3; both range bounds (twelve nines) fit within Long.
		Dim lp As LongValuePropertyInfo = New LongValuePropertyInfo With {
			.Name = "ProductId",
			.ColumnName = "PRODUCT_ID",
			.Type = GetType(Long),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Product Id",
			.Description = "Product Id",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 3,
			.MinValue = -999999999999,
			.MaxValue = 999999999999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "NUMERIC_ID"
		}
		Schema.Add(lp)

		' The organization columns carry no KeyPosition, so Fill does not filter on them; values
		' are uppercased and hold at most 8 characters.
		vp = New StringValuePropertyInfo With {
			.Name = "OrganizationId",
			.ColumnName = "ORG_ID",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Organization Id",
			.Description = "Organization Id",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 8,
			.Capitalization = CapitalizationRuleEnum.Uppercase,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "ORG"
		}
		Schema.Add(vp)

		vp = New StringValuePropertyInfo With {
			.Name = "OrganizationUnitId",
			.ColumnName = "ORG_UNIT_ID",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Organization Unit Id",
			.Description = "Organization Unit Id",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 8,
			.Capitalization = CapitalizationRuleEnum.Uppercase,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "ORG"
		}
		Schema.Add(vp)

		Dim sp As StringValuePropertyInfo
		' The sp and vp variables are reused for each new instance; each one is passed to
		' Schema.Add before the variable is reassigned, so no instance is added twice.
		sp = New StringValuePropertyInfo With {
			.Name = "ParentProduct",
			.ColumnName = "PARENT_PRODUCT",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Parent Product",
			.Description = "Parent Product",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 24,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "PRODUCT_CODE"
		}
		Schema.Add(sp)

		sp = New StringValuePropertyInfo With {
			.Name = "ProductCode",
			.ColumnName = "PRODUCT_CODE",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Product Code",
			.Description = "Product Code",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 24,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "PRODUCT_CODE"
		}
		Schema.Add(sp)

		vp = New StringValuePropertyInfo With {
			.Name = "Subsystem",
			.ColumnName = "SUBSYSTEM",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Subsystem",
			.Description = "Subsystem",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 4,
			.Capitalization = CapitalizationRuleEnum.Uppercase,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "SUBSYSTEM_CODE"
		}
		Schema.Add(vp)

		' Unlike OrderNumber, this column is not required and uses an empty padding prefix.
		sp = New StringValuePropertyInfo With {
			.Name = "InvoiceNumber",
			.ColumnName = "INVOICE_NO",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Invoice Number",
			.Description = "Invoice Number",
			.IsValueType = True,
			.MaxLength = 10,
			.PaddingDirection = StringPaddingDirectionEnum.Left,
			.PaddingCharacter = "0"c,
			.PaddingPrefix = "",
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "INVOICE_NO"
		}
		Schema.Add(sp)

		Dim dtp As DateValuePropertyInfo
		dtp = New DateValuePropertyInfo With {
			.Name = "InvoiceDate",
			.ColumnName = "INVOICE_DATE",
			.Type = GetType(Date),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Invoice Date",
			.Description = "Invoice Date",
			.IsValueType = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "datetime"
		}
		Schema.Add(dtp)

		dtp = New DateValuePropertyInfo With {
			.Name = "DueDate",
			.ColumnName = "DUE_DATE",
			.Type = GetType(Date),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Due Date",
			.Description = "Due Date",
			.IsValueType = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "datetime"
		}
		Schema.Add(dtp)

		Dim ip As IntegerValuePropertyInfo
		' The column name is in mixed case, unlike the other columns.
		ip = New IntegerValuePropertyInfo With {
			.Name = "NoOfDays",
			.ColumnName = "No_Of_Days",
			.Type = GetType(Integer),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "No Of Days",
			.Description = "No Of Days",
			.IsValueType = True,
			.MinValue = -99999,
			.MaxValue = 99999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "int"
		}
		Schema.Add(ip)

		Dim pp As DecimalValuePropertyInfo
		pp = New DecimalValuePropertyInfo With {
			.Name = "PayPriority",
			.ColumnName = "PAY_PRIORITY",
			.Type = GetType(Decimal),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Pay Priority",
			.Description = "Pay Priority",
			.IsValueType = True,
			.IsRequired = True,
			.MinValue = -999999,
			.MaxValue = 999999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "numeric"
		}
		Schema.Add(pp)

		' The only numeric property with an explicit DefaultValue, which is 0; its range is ten
		' nines either side of zero.
		Dim iqp As LongValuePropertyInfo = New LongValuePropertyInfo With {
			.Name = "OrderQuantity",
			.ColumnName = "ORDER_QTY",
			.Type = GetType(Long),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Order Quantity",
			.Description = "Order Quantity",
			.IsValueType = True,
			.IsRequired = True,
			.DefaultValue = 0,
			.MinValue = -9999999999,
			.MaxValue = 9999999999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "QUANTITY"
		}
		Schema.Add(iqp)

		sp = New StringValuePropertyInfo With {
			.Name = "Description",
			.ColumnName = "DESCRIPTION",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Description",
			.Description = "Description",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = 100,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "COMMENTS_SHORT"
		}
		Schema.Add(sp)

		' MaxLength comes from the application runtime parameters when the schema is built, so it
		' follows that setting rather than a fixed width.
		vp = New StringValuePropertyInfo With {
			.Name = "BillMasterCustomerId",
			.ColumnName = "BILL_MASTER_CUSTOMER_ID",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Bill Master Customer Id",
			.Description = "Bill Master Customer Id",
			.IsValueType = True,
			.IsRequired = True,
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
			.Capitalization = CapitalizationRuleEnum.Uppercase,
			.PaddingDirection = StringPaddingDirectionEnum.Left,
			.PaddingCharacter = "0"c,
			.PaddingPrefix = "",
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "CUSTOMER_ID"
		}
		Schema.Add(vp)

		ip = New IntegerValuePropertyInfo With {
			.Name = "BillSubCustomerId",
			.ColumnName = "BILL_SUB_CUSTOMER_ID",
			.Type = GetType(Integer),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Bill Sub Customer Id",
			.Description = "Bill Sub Customer Id",
			.IsValueType = True,
			.IsRequired = True,
			.MinValue = -999,
			.MaxValue = 999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "SUB_SEQUENCE"
		}
		Schema.Add(ip)

		' Key position 4; it has the same length, uppercase rule and zero padding as the bill-to
		' master id.
		vp = New StringValuePropertyInfo With {
			.Name = "ShipMasterCustomerId",
			.ColumnName = "SHIP_MASTER_CUSTOMER_ID",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Ship Master Customer Id",
			.Description = "Ship Master Customer Id",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 4,
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
			.Capitalization = CapitalizationRuleEnum.Uppercase,
			.PaddingDirection = StringPaddingDirectionEnum.Left,
			.PaddingCharacter = "0"c,
			.PaddingPrefix = "",
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "CUSTOMER_ID"
		}
		Schema.Add(vp)

		' Key position 5, sharing the -999 to 999 range of the bill-to sub id.
		ip = New IntegerValuePropertyInfo With {
			.Name = "ShipSubCustomerId",
			.ColumnName = "SHIP_SUB_CUSTOMER_ID",
			.Type = GetType(Integer),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Ship Sub Customer Id",
			.Description = "Ship Sub Customer Id",
			.IsValueType = True,
			.IsRequired = True,
			.KeyPosition = 5,
			.MinValue = -999,
			.MaxValue = 999,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "SUB_SEQUENCE"
		}
		Schema.Add(ip)

		sp = New StringValuePropertyInfo With {
			.Name = "PricingCurrencyCode",
			.ColumnName = "PRICING_CURRENCY_CODE",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Pricing Currency Code",
			.Description = "Pricing Currency Code",
			.IsValueType = True,
			.MaxLength = 6,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "CURRENCY"
		}
		Schema.Add(sp)

		dcp = New DecimalValuePropertyInfo With {
			.Name = "ExchangeRate",
			.ColumnName = "XRATE",
			.Type = GetType([Decimal]),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Exchange Rate",
			.Description = "Exchange Rate",
			.IsValueType = True,
			.IsRequired = True,
			.MinValue = -1000000000,
			.MaxValue = 1000000000,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "EXCHANGE_RATE"
		}
		Schema.Add(dcp)

		dtp = New DateValuePropertyInfo With {
			.Name = "ExchangeRateDate",
			.ColumnName = "XRATE_DATE",
			.Type = GetType(Date),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Exchange Rate Date",
			.Description = "Exchange Rate Date",
			.IsValueType = True,
			.IsRequired = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "datetime"
		}
		Schema.Add(dtp)

		Dim bp As BooleanValuePropertyInfo
		' The only Boolean column; it defaults to True.
		bp = New BooleanValuePropertyInfo With {
			.Name = "AllowPaymentFlag",
			.ColumnName = "ALLOW_PAYMENT_FLAG",
			.Type = GetType(Boolean),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Allow Payment Flag",
			.Description = "Allow Payment Flag",
			.IsValueType = True,
			.DefaultValue = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "YES_NO"
		}
		Schema.Add(bp)

		' Key positions 6 and 7 are string-typed amounts with a MaxLength of 8000, which is why
		' Fill takes them as String.
		sp = New StringValuePropertyInfo With {
			.Name = "BaseBalanceAmount",
			.ColumnName = "BASE_BALANCE_AMOUNT",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Base Balance Amount",
			.Description = "Base Balance Amount",
			.IsValueType = True,
			.KeyPosition = 6,
			.MaxLength = 8000,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "varchar"
		}
		Schema.Add(sp)

		sp = New StringValuePropertyInfo With {
			.Name = "BaseDeferredAmount",
			.ColumnName = "BASE_DEFERRED_AMOUNT",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Base Deferred Amount",
			.Description = "Base Deferred Amount",
			.IsValueType = True,
			.KeyPosition = 7,
			.MaxLength = 8000,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "varchar"
		}
		Schema.Add(sp)

		' This amount column and the next one have no MaxLength and no key position.
		sp = New StringValuePropertyInfo With {
			.Name = "ActualBalanceAmount",
			.ColumnName = "ACTUAL_BALANCE_AMOUNT",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Actual Balance Amount",
			.Description = "ActualBalanceAmount",
			.IsValueType = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "varchar"
		}
		Schema.Add(sp)

		sp = New StringValuePropertyInfo With {
			.Name = "OrderCurrency",
			.ColumnName = "order_currency",
			.Type = GetType(String),
			.PropertyType = PropertyTypeEnum.ValueProperty,
			.Caption = "Order Currency",
			.Description = "This value property provides OrderMater Currency.",
			.IsValueType = True,
			.AccessModifier = AccessModifiers.ReadOnly,
			.TypeRef = "varchar"
		}
		Schema.Add(sp)

		Dim cp As CodePropertyInfo
		' Code properties carry an AppCode type plus a "Type" parameter naming the code set, here
		' LINE_STATUS, that the value belongs to.
		cp = New CodePropertyInfo With {
			.Name = "LineStatusCode",
			.ColumnName = "LINE_STATUS_CODE",
			.IsValueType = True,
			.PropertyType = PropertyTypeEnum.CodeProperty,
			.Type = GetType(AppCode),
			.Caption = "Line Status Code",
			.Description = "Line Status Code",
			.IsRequired = True,
			.AccessModifier = AccessModifiers.ReadOnly
		}
		cp.Parameters.Add(New CodeParameter("Type", "LINE_STATUS", False))
		Schema.Add(cp)

		cp = New CodePropertyInfo With {
			.Name = "FulfillStatusCode",
			.ColumnName = "FULFILL_STATUS_CODE",
			.IsValueType = True,
			.PropertyType = PropertyTypeEnum.CodeProperty,
			.Type = GetType(AppCode),
			.Caption = "Fulfill Status Code",
			.Description = "Fulfill Status Code",
			.IsRequired = True,
			.AccessModifier = AccessModifiers.ReadOnly
		}
		cp.Parameters.Add(New CodeParameter("Type", "FULFILL_STATUS", False))
		Schema.Add(cp)

		cp = New CodePropertyInfo With {
			.Name = "CurrencyCode",
			.ColumnName = "CURRENCY_CODE",
			.IsValueType = True,
			.PropertyType = PropertyTypeEnum.CodeProperty,
			.Type = GetType(AppCode),
			.Caption = "Currency Code",
			.Description = "Currency Code",
			.IsRequired = True,
			.AccessModifier = AccessModifiers.ReadOnly
		}
		cp.Parameters.Add(New CodeParameter("Type", "CURRENCY", False))
		Schema.Add(cp)

		' Among the four code properties, only AutoPayMethodCode is not marked required.
		cp = New CodePropertyInfo With {
			.Name = "AutoPayMethodCode",
			.ColumnName = "AUTO_PAY_METHOD_CODE",
			.IsValueType = True,
			.PropertyType = PropertyTypeEnum.CodeProperty,
			.Type = GetType(AppCode),
			.Caption = "Auto Pay Method Code",
			.Description = "Auto Pay Method Code",
			.AccessModifier = AccessModifiers.ReadOnly
		}
		cp.Parameters.Add(New CodeParameter("Type", "AUTO_PAY_METHOD", False))
		Schema.Add(cp)

		' The schema takes effect only once it is registered here, after all of its properties
		' have been added.
		Schemas.Add(Schema)
	End Sub

	''' <summary>
	''' Returns the item type's property descriptors; this is shared, so it can be called without an
	''' instance.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim ObjectType = App.GetAPITypeForInterface(GetType(IWebOrderBalanceView))
		' FlattenHierarchy lets an inherited public static PropertyDescriptors be found. If more
		' than one public static overload with that name exists, GetMethod throws
		' AmbiguousMatchException.
		Dim Method = ObjectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
		If Method Is Nothing Then
			' When the item type offers no such method, the result falls back to standard
			' component-model discovery of its properties.
			Return System.ComponentModel.TypeDescriptor.GetProperties(ObjectType)
		Else
			' The target is Nothing because the method is static, and no arguments are passed, so
			' a parameterless signature is expected.
			Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function

End Class
End Namespace
