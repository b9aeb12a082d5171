Namespace OrderInfo
	<System.Serializable(),
		System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True),
		System.ComponentModel.Description("A collection of Order History View objects")>
	Public Class OrderHistoryViewList
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList

		''' <summary>
		''' Nothing in this class assigns these totals, so they read 0 unless other code in the
		''' assembly sets them. Being Friend is what allows that.
		''' </summary>
		Friend _TotalActualAmount As Decimal
		Friend _TotalOpenBalance As Decimal

		' Constructors
		Public Sub New()
			MyBase.New()
		End Sub
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' If the base constructor stores this name, it is kept, because InitializeClass only
		''' assigns the default name when Name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Deserialization calls this constructor, so its signature must stay exactly
		''' (SerializationInfo, StreamingContext).
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		' Initialize class (override). Called when a new instance of the class is created, either via the constructor (New statement) or via one of 
		' the 'Create' methods.
		Protected Overrides Sub InitializeClass()

			' Set object name
			If Me.Name.Length = 0 Then Me.Name = "OrderHistoryViewList"

			' Set type properties for type resolution methods in the base class. 
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
			' InitializeSchema builds Schema.Name from _ListInterface.FullName, so this field must
			' be set before the schema is built. The concrete list and item types come from App at
			' run time and are not fixed in this class.
			Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderHistoryViewList)
			Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderHistoryView)
			Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

		' Overriden Item property(Integer) improves performance slightly
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderHistoryView Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.Item
			Get
				' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers
				' must test the result. Both comparisons are evaluated because And does not
				' short-circuit, which costs nothing here.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderHistoryView)
				Else
					Return Nothing
				End If
			End Get
		End Property

		' Fill method (using criteria)
		Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal RecordType As String, ByVal OrderLineNumber As Decimal, ByVal OpenBalance As Decimal) Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.Fill
			' Reset clears criteria left from an earlier call, so criteria never pile up across
			' repeated Fill calls.
			Me.Filter.Reset()
			Me.Filter.Add("OrderNumber", OrderNumber)
			' Every call adds all four criteria, so a zero line number or zero balance is still
			' sent as "0" and never left out. CStr formats the decimal with the current culture,
			' so 2.5 becomes "2.5" or "2,5" depending on the thread's culture.
			Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
			Me.Filter.Add("OpenBalance", CStr(OpenBalance))
			Me.Filter.Add("RecordType", RecordType)
			' The filter must be complete before this call, because the parameterless Fill loads
			' with whatever Filter holds at that moment.
			MyBase.Fill()
		End Sub

		' Type-safe Add method (strongly typed)
		Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderHistoryView) As Integer Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.Add
			' The item is cast to IBusinessObject. An object that implements IOrderHistoryView but
			' not IBusinessObject throws InvalidCastException here.
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))

			' Return index of current item
			Return Me.Count - 1
		End Function

		' Type-safe AddNew() method
		Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderHistoryView Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.AddNew
			' The cast reaches BindingList.AddNew itself. Calling AddNew on Me here would bind to
			' this same overload and recurse. The cast throws InvalidCastException if the base
			' collection is not a BindingList(Of IBusinessObject).
			Return CType(CType(Me, System.ComponentModel.BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew, CALNENIX.API.OrderInfo.IOrderHistoryView)
		End Function

		' CreateNew() method
		Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderHistoryView Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.CreateNew
			Dim NewObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			' The flag marks the object as new. This path does not go through BindingList.AddNew,
			' unlike AddNew above.
			NewObject.IsNewObjectFlag = True
			Return CType(NewObject, CALNENIX.API.OrderInfo.IOrderHistoryView)
		End Function

		' Remove method(Item)
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderHistoryView) Implements CALNENIX.API.OrderInfo.IOrderHistoryViewList.Remove
			' Same cast rule as Add: the item must also implement IBusinessObject.
			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

		' Total actual amount
		Public Overridable ReadOnly Property TotalActualAmount() As Decimal
			Get
				' Returns the stored value. Adding or removing items through this class does not
				' recompute it.
				Return _TotalActualAmount
			End Get
		End Property

		' Total open balance
		Public Overridable ReadOnly Property TotalOpenBalance() As Decimal
			Get
				' Like TotalActualAmount, this is a stored value and is not summed from the loaded
				' lines.
				Return _TotalOpenBalance
			End Get
		End Property

		' Returns the class schema 
