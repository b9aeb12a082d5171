' Provides the typed list of application metadata view column objects and describes how they map
' to the database. InitializeClass sets the list name and namespace and resolves the list and item
' types through their interfaces. InitializeSchema relies on those values when it builds the table
' schema: property names, database columns, a three-part key, length and range limits, and
' capitalisation. Typed wrappers (Item, Add, AddNew, CreateNew, Remove) cast between the item
' interface and the base IBusinessObject. Fill narrows the base Filter to one key before loading.
' PropertyDescriptors passes binding requests on to the item type's own ordered list.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

	<Serializable(),
	System.ComponentModel.Description("A collection of ApplicationMetadataViewColumn objects."),
	System.ComponentModel.ListBindable(True),
	System.ComponentModel.Bindable(True)>
	Public Class ApplicationMetadataViewColumns
		Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
		Implements Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumns

    ''' <summary>
    ''' VB calls the base parameterless constructor implicitly.
    ''' </summary>
    Public Sub New()
    End Sub

		''' <summary>
		''' The organisation and organisation-unit identifiers are passed unchanged to the base
		''' collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' A non-empty Name given here is kept, because InitializeClass only sets the default name
		''' when Name is empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that hands the serialized state straight to the base
		''' collection.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			'Update the list name to a user-friendly caption here, if necessary.
			If Me.Name.Length = 0 Then Me.Name = "ApplicationMetadataViewColumns"
			' Tags the collection with the ApplicationInfo namespace value from the enumeration.
			Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
			Me._ListInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumns)
			' The concrete list and item types are looked up from their interfaces through the
			' application, so a registered replacement type can be used in place of these
			' generated classes.
			Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
			Me._ItemInterface = GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)
			' InitializeSchema reads _ListInterface, so these fields must already be set when the
			' schema is built, or its FullName call finds Nothing.
			Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn
			Get
				' An index out of range returns Nothing instead of throwing. With three items,
				' indexes 0 to 2 return items, while 3 or -1 return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)
				Return Nothing
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal Application As String, ByVal ViewName As String, ByVal ColumnKey As String)
			' Clearing the filter first stops conditions from an earlier Fill being added to this
			' one.
			Filter.Reset()
			Filter.Add("Application", Application)
			Filter.Add("ViewName", ViewName)
			' These three filters match the properties that the schema gives KeyPosition 1, 2 and
			' 3, so the fill targets one composite key value.
			Filter.Add("ColumnKey", ColumnKey)
			' The parameterless base Fill loads rows using the filter built above.
			Fill()
		End Sub

		Public Overloads Function Add(ByVal Item As Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn) As Integer
			' The item is cast to the base interface, so an object that does not implement
			' IBusinessObject fails here with an invalid cast.
			MyBase.Add(CType(Item, Global.CALNENIX.API.Core.IBusinessObject))
			' The index is worked out after the add. For example, adding to a list of four returns
			' 4, which is the new item's position only if the base appends at the end.
			Return Count - 1
		End Function

		Public Overloads Function AddNew() As Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn
			' Calls AddNew through the BindingList view of the collection, so the new object is
			' created and added to the list, unlike CreateNew, which leaves the list unchanged.
			Return CType(CType(Me, System.ComponentModel.BindingList(Of Global.CALNENIX.API.Core.IBusinessObject)).AddNew(), Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)
		End Function

		Public Overloads Function CreateNew() As Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn
			'Call BaseCreateNew which will create a new object but won't add it to the collection.
			Dim obj As Global.CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			'Set IsNewObjectFlag to True so subsequent calls to Save() or Delete() will do the right thing.
			obj.IsNewObjectFlag = True
			'Return the typed object.
			Return CType(obj, Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)
		End Function

		Public Overloads Sub Remove(ByVal Item As Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn)
			' The item is cast to the base interface before the base Remove call.
			MyBase.Remove(CType(Item, Global.CALNENIX.API.Core.IBusinessObject))
		End Sub

		Protected Overrides Sub InitializeSchema()
			Dim oSchema As Global.CALNENIX.API.Core.ISchema = New Global.CALNENIX.API.Core.Schema()
			' The schema is named after the list interface's full name, which InitializeClass has
			' already set.
			oSchema.Name = Me._ListInterface.FullName
			oSchema.ItemCaption = "Application Metadata View Column"
			' Properties below are mapped to columns of this table.
			oSchema.TableName = "APP_META_VIEW_COLUMN"
			oSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			Dim oProperty As Global.CALNENIX.API.Core.StringValuePropertyInfo

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "Application"
				.ColumnName = "APPLICATION"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Application"
				.Description = "This value property displays the application."
				.IsValueType = True
				.IsRequired = true
				' Application, ViewName and ColumnKey carry KeyPosition 1, 2 and 3. Together they
				' form the composite key that the three-argument Fill filters on.
				.KeyPosition = 1
				' Values are limited to 12 characters and given the uppercase capitalisation rule.
				.MaxLength = 12
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "APPLICATION_CODE"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "ViewName"
				.ColumnName = "VIEW_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "View Name"
				.Description = "This value property displays the name."
				.IsValueType = True
				.IsRequired = true
				.KeyPosition = 2
				.MaxLength = 60
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "META_TABLE_NAME"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "ColumnKey"
				.ColumnName = "COLUMN_KEY"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Column Key"
				.Description = "This value property displays the column key."
				.IsValueType = True
				.IsRequired = true
				.KeyPosition = 3
				.MaxLength = 40
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "ColumnName"
				.ColumnName = "COLUMN_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Column Name"
				.Description = "This value property displays the column name."
				.IsValueType = True
				.IsRequired = true
				' ColumnName is required but has no KeyPosition, so it is not part of the key.
				.MaxLength = 30
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "TABLE_VIEW_NAME"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "TestData"
				.ColumnName = "TEST_DATA"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Test Data"
				.Description = "This value property displays the test data."
				.IsValueType = True
				' TestData is not marked required, so the row can be saved without it.
				.MaxLength = 50
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "COLUMN_TEST_DATA"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			' Integer, date and long properties each need their own PropertyInfo type. Separate
			' variables carry MinValue and MaxValue, which the string variable lacks.
			Dim oIntegerProperty As Global.CALNENIX.API.Core.IntegerValuePropertyInfo
			oIntegerProperty = New Global.CALNENIX.API.Core.IntegerValuePropertyInfo
			With oIntegerProperty
				.Name = "DisplayOrder"
				.ColumnName = "DISPLAY_ORDER"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Display Order"
				.Description = "This value property displays the display order."
				.IsValueType = True
				' DisplayOrder is kept between -999 and 999 inclusive.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SORT_ORDER"
			End With
			oSchema.Add(oIntegerProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = true
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			Dim oDateProperty As Global.CALNENIX.API.Core.DateValuePropertyInfo
			' AddedOn and ChangedOn use DateValuePropertyInfo and set no range.
			oDateProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oDateProperty = New Global.CALNENIX.API.Core.DateValuePropertyInfo
			With oDateProperty
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oSchema.Add(oDateProperty)

			oProperty = Nothing

			Dim oLongProperty As Global.CALNENIX.API.Core.LongValuePropertyInfo
			' ConcurrencyId gets a long property with bounds 0 to 999999999999.
			oLongProperty = New Global.CALNENIX.API.Core.LongValuePropertyInfo
			With oLongProperty
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(oLongProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "CustomerColumnKey"
				.ColumnName = "CUSTOMER_COLUMN_KEY"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Column Key"
				.Description = "This value property displays the customer column key."
				.IsValueType = True
				' CustomerColumnKey allows up to 8000 characters, far more than ColumnKey's 40.
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "CustomerColumnName"
				.ColumnName = "CUSTOMER_COLUMN_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Column Name"
				.Description = "This value property displays the customer column name."
				.IsValueType = True
				' CustomerColumnName keeps the same 30-character limit and TypeRef as ColumnName.
				.MaxLength = 30
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "TABLE_VIEW_NAME"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "CustomerAPIPropertyName"
				.ColumnName = "CUSTOMER_API_PROPERTY_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Customer API Property Name"
				.Description = "This value property displays the customer API property name."
				.IsValueType = True
				.MaxLength = 60
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "TABLE_VIEW_NAME"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			oProperty = New Global.CALNENIX.API.Core.StringValuePropertyInfo
			With oProperty
				.Name = "APIPropertyName"
				.ColumnName = "API_PROPERTY_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "API Property Name"
				.Description = "This value property displays the API property name."
				.IsValueType = True
				' APIPropertyName is required, and no MaxLength is set on it here.
				.IsRequired = true
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "TABLE_VIEW_NAME"
			End With
			oSchema.Add(oProperty)

			oProperty = Nothing

			' The schema is added to Schemas only after every property has been attached.
			Me.Schemas.Add(oSchema)

		End Sub

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim propertyDescs As System.ComponentModel.PropertyDescriptorCollection
			' Resolves the concrete item type from the interface, the same way InitializeClass
			' does.
			Dim type As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.ApplicationInfo.IApplicationMetadataViewColumn))
			' FlattenHierarchy also finds a public static PropertyDescriptors declared on a base
			' class of the resolved type.
			Dim propertyGetter As Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If propertyGetter Is Nothing Then
				' With no such method, TypeDescriptor returns the type's properties without the
				' Bindable filter or the fixed order.
				propertyDescs = System.ComponentModel.TypeDescriptor.GetProperties(type)
			Else
				' Passing Nothing for both the target and the arguments calls the shared method
				' with no parameters. On this item class, that returns the filtered and sorted
				' collection.
				propertyDescs = CType(propertyGetter.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

			Return propertyDescs
		End Function

	End Class

End Namespace
