' Defines a list of letter columns and its items as business objects stored in the
' APP_LETTER_COLUMN table, keyed by view name plus column key. When initialized, the collection
' resolves its list and item types through App. It then builds a schema that maps each property to
' a column with its length, key position and other rules. It fills itself by resetting its filter
' to one view and column key. Items read and write values by property name through the base Getter
' and Setter, so those names must match the schema entries. The collection's PropertyDescriptors
' delegates to the item type's.
#Region "Imports"

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo

#End Region

Namespace ApplicationInfo
	''' <summary>
	''' Typed wrapper over BusinessObjectCollection whose members cast to and from
	''' IApplicationLetterColumn.
	''' </summary>
	<DescriptionAttribute("A collection of ApplicationLetterColumn objects.")> _
	<BindableAttribute(True)> _
	<ListBindableAttribute(True)> _
	<Serializable()> _
	Public Class ApplicationLetterColumns
		Inherits BusinessObjectCollection
		Implements IApplicationLetterColumns

#Region " Constructors and Dispose "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Supplies a default name only when the name is empty, so a name already assigned by a
			' constructor is kept.
			If Name.Length = 0 Then Name = "ApplicationLetterColumns"
			Me.CALNENIXNamespace = NamespaceEnum.ApplicationInfo
			Me._ListInterface = GetType(IApplicationLetterColumns)
			' The concrete list and item types are looked up from their interfaces rather than
			' fixed here, so App decides which class stands behind each interface.
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IApplicationLetterColumn)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#End Region

#Region " Type Safe Item Accessor "

		Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationLetterColumn Implements IApplicationLetterColumns.Item
			Get
				' Any index outside 0 to Count-1, including negatives, returns Nothing instead of
				' raising an exception. For example, with 3 items, index 3 gives Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IApplicationLetterColumn)
				End If
				Return Nothing
			End Get
		End Property

#End Region

#Region " Fill "

		Public Overridable Overloads Sub Fill(ByVal ViewName As System.String, ByVal ColumnKey As System.String) Implements IApplicationLetterColumns.Fill
			' Resetting first drops criteria left over from an earlier call, so the filter holds
			' exactly these two values. These are the two key columns in the schema.
			Me.Filter.Reset()
			Me.Filter.Add("ViewName", ViewName)
			Me.Filter.Add("ColumnKey", ColumnKey)

			' The parameterless Fill then loads using the filter just built.
			Me.Fill()
		End Sub

#End Region

#Region " Add "

		Public Shadows Function Add(ByVal Item As IApplicationLetterColumn) As Integer Implements IApplicationLetterColumns.Add
			' Returns Count minus 1 as the new item's index, which relies on the base Add
			' appending at the end. After adding to an empty list the result is 0.
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

#End Region

#Region " AddNew "

		Public Shadows Function AddNew() As IApplicationLetterColumn Implements IApplicationLetterColumns.AddNew
			Return CType(MyBase.AddNew(), IApplicationLetterColumn)
		End Function

#End Region

#Region " CreateNew "

		Public Function CreateNew() As IApplicationLetterColumn Implements IApplicationLetterColumns.CreateNew
			' BaseCreateNew builds the item and the flag is set explicitly to mark it as new.
			' Unlike AddNew, nothing in this method adds it to the list.
			Dim ApplicationLetterColumn As IBusinessObject = Me.BaseCreateNew()
			ApplicationLetterColumn.IsNewObjectFlag = True
			Return CType(ApplicationLetterColumn, IApplicationLetterColumn)
		End Function

#End Region

#Region " Remove "

		Public Shadows Sub Remove(ByVal Item As IApplicationLetterColumn) Implements IApplicationLetterColumns.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

#End Region

#Region " Schema "

		Protected Overrides Sub InitializeSchema()

#Region " Create the collection schema "

			' Uses the full name of the list interface as the schema name and points the schema at
			' the APP_LETTER_COLUMN table, typed as a table.
			Dim CollectionSchema As ISchema = New Schema
			CollectionSchema.Name = Me._ListInterface.FullName
			CollectionSchema.ItemCaption = "Application Letter Column"
			CollectionSchema.TableName = "APP_LETTER_COLUMN"
			CollectionSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

#End Region