Protected Overrides Sub InitializeSchema()

    '' Declare and create a new schema object. Note that the schema object is returned as an ISchema interface.
    Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()

    ' Set schema properties
    Schema.Name = Me._ListInterface.FullName
    ' Schema.Name above depends on InitializeClass having already set _ListInterface.
    Schema.ItemCaption = "Order History View"

    ' The following properties are optional

    ' Specifies which table to use as the primary table if more than one table.
    Schema.TableName = "ORD_ORDER_HISTORY_VW"

    ' Redefine this property in a derived class and set to True to use the primary search group only when determining duplicate records. This property
    ' is only valid in derived classes.
    Schema.UsePrimarySearchGroup = False

	' Specifies the type of database object (table, view, etc.) represented by this schema.
	Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

	' These variables are reused for several properties, and each reuse starts with a New
	' instance. Reassigning without New would make the next With block edit a property info that
	' Schema.Add already holds.
	Dim stpInfo As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo1 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo2 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim lnpInfo As CALNENIX.API.Core.LongValuePropertyInfo
	Dim stpInfo3 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo4 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo5 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim inpInfo As CALNENIX.API.Core.IntegerValuePropertyInfo
	Dim dpInfo As CALNENIX.API.Core.DateValuePropertyInfo
	Dim dpInfo1 As CALNENIX.API.Core.DateValuePropertyInfo
	Dim stpInfo10 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim boolpInfo As CALNENIX.API.Core.BooleanValuePropertyInfo
	Dim boolpInfo1 As CALNENIX.API.Core.BooleanValuePropertyInfo
	Dim dcpInfoa As CALNENIX.API.Core.DecimalValuePropertyInfo
	Dim stpInfo11 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo12 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim dcpInfo As CALNENIX.API.Core.DecimalValuePropertyInfo
	Dim dpInfo1a As CALNENIX.API.Core.DateValuePropertyInfo
	Dim dcpInfo1 As CALNENIX.API.Core.DecimalValuePropertyInfo
	Dim stpInfo13 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim lnpInfo1 As CALNENIX.API.Core.LongValuePropertyInfo
	Dim stpInfo14 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo15 As CALNENIX.API.Core.StringValuePropertyInfo
	Dim stpInfo16 As CALNENIX.API.Core.StringValuePropertyInfo
	' ********* PROPERTIES *********

