' Wraps a base business-object collection as a typed list of web customer meeting info view items,
' each loaded from the database view WEB_CUS_MEETING_INFO_VW. InitializeClass records the list and
' item interfaces and resolves their concrete types through App. InitializeSchema builds the
' column map, and it reads _ListInterface, so it depends on InitializeClass having run first. Fill
' narrows loading to one order line by resetting and loading the inherited Filter before calling
' the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members forward to the base
' collection and cast its objects to the item interface, and the shared PropertyDescriptors
' reflects on the resolved item type without needing an instance.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Validation
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.Shared.DateTimeExtensionMethods

Namespace WebInfo
	''' <summary>
	''' Class-level attributes mark the list as serializable and as usable for list data binding,
	''' and give designers a description; all state lives in the inherited BusinessObjectCollection.
	''' </summary>
	<Serializable(), _
	 ListBindable(True), _
	 Bindable(True), _
	 Description("A collection of Web Customer Meeting Info View objects")> _
	Public Class WebCustomerMeetingInfoViewList
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList

#Region " Constructors "

		''' <summary>
		''' Parameterless constructor; it leaves organization, name and parent to the base class
		''' defaults.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Builds a list scoped to an organization and organization unit, which the schema below
		''' models as required eight-character upper-case columns.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Builds a list with a given name under a parent object; a non-empty name passed here is
		''' kept by InitializeClass instead of the default.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Has the signature .NET serialization calls when it rebuilds an ISerializable object, so
		''' the stored state is passed straight to the base class.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

#Region " Object Model "

		''' <summary>
		''' This method implements the abstract method in our parent class to initialize our properites from the CALNENIXNamespace
		''' Enumeration.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' Only an empty name is replaced, so a name given through the named constructor
			' survives.
			If Me.Name.Length = 0 Then Me.Name = "WebCustomerMeetingInfoViewList"
			Me.CALNENIXNamespace = NamespaceEnum.WebInfo
			Me._ListInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList)
			' The concrete list type is looked up from the interface rather than named here, so
			' App decides which class backs the interface.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)

			Me._ItemInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView)
			' Item type is resolved the same way; PropertyDescriptors below performs its own
			' lookup on this interface and does not depend on this field.
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

#Region " Collection Operations "

		''' <summary>
		''' This interface allows us to get an object out of our collection using an Index as the key value.
		''' </summary>
		Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList.Item
			Get

				' Both bounds are checked, so with three items an index of 3 or -1 falls through
				' to the Nothing result instead of raising an index error.
				If (nIndex >= 0 And nIndex < Me.Items.Count()) Then
					' Stored items are held untyped in Items, so each one is cast to the item
					' interface on the way out.
					Return CType(Me.Items(nIndex), CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView)
				End If

				' Callers must test for Nothing, because an out-of-range index is not reported any
				' other way.
				Return Nothing

			End Get
		End Property

		''' <summary>
		''' This interface allows us to load our collection of Web Customer Meeting Info View objects using the order number and order line number as the key values.
		''' </summary>
		''' <Parameter name="OrderNumber"> </Parameter>
		''' <Parameter name="OrderLineNumber"> </Parameter>
		Public Overridable Overloads Sub Fill(OrderNumber As String, OrderLineNumber As Decimal)

			' Filter is reset first so this call's two entries are not added on top of entries
			' left by an earlier Fill.
			MyBase.Filter.Reset()

			' The filter keys match the schema property names with KeyPosition 1 and 2, the two
			' key columns of the view.
			MyBase.Filter.Add("OrderNumber", OrderNumber)
			' CStr formats the Decimal with the current culture, so 12D becomes "12" and a
			' fractional value keeps its culture's decimal separator.
			MyBase.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))

			' The base Fill runs only after both key entries are in place, so it sees exactly this
			' order number and line number.
			MyBase.Fill()

		End Sub

		''' <summary>
		''' This interface allows us to add an individual object to our collection.
		''' </summary>
		''' <param name="item">The item to be added.</param>
		''' <returns>The index of the item inside of the list.</returns>
		Public Function Add(Item As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView) As Integer Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList.Add

			' Adding goes through the base class, which keeps the collection's own bookkeeping for
			' the item.
			MyBase.Add(Item)

			' The index returned is the last position after the add: with two items present, the
			' count becomes 3 and the result is 2; this matches the item only when the base Add
			' appends at the end.
			Add = MyBase.Count - 1

		End Function

		''' <summary>
		''' This interface allows us to add a new object to our collection.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList.AddNew

			' The base AddNew's result is returned as the item interface, so the new object is
			' both created and placed in the list by the base class.
			Return MyBase.AddNew

		End Function

		''' <summary>
		''' This interface allows us to create a new object without actually adding it to the collection.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList.CreateNew

			' BaseCreateNew builds an object of the item type without putting it in the
			' collection; the caller owns it until it is added.
			Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			' The new-object flag is set by hand here, marking the object as not yet stored, since
			' it did not pass through AddNew.
			obj.IsNewObjectFlag = True

			' The IBusinessObject is returned where the item interface is declared, relying on an
			' implicit conversion that fails at run time if the created object lacks that
			' interface.
			Return obj

		End Function

		''' <summary>
		''' This interface allows us to remove an item from our collection.
		''' </summary>
		''' <param name="Item">The item to be removed from our collection.</param>
		Public Sub Remove(Item As CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView) Implements CALNENIX.API.WebInfo.IWebCustomerMeetingInfoViewList.Remove

			' Removal is delegated wholly to the base class; passing an item that is not in the
			' list is left to the base Remove.
			MyBase.Remove(Item)

		End Sub

