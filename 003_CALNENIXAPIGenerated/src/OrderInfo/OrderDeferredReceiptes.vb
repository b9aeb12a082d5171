' Holds a bindable list of deferred-receipt items for an order line and describes how those items
' map to the ORDER_DEFERRED_RECEIPTS table. InitializeClass fixes the list and item interfaces and
' resolves their concrete types through App, and InitializeSchema then builds the column metadata
' and registers it in Schemas. The typed Item, Add, AddNew, CreateNew and Remove members wrap the
' untyped base members and cast to IOrderDeferredReceipts. Fill selects rows by loading all four
' key fields into the shared Filter before calling the base Fill. PropertyDescriptors defers to
' the item type's own descriptor method when that type has one.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared
Imports System.ComponentModel

Namespace OrderInfo

<Serializable(), System.ComponentModel.Description("A collection of Order Deferred Receipts objects"), ListBindable(True), Bindable(True)> _
Public Class OrderDeferredReceiptes
	Inherits BusinessObjectCollection
	Implements API.OrderInfo.IOrderDeferredReceiptes

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Setting the name only when it is empty keeps a name passed to the (Name, ParentObject)
	''' constructor. The interface fields must be set before the two lookups, because each lookup
	''' reads the interface just assigned.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then Me.Name = "OrderDeferredReceiptes"
		CALNENIXNamespace = NamespaceEnum.OrderInfo
		_ListInterface = GetType(API.OrderInfo.IOrderDeferredReceiptes)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(API.OrderInfo.IOrderDeferredReceipts)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' An out-of-range index returns Nothing instead of raising an error: with three items, index 3
	''' or -1 both return Nothing. Both bounds checks are evaluated, since And does not
	''' short-circuit.
	''' </summary>
	Public ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDeferredReceipts Implements API.OrderInfo.IOrderDeferredReceiptes.Item
		Get
			If ((nIndex >= 0) And (nIndex < Me.Items.Count)) Then
				Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderDeferredReceipts)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' The four arguments are exactly the fields with KeyPosition 1 to 4 in the schema, so the
	''' filter names one receipt by its full key. Reset comes first so criteria from an earlier Fill
	''' do not carry over. Numbers go in as text, so OrderLineNumber 2 becomes "2".
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal DeferredAuthReference As String, ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal DeferredReceiptNumber As Long)
		Me.Filter.Reset()
		Me.Filter.Add("DeferredAuthReference", DeferredAuthReference)
		Me.Filter.Add("OrderNumber", OrderNumber)
		Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
		Me.Filter.Add("DeferredReceiptNumber", CStr(DeferredReceiptNumber))
		Me.Fill()
	End Sub

	''' <summary>
	''' Returns Count - 1, the last position, as the new item's index; adding to an empty collection
	''' returns 0.
	''' </summary>
	Public Overloads Function Add(ByVal Item As API.OrderInfo.IOrderDeferredReceipts) As Integer Implements API.OrderInfo.IOrderDeferredReceiptes.Add
		MyBase.Add(CType(Item, IBusinessObject))
		Return Me.Count - 1
	End Function

	''' <summary>
	''' Shadows hides the untyped base AddNew and returns the base result cast to the item
	''' interface.
	''' </summary>
	Public Shadows Function AddNew() As API.OrderInfo.IOrderDeferredReceipts Implements API.OrderInfo.IOrderDeferredReceiptes.AddNew
		Return CType(MyBase.AddNew(), API.OrderInfo.IOrderDeferredReceipts)
	End Function

	''' <summary>
	''' Unlike AddNew, this makes no Add call of its own. It marks the object returned by
	''' BaseCreateNew as new and hands it back typed.
	''' </summary>
	Public Function CreateNew() As API.OrderInfo.IOrderDeferredReceipts Implements API.OrderInfo.IOrderDeferredReceiptes.CreateNew
		Dim Item As IBusinessObject = BaseCreateNew()
		Item.IsNewObjectFlag = True
		Return CType(Item, API.OrderInfo.IOrderDeferredReceipts)
	End Function

	Public Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderDeferredReceipts) Implements API.OrderInfo.IOrderDeferredReceiptes.Remove
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

	''' <summary>
	''' Describes each column once: its property name, column name, .NET type and key or required
	''' flags. All properties are added to the schema before the schema is registered in Schemas.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim objSchema As ISchema

		' The schema takes its name from the list interface's full name, so it is tied to
		' IOrderDeferredReceiptes rather than to this class's name.
		objSchema = New Schema
		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Order Deferred Receipts"
		objSchema.TableName = "ORDER_DEFERRED_RECEIPTS"
		' CBool("False") evaluates to False.
		objSchema.UsePrimarySearchGroup = CBool("False")
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim objPropertyDeferredAuthReference As New StringValuePropertyInfo
		With objPropertyDeferredAuthReference
			.Name = "DeferredAuthReference"
			.ColumnName = "DEFERRED_AUTH_REFERENCE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Deferred Auth Reference"
			.Description = "Deferred Auth Reference"
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1 to 4 on this field and the next three form the composite key that Fill
			' filters on.
			.KeyPosition = 1
			.MaxLength = 30
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		objSchema.Add(objPropertyDeferredAuthReference)

		Dim objPropertyOrderNumber As New StringValuePropertyInfo
		With objPropertyOrderNumber
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Order Number"
			.Description = "Order Number"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = 10
			' Order numbers are limited to 10 characters and carry left padding with the character
			' '0' and the prefix "1"; applying these settings is left to the property-info type.
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ORDER_NO"
		End With
		objSchema.Add(objPropertyOrderNumber)

		Dim objPropertyOrderLineNumber As New IntegerValuePropertyInfo
		With objPropertyOrderLineNumber
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(System.Int32)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Order Line Number"
			.Description = "Order Line Number"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(objPropertyOrderLineNumber)

		' Receipt numbers are held as Int64, which is why Fill takes a Long and converts it with
		' CStr.
		Dim objPropertyDeferredReceiptNumber As New LongValuePropertyInfo
		With objPropertyDeferredReceiptNumber
			.Name = "DeferredReceiptNumber"
			.ColumnName = "DEFERRED_RECEIPT_NO"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Deferred Receipt Number"
			.Description = "Deferred Receipt Number"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 4
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objPropertyDeferredReceiptNumber)

		' This date is optional: IsRequired is not set, unlike the key columns and the audit
		' fields AddedBy and AddedOn.
		Dim objPropertyDeferredCCAuthExpDate As New DateValuePropertyInfo
		With objPropertyDeferredCCAuthExpDate
			.Name = "DeferredCCAuthExpDate"
			.ColumnName = "DEFERRED_CC_AUTH_EXP_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Deferred CC Auth Exp Date"
			.Description = "Deferred CC Auth Exp Date"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		objSchema.Add(objPropertyDeferredCCAuthExpDate)

		Dim objPropertyAddedBy As New StringValuePropertyInfo
		With objPropertyAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objPropertyAddedBy)

		Dim objPropertyAddedOn As New DateValuePropertyInfo
		With objPropertyAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' Date.Today is evaluated when InitializeSchema runs, so the default is the date on
			' which the schema was built.
			.DefaultValue = Date.Today.Date
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		objSchema.Add(objPropertyAddedOn)

		Dim objPropertyChangedBy As New StringValuePropertyInfo
		With objPropertyChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.UpperCase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		objSchema.Add(objPropertyChangedBy)

		Dim objPropertyChangedOn As New DateValuePropertyInfo
		With objPropertyChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		objSchema.Add(objPropertyChangedOn)

		Dim objPropertyConcurrencyId As New StringValuePropertyInfo
		With objPropertyConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' ConcurrencyId is a string column of at most 9 characters whose default is the text
			' "0", not a number.
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(objPropertyConcurrencyId)

		Dim objPropertyCustomerCreditCardProfileId As New LongValuePropertyInfo
		With objPropertyCustomerCreditCardProfileId
			.Name = "CustomerCreditCardProfileId"
			.ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
			.Type = GetType(System.Int64)
			.PropertyType = PropertyTypeEnum.DataProperty
			.Caption = "Customer Credit Card Profile Id"
			.Description = "Customer Credit Card Profile Id"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(objPropertyCustomerCreditCardProfileId)

		' Registering only after every property has been added makes the schema complete when it
		' first appears in Schemas.
		Schemas.Add(objSchema)
	End Sub

	''' <summary>
	''' The lookup includes public static inherited methods via FlattenHierarchy. When the item type
	''' has a PropertyDescriptors method, it is invoked with no target and no arguments, and its
	''' ordered list is returned. Otherwise the code falls back to TypeDescriptor.GetProperties,
	''' which reads the type's properties without filtering or ordering them.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim apiType As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDeferredReceipts))
		Dim method As Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
		If method Is Nothing Then
			Return TypeDescriptor.GetProperties(apiType)
		Else
			Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

End Class

End Namespace
