Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace BusinessIntelligenceSystemInfo
	''' <summary>
	''' Typed collection of dim category items. Its schema maps each item field to a column of
	''' BIS_DIM_CATEGORY.
	''' </summary>
	<Serializable(), Description("A collection of Business Intelligence System Dim Category objects"), ListBindable(True), Bindable(True)> _
	Public Class BusinessIntelligenceDimCategories
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories

#Region " Constructor "
		''' <summary>
		''' Creates a new collection
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new collection with the specified organization ID and organization unit ID
		''' </summary>
		''' <param name="OrgId">The organization ID</param>
		''' <param name="OrgUnitId">The organization unit ID</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		'''	Creates a new named collection in the specified parent BusinessObject
		''' </summary>
		''' <param name="Name">The name of the collection</param>
		''' <param name="ParentObject">The parent business object</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Creates a named collection that belongs to the given parent object. InitializeClass
			' keeps this name and does not replace it with the default.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Creates a new instance from serialized data
		''' </summary>
		''' <remarks>This constructor is used for deserializing an object.  
		''' You should never need to call this constructor in  your code.</remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region


#Region " Public Methods "

		''' <summary>
		''' Initializes the class with a name if no name was set, and with a reference to the its Schema object
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name is set only when none was given, so a name passed to the (Name,
			' ParentObject) constructor is kept.
			If Name.Length = 0 Then
				Name = "BusinessIntelligenceDimCategories"
			End If

			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.BusinessIntelligenceSystemInfo

			' InitializeSchema reads _ListInterface.FullName, so this must be set before the
			' schema is built.
			_ListInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories)
			' The concrete list and item types are resolved from the interfaces at run time, not
			' named directly, so a different registered type for either interface changes what
			' this collection creates.
			_ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
			_ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		''' <summary>
		''' Gets the BusinessIntelligenceDimCategory item at the specified index
		''' </summary>
		''' <value>An Integer value indicating the index of the BusinessIntelligenceDimCategory in the Items collection</value>
		''' <remarks>If the index is out of bounds this method returns Nothing</remarks>
		Public Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories.Item
			Get
				' An index out of range returns Nothing instead of throwing. With three items,
				' indexes 0 to 2 return items, and 3 or -1 return Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
				Else
					Return Nothing
				End If
			End Get
		End Property



		''' <summary>
		''' Fills this object with data from the data store using the specified filter values.
		''' </summary>
		''' <param name="CategoryKey">A value of type Long</param>
		''' <remarks>Filters the search using the following criteria:
		''' 
		''' Category Key = CategoryKey
		''' 
		''' </remarks>
		Public Overridable Overloads Sub Fill(ByVal CategoryKey As Long)
			' Reset runs first so that CategoryKey is the only criterion in Filter when the
			' parameterless Fill runs.
			Filter.Reset()
			' The key is passed as text, so 42 becomes "42".
			Filter.Add("CategoryKey", CStr(CategoryKey))
			Fill()
		End Sub

		''' <summary>
		''' Adds an instance of a BusinessIntelligenceDimCategory object to this collection
		''' </summary>
		''' <param name="Item">The item to add</param>
		''' <returns>Returns the index of the last item in this collection.</returns>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory) As Integer Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories.Add
			MyBase.Add(Item)
			' Returns Count - 1, the index of the last item. This is the new item's index only
			' when the base Add appends at the end. After adding to an empty collection it returns
			' 0.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Returns a new instance of the BusinessIntelligenceDimCategory object added by the base collection
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories.AddNew
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
		End Function

		''' <summary>
		''' Returns a new instance of the BusinessIntelligenceDimCategory object.  The new item is 
		''' flagged as being new.
		''' </summary>
		Public Shadows Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories.CreateNew
			Dim o As IBusinessObject = MyBase.BaseCreateNew()
			' Unlike AddNew, this sets IsNewObjectFlag explicitly on the object before returning
			' it.
			o.IsNewObjectFlag = True
			Return DirectCast(o, CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
		End Function

		''' <summary>
		''' Removes the specified object from the collection
		''' </summary>
		''' <param name="Item">The object to remove</param>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory) Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategories.Remove
			MyBase.Remove(Item)
		End Sub

#End Region

#Region " Schema Definition "
		''' <summary>
		''' Initializes the schema for this object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim oSchema As ISchema

			'create the schema object
			oSchema = New Schema

			' The schema is named by the list interface's full name, not by the collection's Name.
			oSchema.Name = Me._ListInterface.FullName
			oSchema.ItemCaption = "Business Intelligence System Dim Category"
			' Each ColumnName below must name a column of this table.
			oSchema.TableName = "BIS_DIM_CATEGORY"
			oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			'-----------------------------------------------------------------------------------------
			'  Enumerate property definitions
			'-----------------------------------------------------------------------------------------

			'CATEGORY_KEY
			Dim CategoryKey As New LongValuePropertyInfo ' PropertyData
			With CategoryKey
				.Name = "CategoryKey"
				.ColumnName = "CATEGORY_KEY"
				.Type = GetType(System.Int64) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Category Key"
				.Description = "Category Key"
				.IsValueType = True
				.IsRequired = True
				' CategoryKey is the only property given a KeyPosition, so it alone identifies a
				' row. Fill(CategoryKey) filters on this same property.
				.KeyPosition = 1  ' PropertyData
				.MinValue = CType(0, Long)  ' PropertyData
				' The bound is twelve nines, which is above Integer.MaxValue (2147483647), so it
				' must stay Long.
				.MaxValue = CType(999999999999, Long)  ' PropertyData
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "NUMERIC_ID"  ' PropertyData
			End With  'AddProperties
			oSchema.Add(CategoryKey)  ' AddProp

			'CATEGORY
			Dim Category As New StringValuePropertyInfo ' PropertyData
			With Category
				.Name = "Category"
				.ColumnName = "CATEGORY"
				.Type = GetType(String) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Category"
				.Description = "Category"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000  ' PropertyData
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "varchar"  ' PropertyData
				' Category is the only property here marked as available for advanced search.
				.IsAvailableforAdvancedSearch = True  ' PropertyData
			End With  'AddProperties
			oSchema.Add(Category)  ' AddProp

			'CATEGORY_NAME
			Dim CategoryName As New StringValuePropertyInfo ' PropertyData
			With CategoryName
				.Name = "CategoryName"
				.ColumnName = "CATEGORY_NAME"
				.Type = GetType(String) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Category Name"
				.Description = "Category Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000  ' PropertyData
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "varchar"  ' PropertyData
			End With  'AddProperties
			oSchema.Add(CategoryName)  ' AddProp

			'CATEGORY_TYPE
			Dim CategoryType As New StringValuePropertyInfo ' PropertyData
			With CategoryType
				.Name = "CategoryType"
				.ColumnName = "CATEGORY_TYPE"
				.Type = GetType(String) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Category Type"
				.Description = "Category Type"
				.IsValueType = True
				' CategoryType is not marked required, unlike Category and CategoryName.
				.MaxLength = 8000  ' PropertyData
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "varchar"  ' PropertyData
			End With  'AddProperties
			oSchema.Add(CategoryType)  ' AddProp

			'ADDOPER 
			Dim AddedBy As New StringValuePropertyInfo ' PropertyData
			With AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20 ' PropertyData
				' User IDs are limited to 20 characters and follow the upper-case capitalization
				' rule.
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "USER_ID"  ' PropertyData
			End With 'AddProperties
			oSchema.Add(AddedBy) ' AddProp

			'ADDDATE 
			Dim AddedOn As New DateValuePropertyInfo ' PropertyData
			With AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "datetime"  ' PropertyData
			End With 'AddProperties
			oSchema.Add(AddedOn) ' AddProp

			'MODOPER 
			Dim ChangedBy As New StringValuePropertyInfo ' PropertyData
			With ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				' ChangedBy and ChangedOn are not marked required, unlike AddedBy and AddedOn.
				.MaxLength = 20 ' PropertyData
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "USER_ID"  ' PropertyData
			End With 'AddProperties
			oSchema.Add(ChangedBy) ' AddProp

			'MODDATE 
			Dim ChangedOn As New DateValuePropertyInfo ' PropertyData
			With ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "datetime"  ' PropertyData
			End With 'AddProperties
			oSchema.Add(ChangedOn) ' AddProp

			'concurrencyId
			Dim ConcurrencyId As New LongValuePropertyInfo ' PropertyData
			With ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64) ' PropertyData
				.PropertyType = PropertyTypeEnum.DataElement
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' A new row's concurrency ID defaults to 0, within the 0 to twelve-nines range set
				' below.
				.DefaultValue = 0  ' PropertyData
				.MinValue = CType(0, Long)  ' PropertyData
				.MaxValue = CType(999999999999, Long)  ' PropertyData
				.AccessModifier = AccessModifiers.ReadOnly  ' PropertyData
				.TypeRef = "CONCURRENCY_ID"  ' PropertyData
			End With  'AddProperties
			oSchema.Add(ConcurrencyId)  ' AddProp

			' The schema is registered only after every property has been added to it.
			Schemas.Add(oSchema)

		End Sub
#End Region


#Region " Shared Member Functions "
		''' <summary>
		''' The collection has no property list of its own. It hands back the descriptors of its
		''' item type.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim staticType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory))
			' FlattenHierarchy also finds a public shared PropertyDescriptors inherited from a
			' base class, not only one declared on the item type itself.
			Dim oMethodInfo As MethodInfo = staticType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

			If oMethodInfo Is Nothing Then
				' When no such method exists, the fallback is TypeDescriptor.GetProperties, which
				' applies no Bindable filter and no fixed order.
				Return TypeDescriptor.GetProperties(staticType)
			Else
				' Invoked with no target and no arguments because the method is shared and takes
				' no parameters.
				Return DirectCast(oMethodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If

		End Function

#End Region

	End Class
End Namespace