'<property group="Miscellaneous">:[4] VB.NET
'<property name="OrderDate">:[4]
'<property type="Date">:[4]
'<property propertyType="PropertyTypeEnum.Value">:[4]
dpInfo1 = New CALNENIX.API.Core.DateValuePropertyInfo()
With dpInfo1
.Name = "OrderDate"
' Inside each With block the named variable and the With target are the same object. A copied
' block must rename both, or it writes this column name onto another property's info.
dpInfo1.ColumnName = "ORDER_DATE"
.Type = GetType(System.DateTime)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Order Date"
.Description = "This value property displays the order date."
.IsValueType = True
.IsRequired = True
' Like every property in this schema, this is read-only; the schema describes a database view
' (DatabaseObjectType View).
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "datetime"
End With
Schema.Add(dpInfo1)
'</property name="OrderDate">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[5] VB.NET
'<property name="ParentProduct">:[5]
'<property type="String">:[5]
'<property propertyType="PropertyTypeEnum.Value">:[5]
stpInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo
.Name = "ParentProduct"
stpInfo.ColumnName = "PARENT_PRODUCT"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Parent Product"
.Description = "This value property displays the parent product."
.IsValueType = True
.IsRequired = True
.MaxLength = 24
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "PRODUCT_CODE"
End With
Schema.Add(stpInfo)
'</property name="ParentProduct">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[6] VB.NET
'<property name="ProductCode">:[6]
'<property type="String">:[6]
'<property propertyType="PropertyTypeEnum.Value">:[6]
stpInfo1 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo1
.Name = "ProductCode"
stpInfo1.ColumnName = "PRODUCT_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Product Code"
.Description = "This value property displays the product code."
.IsValueType = True
.IsRequired = True
.MaxLength = 24
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "PRODUCT_CODE"
End With
Schema.Add(stpInfo1)
'</property name="ProductCode">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[11] VB.NET
'<property name="Subsystem">:[11]
'<property type="String">:[11]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[11]
'<property propertyType="PropertyTypeEnum.Value">:[11]
stpInfo2 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo2
.Name = "Subsystem"
stpInfo2.ColumnName = "SUBSYSTEM"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Subsystem"
.Description = "This value property displays the subsystem."
.IsValueType = True
.IsRequired = True
.MaxLength = 4
' Values are upper-cased and limited to 4 characters.
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "SUBSYSTEM_CODE"
End With
Schema.Add(stpInfo2)
'</property name="Subsystem">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[13] VB.NET
'<property name="ShortName">:[13]
'<property type="String">:[13]
'<property propertyType="PropertyTypeEnum.Value">:[13]
stpInfo3 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo3
.Name = "ShortName"
stpInfo3.ColumnName = "SHORT_NAME"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Product Name"
.Description = "This value property displays the product 'short name.'"
.IsValueType = True
.IsRequired = True
.MaxLength = 50
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "MEDIUM_DESCRIPTION"
End With
Schema.Add(stpInfo3)
'</property name="ShortName">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[14] VB.NET
'<property name="OrderNumber">:[14]
'<property type="String">:[14]
'<property propertyType="PropertyTypeEnum.Value">:[14]
'<property mask="MaskTypeEnum.Numeric">:[14]
'<property keyPosition="1">:[14]
stpInfo4 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo4
.Name = "OrderNumber"
stpInfo4.ColumnName = "ORDER_NO"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Order Number"
.Description = "This value property displays the order number."
.IsValueType = True
.IsRequired = True
' OrderNumber, OrderLineNumber and OpenBalance hold key positions 1 to 3, and RecordType is also
' given position 1. Fill filters on these same four columns.
.KeyPosition = 1
.MaxLength = 10
' Order numbers are padded on the left with '0' up to MaxLength 10, together with PaddingPrefix
' "1". InvoiceNumber uses the same padding with an empty prefix, so the two are not formatted
' alike.
.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
.PaddingCharacter = "0"c
.PaddingPrefix = "1"
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "ORDER_NO"
End With
Schema.Add(stpInfo4)
'</property name="OrderNumber">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[15] VB.NET
'<property name="OrderLineNumber">:[15]
'<property type="Decimal">:[15]
'<property propertyType="PropertyTypeEnum.Value">:[15]
'<property minValue="-999">:[15]
'<property maxValue="999">:[15]
'<property keyPosition="2">:[14]
dcpInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo()
With dcpInfo
.Name = "OrderLineNumber"
dcpInfo.ColumnName = "ORDER_LINE_NO"
.Type = GetType(Decimal)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Line"
.Description = "This value property displays the order line number."
.IsValueType = True
.IsRequired = True
.KeyPosition = 2
' The range allows negative line numbers down to -999.
.MinValue = -999
.MaxValue = 999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "numeric"
End With
Schema.Add(dcpInfo)
'</property name="OrderLineNumber">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[16] VB.NET
'<property name="ActualTotalAmount">:[16]
'<property type="Decimal">:[16]
'<property propertyType="PropertyTypeEnum.Value">:[16]
dcpInfoa = New CALNENIX.API.Core.DecimalValuePropertyInfo()
With dcpInfoa
.Name = "ActualTotalAmount"
dcpInfoa.ColumnName = "ACTUAL_TOTAL_AMOUNT"
.Type = GetType(Decimal)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Actual Total Amount"
.Description = "This value property displays the actual total amount."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "AMOUNT"
End With
Schema.Add(dcpInfoa)
'</property name="ActualTotalAmount">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[17] VB.NET
'<property name="OpenBalance">:[17]
'<property type="Decimal">:[17]
'<property propertyType="PropertyTypeEnum.Value">:[17]
'<property keyPosition="3">:[14]
dcpInfo1 = New CALNENIX.API.Core.DecimalValuePropertyInfo()
With dcpInfo1
.Name = "OpenBalance"
dcpInfo1.ColumnName = "OPEN_BALANCE"
.Type = GetType(Decimal)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Open Balance"
.Description = "This value property displays the open balence."
.IsValueType = True
' OpenBalance is a key column but, unlike the other key columns, is not marked required.
.KeyPosition = 3
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "AMOUNT"
End With
Schema.Add(dcpInfo1)
'</property name="OpenBalance">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[18] VB.NET
'<property name="BalLessDefinitionReceipt">:[18]
'<property type="Decimal">:[18]
'<property propertyType="PropertyTypeEnum.Value">:[18]
dcpInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo()
With dcpInfo
.Name = "BalLessDefinitionReceipt"
dcpInfo.ColumnName = "BAL_LESS_DEF_RCPT"
.Type = GetType(Decimal)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Balance Less Deferred Receipt"
.Description = "This value property displays the balance after having subtracted the deferred receipt."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "AMOUNT"
End With
Schema.Add(dcpInfo)
'</property name="BalLessDefinitionReceipt">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[19] VB.NET
'<property name="BillMasterCustomerId">:[19]
'<property type="String">:[19]
'<property propertyType="PropertyTypeEnum.Value">:[19]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[19]
stpInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo
.Name = "BillMasterCustomerId"
stpInfo.ColumnName = "BILL_MASTER_CUSTOMER_ID"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Bill-To ID"
.Description = "This value property displays the bill-to customer ID."
.IsValueType = True
.IsRequired = True
' The maximum length comes from a runtime parameter read when the schema is built. Customer ID
' length is therefore set per installation, not fixed here.
.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
.PaddingCharacter = "0"c
.PaddingPrefix = ""
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CUSTOMER_ID"
End With
Schema.Add(stpInfo)
'</property name="BillMasterCustomerId">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[20] VB.NET
'<property name="BillSubCustomerId">:[20]
'<property type="Integer">:[20]
'<property propertyType="PropertyTypeEnum.Value">:[20]
'<property minValue="-999">:[20]
'<property maxValue="999">:[20]
inpInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
With inpInfo
.Name = "BillSubCustomerId"
inpInfo.ColumnName = "BILL_SUB_CUSTOMER_ID"
.Type = GetType(System.Int32)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Sub ID"
.Description = "This value property displays the bill-to subcustomer ID."
.IsValueType = True
.IsRequired = True
' Sub IDs use the same -999 to 999 range as line numbers.
.MinValue = -999
.MaxValue = 999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "SUB_SEQUENCE"
End With
Schema.Add(inpInfo)
'</property name="BillSubCustomerId">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[21] VB.NET
'<property name="ShipMasterCustomerId">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the ship-to customer ID.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo1 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo1
.Name = "ShipMasterCustomerId"
stpInfo1.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Ship-To ID"
.Description = "This value property displays the ship-to customer ID."
.IsValueType = True
.IsRequired = True
.MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
.PaddingCharacter = "0"c
.PaddingPrefix = ""
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CUSTOMER_ID"
End With
Schema.Add(stpInfo1)
'</property name="ShipMasterCustomerId">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[22] VB.NET
'<property name="ShipSubCustomerId">:[2]
'<property type="Integer">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property minValue="-999">:[2]
'<property maxValue="999">:[2]
'<property toolTip="This value property displays the ship-to subcustomer ID.">:[2]
inpInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
With inpInfo
.Name = "ShipSubCustomerId"
inpInfo.ColumnName = "SHIP_SUB_CUSTOMER_ID"
.Type = GetType(System.Int32)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Sub ID"
.Description = "This value property displays the ship-to subcustomer ID."
.IsValueType = True
.IsRequired = True
.MinValue = -999
.MaxValue = 999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "SUB_SEQUENCE"
End With
Schema.Add(inpInfo)
'</property name="ShipSubCustomerId">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[23] VB.NET
'<property name="LineStatusDescription">:[3]
'<property type="String">:[3]
'<property propertyType="PropertyTypeEnum.Value">:[3]
'<property toolTip="This value property displays the line status description.">:[3]
'<property purpose="PurposeEnum.NotSet">:[3]
stpInfo10 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo10
.Name = "LineStatusDescription"
stpInfo10.ColumnName = "LINE_STATUS_DESC"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Line Status"
.Description = "This value property displays the line status description."
.IsValueType = True
' Both status description columns allow up to 8000 characters.
.MaxLength = 8000
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo10)
'</property name="LineStatusDescription">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[24] VB.NET
'<property name="FulFillStatusDescription">:[3]
'<property type="String">:[3]
'<property propertyType="PropertyTypeEnum.Value">:[3]
'<property toolTip="This value property display Fulfill status description.">:[3]
'<property purpose="PurposeEnum.NotSet">:[3]
stpInfo11 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo11
.Name = "FulfillStatusDescription"
stpInfo11.ColumnName = "FULFILL_STATUS_DESC"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Fulfill Status"
.Description = "This value property displays the fulfill status description."
.IsValueType = True
.MaxLength = 8000
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo11)
'</property name="FulFillStatusDescription">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[25] VB.NET
'<property name="InvoiceNumber">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property mask="MaskTypeEnum.Numeric">:[2]
'<property toolTip="This value property displays the invoice number.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo12 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo12
.Name = "InvoiceNumber"
stpInfo12.ColumnName = "INVOICE_NO"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Invoice Number"
.Description = "This value property displays the invoice number."
.IsValueType = True
.MaxLength = 10
.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
.PaddingCharacter = "0"c
.PaddingPrefix = ""
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "INVOICE_NO"
End With
Schema.Add(stpInfo12)
'</property name="InvoiceNumber">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[26] VB.NET
'<property name="OrganizationId">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the Organization Id.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo13 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo13
.Name = "OrganizationId"
stpInfo13.ColumnName = "ORG_ID"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Organization"
.Description = "This value property displays the organization ID."
.IsValueType = True
.IsRequired = True
.MaxLength = 8
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "ORG"
End With
Schema.Add(stpInfo13)
'</property name="OrganizationId">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[27] VB.NET
'<property name="OrganizationUnitId">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the Org Unit Id.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo14 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo14
.Name = "OrganizationUnitId"
stpInfo14.ColumnName = "ORG_UNIT_ID"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Org Unit"
.Description = "This value property displays the Org Unit Id."
.IsValueType = True
.IsRequired = True
.MaxLength = 8
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "ORG"
End With
Schema.Add(stpInfo14)
'</property name="OrganizationUnitId">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[28] VB.NET
'<property name="FulfillStatusCode">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the Order Fulfill status.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo15 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo15
.Name = "FulfillStatusCode"
stpInfo15.ColumnName = "FULFILL_STATUS_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Fulfill Status"
.Description = "This value property displays the fulfill status code."
.IsValueType = True
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo15)
'</property name="FulfillStatusCode">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[29] VB.NET
'<property name="LineStatusCode">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the Order Line status.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo16 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo16
.Name = "LineStatusCode"
stpInfo16.ColumnName = "LINE_STATUS_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Line Status"
.Description = "This value property displays the line status code."
.IsValueType = True
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo16)
'</property name="LineStatusCode">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[30] VB.NET
'<property name="OrderStatusCode">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[2]
'<property toolTip="This value property displays the Order status.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
stpInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo
.Name = "OrderStatusCode"
stpInfo.ColumnName = "ORDER_STATUS_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Order Status"
.Description = "This value property displays the order status code."
.IsValueType = True
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo)
'</property name="OrderStatusCode">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[31] VB.NET
'<property name="ProductId">:[2]
'<property type="Long">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property minValue="0">:[2]
'<property maxValue="999999999999">:[2]
'<property toolTip="This value property displays the Product ID.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
lnpInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
With lnpInfo
.Name = "ProductId"
lnpInfo.ColumnName = "PRODUCT_ID"
.Type = GetType(Long)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Product ID"
.Description = "This value property displays the product ID."
.IsValueType = True
.MinValue = 0
' Twelve nines, about 1e12, is past the Int32 maximum of 2,147,483,647, which is why this property
' is Long.
.MaxValue = 999999999999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "NUMERIC_ID"
End With
Schema.Add(lnpInfo)
'</property name="ProductId">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[32] VB.NET
'<property name="CycleBeginDate">:[2]
'<property type="Date">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
dpInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
With dpInfo
.Name = "CycleBeginDate"
dpInfo.ColumnName = "CYCLE_BEGIN_DATE"
.Type = GetType(System.DateTime)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Cycle Begin Date"
.Description = "This value property displays the cycle begin date."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "datetime"
End With
Schema.Add(dpInfo)
'</property name="CycleBeginDate">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[33] VB.NET
'<property name="CustomerName">:[2]
'<property type="String">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property toolTip="This value property displays the customer's name.">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
'<property caption="">:[2]
stpInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo
.Name = "CustomerName"
stpInfo.ColumnName = "LABEL_NAME"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = ""
.Description = "This value property displays the customer's name."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo)
'</property name="CustomerName">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[34] VB.NET
'<property name="AdvContractID">:[2]
'<property type="Long">:[2]
'<property propertyType="PropertyTypeEnum.Value">:[2]
'<property minValue="0">:[2]
'<property maxValue="999999999999">:[2]
'<property purpose="PurposeEnum.NotSet">:[2]
lnpInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
With lnpInfo
.Name = "AdvContractID"
lnpInfo.ColumnName = "ADV_CONTRACT_ID"
.Type = GetType(Long)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Contract ID"
.Description = "This value property displays the advertising contract ID."
.IsValueType = True
.MinValue = 0
.MaxValue = 999999999999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "NUMERIC_ID"
End With
Schema.Add(lnpInfo)
'</property name="AdvContractID">:[3]
'</property group="Miscellaneous">:[1]
'<property group="Miscellaneous">:[35] VB.NET
'<property name="BillLabelName">:[3]
'<property type="String">:[3]
'<property propertyType="PropertyTypeEnum.Value">:[3]
'<property toolTip="This value property displays the Bill to customers label name.">:[3]
'<property purpose="PurposeEnum.NotSet">:[3]
stpInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo
.Name = "BillLabelName"
stpInfo.ColumnName = "BILL_LABEL_NAME"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Bill Label Name"
.Description = "This value property displays the bill-to customer's label name."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo)
'</property name="BillLabelName">:[4]
'</property group="Miscellaneous">:[1]
'<property group="Miscellaneous">:[36] VB.NET
'<property name="RateStructure">:[36]
'<property type="String">:[36]
'<property propertyType="PropertyTypeEnum.Value">:[36]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[36]
stpInfo4 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo4
.Name = "RateStructure"
stpInfo4.ColumnName = "RATE_STRUCTURE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Rate Structure"
.Description = "This value property displays the rate structure."
.IsValueType = True
.IsRequired = True
.MaxLength = 24
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo4)
'</property name="RateStructure">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[37] VB.NET
'<property name="RateCode">:[37]
'<property type="String">:[37]
'<property propertyType="PropertyTypeEnum.Value">:[37]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[37]
stpInfo5 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo5
.Name = "RateCode"
stpInfo5.ColumnName = "RATE_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "RateCode"
.Description = "This value property displays the rate code."
.IsValueType = True
.IsRequired = True
.MaxLength = 24
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo5)
'</property name="RateCode">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[38] VB.NET
'<property name="IsDonationFlag">:[38]
'<property type="Boolean">:[38]
'<property propertyType="PropertyTypeEnum.Value">:[38]
'<property defaultValue="True">:[38]
boolpInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo()
With boolpInfo
.Name = "IsDonationFlag"
boolpInfo.ColumnName = "DONATION_FLAG"
.Type = GetType(Boolean)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Is a Donation"
.Description = "This value property displays if the order was a donation or not."
.IsValueType = True
' The donation flag defaults to True, the opposite of IssuesArchivedFlag below.
.DefaultValue = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "YES_NO"
End With
Schema.Add(boolpInfo)
'</property name="IsDonationFlag">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[39] VB.NET
'<property name="IssuesArchivedFlag">:[39]
'<property type="Boolean">:[39]
'<property propertyType="PropertyTypeEnum.Value">:[39]
'<property defaultValue="False">:[39]
boolpInfo1 = New CALNENIX.API.Core.BooleanValuePropertyInfo()
With boolpInfo1
.Name = "IssuesArchivedFlag"
boolpInfo1.ColumnName = "ISSUES_ARCHIVED_FLAG"
.Type = GetType(Boolean)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Issues Archived"
.Description = "This value property displays if the subscriptions have been purged or not.."
.IsValueType = True
.DefaultValue = False
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "YES_NO"
End With
Schema.Add(boolpInfo1)
'</property name="IssuesArchivedFlag">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[40] VB.NET
'<property name="ProductTypeCode">:[40]
'<property type="String">:[40]
'<property propertyType="PropertyTypeEnum.Value">:[40]
'<property capitalization="CapitalizationRuleEnum.UpperCase">:[40]
stpInfo1 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo1
.Name = "ProductTypeCode"
stpInfo1.ColumnName = "PRODUCT_TYPE_CODE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Product Type"
.Description = "This value property displays the product type."
.IsValueType = True
.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "CODE_CODE"
End With
Schema.Add(stpInfo1)
'</property name="ProductTypeCode">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[41] VB.NET
'<property name="ProductTypeDescription">:[41]
'<property type="String">:[41]
'<property propertyType="PropertyTypeEnum.Value">:[41]
stpInfo11 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo11
.Name = "ProductTypeDescription"
stpInfo11.ColumnName = "PRODUCT_TYPE_DESC"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "ProductType"
.Description = "This value property displays the product type description."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo11)
'</property name="ProductTypeDescription">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[42] VB.NET
'<property name="RecordType">:[42]
'<property type="String">:[42]
'<property propertyType="PropertyTypeEnum.Value">:[42]
'<property keyPosition="1">:[42]
'<property maxLength="1">:[42]
'<property purpose="PurposeEnum.NotSet">:[42]
'<property isAvailableforAdvancedSearch="True">:[42]
stpInfo10 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo10
.Name = "RecordType"
stpInfo10.ColumnName = "RECORD_TYPE"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Record Type"
.Description = "This value property displays the record type."
.IsValueType = True
.IsRequired = True
.KeyPosition = 1
' One character only. Fill passes its RecordType argument through without trimming or padding.
.MaxLength = 1
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "char"
' RecordType is the only property in this schema offered for advanced search.
.IsAvailableforAdvancedSearch = True
End With
Schema.Add(stpInfo10)
'</property name="RecordType">:[0]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[43] VB.NET
'<property name="EmployerName">:[43]
'<property type="String">:[43]
'<property propertyType="PropertyTypeEnum.Value">:[43]
stpInfo3 = New CALNENIX.API.Core.StringValuePropertyInfo()
With stpInfo3
.Name = "EmployerName"
stpInfo3.ColumnName = "EMPLOYER_NAME"
.Type = GetType(String)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Employer Name"
.Description = "This value property displays the name of the employer."
.IsValueType = True
.MaxLength = 50
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "varchar"
End With
Schema.Add(stpInfo3)
'</property name="EmployerName">:[4]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[43] VB.NET
'<property name="OrderQuantity">:[43]
'<property type="Long">:[43]
'<property default="0">:[43]
'<property minValue="-9999999999">:[43]
'<property maxValue="9999999999">:[43]
'<property propertyType="PropertyTypeEnum.Value">:[43]
'<property toolTip="This value property displays the order quanitity.">:[43]
'<property purpose="PurposeEnum.NotSet">:[43]
lnpInfo1 = New CALNENIX.API.Core.LongValuePropertyInfo()
With lnpInfo1
.Name = "OrderQuantity"
' The column name is written in lower case, unlike the other columns in this schema.
lnpInfo1.ColumnName = "order_qty"
.Type = GetType(Long)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Order Quantity"
.Description = "This value property displays the order quanitity."
.IsValueType = True
.IsRequired = True
' The default of 0 lies inside the allowed range and gives this required column a value.
.DefaultValue = 0
' Ten digits each way: 9,999,999,999 exceeds the Int32 maximum of 2,147,483,647, so both the
' literal and the property are Long.
.MinValue = -9999999999
.MaxValue = 9999999999
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "QUANTITY"
End With
Schema.Add(lnpInfo1)
'</property name="OrderQuantity">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[43] VB.NET
'<property name="InvoiceDate">:[43]
'<property type="Date">:[43]
'<property propertyType="PropertyTypeEnum.Value">:[43]
'<property toolTip="The date the order line was Invoiced">:[43]
'<property purpose="PurposeEnum.NotSet">:[43]
dpInfo1a = New CALNENIX.API.Core.DateValuePropertyInfo()
With dpInfo1a
.Name = "InvoiceDate"
dpInfo1a.ColumnName = "INVOICE_DATE"
.Type = GetType(System.DateTime)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Invoice Date"
.Description = "The date the order line was Invoiced"
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
' The TypeRef is "date" here but "datetime" for OrderDate and CycleBeginDate; all three still map
' to System.DateTime.
.TypeRef = "date"
End With
Schema.Add(dpInfo1a)
'</property name="InvoiceDate">:[3]
'</property group="Miscellaneous">:[0]
'<property group="Miscellaneous">:[43] VB.NET
'<property name="LineBalance">:[3]
'<property type="Decimal">:[3]
'<property propertyType="PropertyTypeEnum.Value">:[3]
dcpInfo1 = New CALNENIX.API.Core.DecimalValuePropertyInfo()
With dcpInfo1
.Name = "LineBalance"
dcpInfo1.ColumnName = "LINE_BALANCE"
.Type = GetType(Decimal)
.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
.Caption = "Line Balance"
.Description = "This value property displays the line balance."
.IsValueType = True
.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
.TypeRef = "AMOUNT"
End With
Schema.Add(dcpInfo1)
'</property name="LineBalance">:[4]
'</property group="Miscellaneous">:[0]

	Schemas.Add(Schema)

End Sub


		''' <summary>
		''' Shared, so it needs no list instance. It resolves the concrete item type and prefers
		''' that type's own PropertyDescriptors method.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim classType As System.Type
			classType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderHistoryView))
			Dim m As System.Reflection.MethodInfo
			' FlattenHierarchy also finds a public static PropertyDescriptors declared on a base
			' class. GetMethod throws AmbiguousMatchException if more than one public static
			' overload of that name exists.
			m = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static)
			If m Is Nothing Then
				' Without such a method, the descriptors come from ordinary type reflection over
				' the concrete item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
			Else
				' Invoke with no arguments requires a static, parameterless method. A method with
				' parameters makes Invoke throw TargetParameterCountException, and any other
				' return type makes the cast fail.
				Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function


	End Class
End Namespace