#Region " Generate the PropertyInfo objects "

			' ViewName and ColumnKey carry KeyPosition 1 and 2, forming a two-part key in that
			' order. Both are required, with limits of 60 and 40 characters.
			Dim piViewName As New StringValuePropertyInfo With {.Name = "ViewName", .ColumnName = "VIEW_NAME", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "View Name", .Description = "This value property displays the name.", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 60, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "META_TABLE_NAME"}
			CollectionSchema.Add(piViewName)

			Dim piColumnKey As New StringValuePropertyInfo With {.Name = "ColumnKey", .ColumnName = "COLUMN_KEY", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Column Key", .Description = "This value property displays the column key.", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 40, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "varchar"}
			CollectionSchema.Add(piColumnKey)

			' ColumnName is required but not part of the key, while TestData that follows is
			' optional and holds up to 50 characters.
			Dim piColumnName As New StringValuePropertyInfo With {.Name = "ColumnName", .ColumnName = "COLUMN_NAME", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Column Name", .Description = "This value property displays the column name.", .IsValueType = True, .IsRequired = True, .MaxLength = 30, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "TABLE_VIEW_NAME"}
			CollectionSchema.Add(piColumnName)

			Dim piTestData As New StringValuePropertyInfo With {.Name = "TestData", .ColumnName = "TEST_DATA", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Test Data", .Description = "This value property displays the test data.", .IsValueType = True, .MaxLength = 50, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "COLUMN_TEST_DATA"}
			CollectionSchema.Add(piTestData)

			' AddedBy is required and, like ChangedBy, limited to 20 characters with a lowercase
			' rule. ChangedBy itself is optional.
			Dim piAddedBy As New StringValuePropertyInfo With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added by", .Description = "This value property displays the name of the person who added the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Lowercase, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "USER_ID"}
			CollectionSchema.Add(piAddedBy)

			Dim piAddedOn As New DateValuePropertyInfo With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(System.DateTime), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Added on", .Description = "This value property displays the date the record was added.", .IsValueType = True, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "datetime"}
			CollectionSchema.Add(piAddedOn)

			Dim piChangedBy As New StringValuePropertyInfo With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(System.String), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified by", .Description = "This value property displays the name of the person who last modified the record.", .IsValueType = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.Lowercase, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "USER_ID"}
			CollectionSchema.Add(piChangedBy)

			Dim piChangedOn As New DateValuePropertyInfo With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(System.DateTime), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Modified on", .Description = "This value property displays the date the record was last modified.", .IsValueType = True, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "datetime"}
			CollectionSchema.Add(piChangedOn)

			' ConcurrencyId accepts 0 through 999999999999 (twelve nines), which fits within
			' Int64.
			Dim piConcurrencyId As New LongValuePropertyInfo With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(System.Int64), .PropertyType = PropertyTypeEnum.DataProperty, .Caption = "Concurrency ID", .Description = "This value property displays the concurrency ID.", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = AccessModifiers.PublicReadWrite, .TypeRef = "CONCURRENCY_ID"}
			CollectionSchema.Add(piConcurrencyId)

			' The schema is registered only after every property has been added, so it is complete
			' when it joins Schemas.
			Schemas.Add(CollectionSchema)
#End Region

		End Sub
#End Region

#Region " PropertyDescriptors "

		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim TypeInfo As Type = App.GetAPITypeForInterface(GetType(IApplicationLetterColumn))
			' Static, Public and FlattenHierarchy together find a public shared
			' PropertyDescriptors method on the item type or on one of its base classes.
			Dim miPropertyDescriptors As System.Reflection.MethodInfo = TypeInfo.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' If the item type has no such method, the plain TypeDescriptor view of its properties
			' is returned, with no bindable filter or fixed order.
			If miPropertyDescriptors Is Nothing Then
				Return TypeDescriptor.GetProperties(TypeInfo)
			Else
				' Invoke receives Nothing as both target and arguments because the method is
				' shared and takes no parameters. When the item type is ApplicationLetterColumn,
				' this returns the sorted list defined in that class.
				Return CType(miPropertyDescriptors.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

	<DescriptionAttribute("Application Letter Column")> _
	<Serializable()> _
	Public Class ApplicationLetterColumn
		Inherits BusinessObject
		Implements IApplicationLetterColumn

#Region " Type Based Declarations "

		''' <summary>
		''' Reports ApplicationLetterColumns as the collection type for these items.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(ApplicationLetterColumns)
			End Get
		End Property

#End Region

#Region " Foreign Properties "

		''' <summary>
		''' Each name given to Getter and Setter matches a Name in the collection schema. Renaming
		''' one without the other is not caught by the compiler.
		''' </summary>
		Public Overridable Property ViewName() As System.String Implements IApplicationLetterColumn.ViewName
			Get
				Return CStr(Me.Getter("ViewName"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("ViewName", Value)
			End Set
		End Property

		Public Overridable Property ColumnKey() As System.String Implements IApplicationLetterColumn.ColumnKey
			Get
				Return CStr(Me.Getter("ColumnKey"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("ColumnKey", Value)
			End Set
		End Property

		Public Overridable Property ColumnName() As System.String Implements IApplicationLetterColumn.ColumnName
			Get
				Return CStr(Me.Getter("ColumnName"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("ColumnName", Value)
			End Set
		End Property

		Public Overridable Property TestData() As System.String Implements IApplicationLetterColumn.TestData
			Get
				Return CStr(Me.Getter("TestData"))
			End Get
			Set(ByVal Value As System.String)
				Me.Setter("TestData", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency properties expose getters only. When the stored value is
		''' Nothing, CStr gives Nothing, CDate gives the default date and CLng gives 0.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As System.String Implements IApplicationLetterColumn.AddedBy
			Get
				Return CStr(Me.Getter("AddedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IApplicationLetterColumn.AddedOn
			Get
				Return CDate(Me.Getter("AddedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As System.String Implements IApplicationLetterColumn.ChangedBy
			Get
				Return CStr(Me.Getter("ChangedBy"))
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IApplicationLetterColumn.ChangedOn
			Get
				Return CDate(Me.Getter("ChangedOn"))
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements IApplicationLetterColumn.ConcurrencyId
			Get
				Return CLng(Me.Getter("ConcurrencyId"))
			End Get
		End Property

#End Region

#Region " Constructors and Dispose "

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passing Nothing as the row attaches the item to its container with no backing data
			' row.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region

#Region " PropertyDescriptors "

		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim Attributes(0) As Attribute
			Attributes(0) = New BindableAttribute(True)
			' Lists every value property in schema order, so bound columns appear in the same
			' order as the schema fields.
			Dim PropertyInfoArray() As String = New String() {"ViewName", "ColumnKey", "ColumnName", "TestData", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
			Dim Descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationLetterColumn)), Attributes)
			' Sort puts these names first in array order, and any other bindable descriptor
			' follows alphabetically.
			Return Descriptors.Sort(PropertyInfoArray)
		End Function

#End Region

	End Class

End Namespace