#End Region

#End Region

#Region " Schema "

		''' <summary>
		''' This method implements the abstract method in our parent class to initialize the schema for our Web Customer Meeting Info View object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' One schema is built per call and registered at the end; its name is the list
			' interface's full name, which ties it to this list type.
			Dim Schema As ISchema = New Schema
			Schema.Name = MyClass._ListInterface.FullName
			Schema.ItemCaption = "Web Customer Meeting Info View"
			Schema.TableName = "WEB_CUS_MEETING_INFO_VW"
			' The source is a database view, matching the read-only nature of the columns listed
			' below.
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			Dim OrganizationIdInfo As New StringValuePropertyInfo
			With OrganizationIdInfo
				.Name = "OrganizationId"
				.ColumnName = "org_id"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				' OrganizationId and OrganizationUnitId share the ORG type reference, an
				' eight-character limit and upper-case capitalization.
				.TypeRef = "ORG"
			End With
			Schema.Add(OrganizationIdInfo)

			Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
			With OrganizationUnitIdInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "org_unit_id"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(OrganizationUnitIdInfo)

			Dim OrderNumberInfo As New StringValuePropertyInfo
			With OrderNumberInfo
				.Name = "OrderNumber"
				.ColumnName = "order_no"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Order Number"
				.Description = "Order Number"
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 makes the order number the first part of the item key;
				' OrderLineNumber holds position 2.
				.KeyPosition = 1
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MaxLength = 10
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				' Order numbers are limited to ten characters and carry left padding with "0" plus
				' a "1" prefix; these settings are declared here and used by whatever reads the
				' schema.
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORDER_NO"
			End With
			Schema.Add(OrderNumberInfo)

			Dim OrderLineNumberInfo As New DecimalValuePropertyInfo
			With OrderLineNumberInfo
				.Name = "OrderLineNumber"
				.ColumnName = "order_line_no"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Order Line Number"
				.Description = "Order Line Number"
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MinValue = -999D
				' Line numbers are bounded to the range -999 through 999, the same bounds used for
				' the sub customer id.
				.MaxValue = 999D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			Schema.Add(OrderLineNumberInfo)

			Dim OrderDateInfo As New DateValuePropertyInfo
			With OrderDateInfo
				.Name = "OrderDate"
				.ColumnName = "order_date"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Order Date"
				.Description = "Order Date"
				.IsValueType = True
				.IsRequired = True
				' Order date is loaded at the important priority, unlike the key and product
				' columns, which use the class priority.
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ImportantProperty
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(OrderDateInfo)

			Dim ProductIdInfo As New LongValuePropertyInfo
			With ProductIdInfo
				.Name = "ProductId"
				.ColumnName = "product_id"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Product Id"
				.Description = "Product Id"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MinValue = -999999999999L
				' Product id limits are twelve nines either way, well within the range of a Long.
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(ProductIdInfo)

			Dim ParentProductInfo As New StringValuePropertyInfo
			With ParentProductInfo
				.Name = "ParentProduct"
				.ColumnName = "parent_product"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Parent Product"
				.Description = "Parent Product"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MaxLength = 24
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			Schema.Add(ParentProductInfo)

			Dim ProductCodeInfo As New StringValuePropertyInfo
			With ProductCodeInfo
				.Name = "ProductCode"
				.ColumnName = "product_code"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Product Code"
				.Description = "Product Code"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MaxLength = 24
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "PRODUCT_CODE"
			End With
			Schema.Add(ProductCodeInfo)

			Dim MeetingdescInfo As New StringValuePropertyInfo
			With MeetingdescInfo
				.Name = "Meetingdesc"
				' Column names in this and the next property differ from the property names only
				' in case, so mapping must use ColumnName, not Name.
				.ColumnName = "MeetingDesc"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Meetingdesc"
				.Description = "Meetingdesc"
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				' The 8000-character limit is the largest of any text column here; the meeting
				' text and start date are not marked required.
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			Schema.Add(MeetingdescInfo)

			Dim MeetingstartdateInfo As New DateValuePropertyInfo
			With MeetingstartdateInfo
				.Name = "Meetingstartdate"
				.ColumnName = "MeetingStartDate"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Meetingstartdate"
				.Description = "Meetingstartdate"
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(MeetingstartdateInfo)

			Dim CycleEndDateInfo As New DateValuePropertyInfo
			With CycleEndDateInfo
				.Name = "CycleEndDate"
				.ColumnName = "cycle_end_date"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Cycle End Date"
				.Description = "Cycle End Date"
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ImportantProperty
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(CycleEndDateInfo)

			Dim ShipMasterCustomerIdInfo As New StringValuePropertyInfo
			With ShipMasterCustomerIdInfo
				.Name = "ShipMasterCustomerId"
				.ColumnName = "ship_master_customer_id"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Ship Master Customer Id"
				.Description = "Ship Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				' The maximum length is read from runtime parameters when the schema is built, so
				' it reflects the configured customer id length at that moment.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				' Left padding uses "0" with an empty prefix, unlike order numbers, which carry a
				' "1" prefix.
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(ShipMasterCustomerIdInfo)

			Dim ShipSubCustomerIdInfo As New IntegerValuePropertyInfo
			With ShipSubCustomerIdInfo
				.Name = "ShipSubCustomerId"
				.ColumnName = "ship_sub_customer_id"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Ship Sub Customer Id"
				.Description = "Ship Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(ShipSubCustomerIdInfo)

			Dim CurrencyCodeInfo As New StringValuePropertyInfo
			With CurrencyCodeInfo
				.Name = "CurrencyCode"
				.ColumnName = "CURRENCY_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Currency"
				' Currency sets no maximum length or required flag, and its description is empty;
				' its caption alone labels it.
				.Description = ""
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ClassProperty
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CODE_CODE"
			End With
			Schema.Add(CurrencyCodeInfo)

			Dim MeetingLastRegistrationDateInfo As New DateValuePropertyInfo
			With MeetingLastRegistrationDateInfo
				.Name = "MeetingLastRegistrationDate"
				.ColumnName = "last_registration_date"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Meeting Last Registration Date"
				.Description = "This property returns the meeting last registration date"
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ImportantProperty
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(MeetingLastRegistrationDateInfo)

			Dim IsWebEnabledInfo As New BooleanValuePropertyInfo
			With IsWebEnabledInfo
				.Name = "IsWebEnabled"
				.ColumnName = "WebEnabled"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Is Web Enabled"
				.Description = "This is a flag to check if a product is web enabled or not"
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ImportantProperty
				.AccessModifier = AccessModifiers.Public
				' Both flag properties use the YES_NO type reference while being typed as Boolean,
				' so conversion between the stored flag and True or False depends on that
				' reference.
				.TypeRef = "YES_NO"
			End With
			Schema.Add(IsWebEnabledInfo)

			Dim SubProductExistsInfo As New BooleanValuePropertyInfo
			With SubProductExistsInfo
				.Name = "SubProductExists"
				.ColumnName = "SUBPRODUCTEXISTS"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueProperty
				.Caption = "Sub product Exists"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
				' No DatabaseFillPriority is set here, so this flag keeps whatever default the
				' property info class gives it.
				.TypeRef = "YES_NO"
			End With
			Schema.Add(SubProductExistsInfo)

			Dim LineStatusCodeInfo As New CodePropertyInfo
			With LineStatusCodeInfo
				.Name = "LineStatusCode"
				.ColumnName = "line_status_code"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Line Status Code"
				.Description = "Line Status Code"
				.DatabaseFillPriority = DatabasePropertyLoadPriority.ImportantProperty
				.IsRequired = True
				.AccessModifier = AccessModifiers.Public
				' The code parameter ties LineStatusCode to the line_status_code code type, so its
				' values resolve as AppCode entries rather than plain strings.
				.Parameters.Add(New CodeParameter("Type", "line_status_code", False))
			End With
			Schema.Add(LineStatusCodeInfo)

			' The schema is added only after every property is in it, so the collection never
			' holds a partly built schema.
			Me.Schemas.Add(Schema)

		End Sub

		''' <summary>
		''' Returns the property descriptors of the item type of this collection.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim DescriptorMethod As MethodInfo
			' The item type is resolved here on each call instead of from _ItemType, because a
			' shared method has no instance fields to read.
			Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerMeetingInfoView))

			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
			' of the item type be found too.
			DescriptorMethod = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

			If DescriptorMethod Is Nothing Then
				' With no such method the descriptors come from TypeDescriptor, which reports the
				' type's public properties.
				Return TypeDescriptor.GetProperties(ItemType)
			End If

			' The method is static and takes no arguments, so it is invoked with Nothing for both
			' the target and the argument array.
			Return CType(DescriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function

#End Region

	End Class
End Namespace
