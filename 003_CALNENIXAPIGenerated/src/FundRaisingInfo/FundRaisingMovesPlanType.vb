' Defines a business-object list and its item type for the FND_MOVES_PLAN_TYPE table, keyed by
' organization, organization unit and moves plan type. The list class resolves its list and item
' types through CALNENIX.Global.App.GetAPITypeForInterface in InitializeClass, then builds a
' schema in InitializeSchema that maps each property to a column, key position, length and
' validation rule. The item class reads and writes most schema properties through the base Getter
' and Setter, passing the property name as a string that matches the schema entry's Name. Fill
' turns three key values into filter criteria before loading, and both classes supply ordered,
' bindable property descriptors for data binding.
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Exception
Imports CALNENIX.API.Core
Imports CALNENIX.Shared.Utilities
Imports CALNENIX.API.Attributes
Imports CALNENIX.API.Utilities
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports System.ComponentModel.TypeConverter

Namespace FundRaisingInfo
	'''<summary>
	'''A collection of <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> objects.
	'''</summary>
	<Serializable(),
	 ComponentModel.ListBindable(True),
	 ComponentModel.Bindable(True),
	 ComponentModel.Description("A collection of Fund Raising Moves Plan Type objects")>
	Public Class FundRaisingMovesPlanTypes
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes

#Region "Contructors"
		'''<summary>
		'''Initializes a new instance of the  class.
		'''</summary>
		Public Sub New()
			' The parameterless form leaves the Name empty, so InitializeClass later falls back to
			' the default list name "FundRaisingMovesPlanTypes".
			MyBase.New()
		End Sub
		'''<summary>
		'''Creates a Fund Raising Moves Plan Type List for the given organization and organization unit.
		'''</summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Organization and organization unit ids go straight to the base constructor; this
			' class does not itself add them to the Filter, unlike the three-argument Fill.
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		'''<summary>
		'''Initializes a <see cref="FundRaisingMovesPlanTypes">FundRaisingMovesPlanTypes</see> list object.
		'''</summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			' Used when the list hangs off a parent object under a property name; a non-empty Name
			' here is kept by InitializeClass instead of being replaced with the default.
			MyBase.New(Name, ParentObject)
		End Sub
		''' <summary>
		''' Serialization constructor matching the Serializable attribute, so a serialized list can
		''' be rebuilt through the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Shared Properties and Methods"
		'Class Constants
		Protected Overrides Sub InitializeClass()
			' Only an empty Name is replaced, so a name given through the (Name, ParentObject)
			' constructor survives.
			If Name.Length = 0 Then
				Name = "FundRaisingMovesPlanTypes"
			End If
			CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			' InitializeSchema uses _ListInterface.FullName as the schema name, so this field must
			' be set here before the schema is built.
			_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes)
			' The concrete list type is looked up from the interface rather than fixed to this
			' class, so the application can map the interface to another implementation.
			_ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)
			' The item type is resolved the same way; the shared PropertyDescriptors methods
			' resolve the item interface the same way, so all of them agree on which class
			' describes an item.
			_ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		'''<summary>
		'''Provides default access to the <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> list.
		'''</summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing; with three items, index
				' 3 or -1 both yield Nothing, so callers must check the result.
				If nIndex >= 0 And nIndex < Items.Count Then
					' The base item is cast to the item interface; an object in the list that does
					' not implement it would make this CType fail.
					Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)
				Else
					Return Nothing
				End If
			End Get
		End Property

		'''<summary>
		'''Fills a <see cref="FundRaisingMovesPlanTypes">FundRaisingMovesPlanType</see> list object.
		'''</summary>
		'''<param name="OrganizationId">_ValueDescription_</param>
		'''<param name="OrganizationUnitId">_ValueDescription_</param>
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MovesPlanType As String) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.Fill
			' The filter is cleared first, and only the three key values below go into it before
			' the base Fill runs.
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			' These three names match the key properties with KeyPosition 1, 2 and 3 in
			' InitializeSchema.
			Filter.Add("MovesPlanType", MovesPlanType)
			' The parameterless base Fill runs with the filter just built; this overload only
			' prepares the criteria.
			Fill()
		End Sub
		'''<summary>
		'''Adds a <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> to a list object.
		'''</summary>
		'''<param name="Item">The <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> to be added to the list.</param>
		'''<returns>Returns the index of the FundRaisingMovesPlanType in the list.</returns>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.Add
			' The return value assumes the base Add appends at the end: with two items already
			' present, the new one is reported at index 2, which is Count - 1 after the add.
			MyBase.Add(Item)
			Return Count - 1
		End Function
		'''<summary>
		'''Adds a <see cref="IFundRaisingMovesPlanType">IFundRaisingMovesPlanType</see> to a list object.
		'''</summary>
		Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.AddNew
			' The base result is returned as the item interface type declared by this function.
			Return MyBase.AddNew()
		End Function

		'''<summary>
		'''Creates a new <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see>.
		'''</summary>
		Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.CreateNew
			' The object is created through the base class; this method does not itself add it to
			' the list, in contrast with AddNew.
			Dim objItem As IBusinessObject = MyBase.BaseCreateNew()
			' The new object is marked as new.
			objItem.IsNewObjectFlag = True
			Return objItem
		End Function
		'''<summary>
		'''Removes a <see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> from a list object.
		'''</summary>
		'''<param name="Item"><see cref="FundRaisingMovesPlanType">FundRaisingMovesPlanType</see> to be removed.</param>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypes.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds the metadata for one row of FND_MOVES_PLAN_TYPE; each property's Name must match
		''' the string the item class passes to Getter and Setter.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim objSchema As ISchema
			objSchema = New CALNENIX.API.Core.Schema
			'Identification information about this type.
			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "Fund Raising Moves Plan Type"
			objSchema.TableName = "FND_MOVES_PLAN_TYPE"
			objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			' ================================
			' BEGIN [FundRaisingMovesPlanType] Properties
			' ================================

			' --------------------------------
			' BEGIN [OrganizationId] Property
			' --------------------------------

			Dim Property2 As StringValuePropertyInfo
			Property2 = New StringValuePropertyInfo

			With Property2
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				' The three key columns (positions 1 to 3) are all read-only on update, so an
				' existing row's key cannot be changed through this object.
				.IsReadOnly.OnUpdate = True
				' OrganizationId, OrganizationUnitId and MovesPlanType form a three-part key in
				' that order; Fill filters on the same three values.
				.KeyPosition = 1
				.MaxLength = 8
				' Both organization key parts are limited to 8 characters and uppercased, and
				' share the "ORG" type reference.
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With

			objSchema.Add(Property2)

			' --------------------------------
			' END [OrganizationId] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [OrganizationUnitId] Property
			' --------------------------------

			Dim Property3 As StringValuePropertyInfo
			Property3 = New StringValuePropertyInfo

			With Property3
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With

			objSchema.Add(Property3)

			' --------------------------------
			' END [OrganizationUnitId] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [MovesPlanType] Property
			' --------------------------------

			Dim Property4 As StringValuePropertyInfo
			Property4 = New StringValuePropertyInfo

			With Property4
				.Name = "MovesPlanType"
				.ColumnName = "MOVES_PLAN_TYPE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Moves Plan Type"
				.Description = "Moves Plan Type"
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				' MaxLength 24 and the validation pattern below agree: the pattern accepts 1 to 24
				' word characters, so "MAJOR_GIFT" passes while "MAJOR GIFT" fails because of the
				' space and an empty value fails because at least one character is required.
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.ValidationExpression = "^([\w]{1,24})$"
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "PRODUCT_CODE"
				' Only MovesPlanType and MovesPlanTypeDescription are marked for advanced search.
				.IsAvailableforAdvancedSearch = True
			End With

			objSchema.Add(Property4)

			' --------------------------------
			' END [MovesPlanType] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [MovesPlanTypeDescription] Property
			' --------------------------------

			Dim Property5 As StringValuePropertyInfo
			Property5 = New StringValuePropertyInfo

			With Property5
				.Name = "MovesPlanTypeDescription"
				.ColumnName = "MOVES_PLAN_TYPE_DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Moves Plan Type Description"
				.Description = "Moves Plan Type Description"
				.IsValueType = True
				.IsRequired = True
				' The description is required and allows up to 500 characters, with no validation
				' expression and no capitalization rule, unlike the key columns.
				.MaxLength = 500
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
				.IsAvailableforAdvancedSearch = True
			End With

			objSchema.Add(Property5)

			' --------------------------------
			' END [MovesPlanTypeDescription] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [ActiveFlag] Property
			' --------------------------------

			Dim Property6 As BooleanValuePropertyInfo
			Property6 = New BooleanValuePropertyInfo

			With Property6
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Active"
				.Description = "Active Flag"
				.IsValueType = True
				' New items get ActiveFlag True by default; ActiveFlag is not marked required.
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With

			objSchema.Add(Property6)

			' --------------------------------
			' END [ActiveFlag] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [AddedOn] Property
			' --------------------------------

			Dim Property7 As DateValuePropertyInfo
			Property7 = New DateValuePropertyInfo

			With Property7
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' Date.Today.Date is taken when this schema is built, not when each object is
				' created, so the default is the date at which InitializeSchema ran.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With

			objSchema.Add(Property7)

			' --------------------------------
			' END [AddedOn] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [AddedBy] Property
			' --------------------------------

			Dim Property8 As StringValuePropertyInfo
			Property8 = New StringValuePropertyInfo

			With Property8
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				' AddedOn and AddedBy are required, while ChangedOn and ChangedBy are not, so a
				' row that has never been changed can leave them empty.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With

			objSchema.Add(Property8)

			' --------------------------------
			' END [AddedBy] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [ChangedOn] Property
			' --------------------------------

			Dim Property9 As DateValuePropertyInfo
			Property9 = New DateValuePropertyInfo

			With Property9
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With

			objSchema.Add(Property9)

			' --------------------------------
			' END [ChangedOn] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [ChangedBy] Property
			' --------------------------------

			Dim Property10 As StringValuePropertyInfo
			Property10 = New StringValuePropertyInfo

			With Property10
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With

			objSchema.Add(Property10)

			' --------------------------------
			' END [ChangedBy] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [ConcurrencyId] Property
			' --------------------------------

			Dim Property11 As LongValuePropertyInfo
			Property11 = New LongValuePropertyInfo

			With Property11
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' The allowed range is plus or minus 999,999,999,999, which fits well inside a
				' Long.
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With

			objSchema.Add(Property11)

			' --------------------------------
			' END [ConcurrencyId] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [Stages] Property
			' --------------------------------

			Dim Property12 As ListPropertyInfo
			Property12 = New ListPropertyInfo

			With Property12
				.Name = "Stages"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStages)
				' Stages is a list property of type DatabaseList with no column name, unlike the
				' value properties above.
				.PropertyType = PropertyTypeEnum.DatabaseList
				.Caption = "Stages"
				.Description = "This list property displays all stages for an Plan Type"
				.IsValueType = False
				' The target collection is resolved by interface, matching the typed Stages
				' property on the item class.
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStages)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				' Each pair links a property on this object to the same-named property on the
				' stage objects; all three key parts are linked, so stages are matched on the full
				' three-part key.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId",
				"OrganizationId",
				True,
				ValuePropogationFlags.Synchronized))

				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId",
				"OrganizationUnitId",
				True,
				ValuePropogationFlags.Synchronized))

				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MovesPlanType",
				"MovesPlanType",
				True,
				ValuePropogationFlags.Synchronized))

				' The stage list is declared Dependent on this plan type.
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Dependent
				.AccessModifier = AccessModifiers.ReadWrite

			End With
			objSchema.Add(Property12)

			' --------------------------------
			' END [Stages] Property
			' --------------------------------

			' --------------------------------
			' BEGIN [HasActiveMovesStage] Property
			' --------------------------------

			Dim Property79 As BooleanValuePropertyInfo
			Property79 = New BooleanValuePropertyInfo

			With Property79
				.Name = "HasActiveMovesStage"
				.Type = GetType(Boolean)
				' Unlike every other database field here, HasActiveMovesStage has no ColumnName or
				' TypeRef, and the item class reads it from the _HasActiveMovesStage field rather
				' than through Getter.
				.PropertyType = PropertyTypeEnum.DatabaseField
				.Caption = "Has Active Moves Stage"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With

			objSchema.Add(Property79)

			' --------------------------------
			' END [HasActiveMovesStage] Property
			' --------------------------------

			' ================================
			' END [FundRaisingMovesPlanType] Properties
			' ================================

			Schemas.Add(objSchema)
		End Sub

		''' <summary>
		''' Lets callers get item property descriptors from the list type without an item instance.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim objMethod As System.Reflection.MethodInfo
			Dim objType As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType))
			' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base
			' class be found as well as one declared on the resolved type itself.
			objMethod = objType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If objMethod Is Nothing Then
				' If the resolved item type has no such method, the standard TypeDescriptor
				' property list of that type is returned instead.
				Return System.ComponentModel.TypeDescriptor.GetProperties(objType)
			End If
			' The static method is invoked with no instance and no arguments, and its result is
			' cast to a PropertyDescriptorCollection.
			Return CType(objMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function
#End Region

	End Class

	'''<summary>
	'''Hold the Moves Plan type attributes
	'''</summary>
	<Serializable(),
	 ComponentModel.Description("Fund Raising Moves Plan Type")>
	Public Class FundRaisingMovesPlanType
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType

		''' <summary>
		''' HasActiveMovesStage returns this Friend field directly, so its value comes only from
		''' code in the same assembly that assigns it.
		''' </summary>
		Friend _HasActiveMovesStage As Boolean

#Region "Constructors"
		'''<summary>
		'''Initializes a new instance of the FundRaisingMovesPlanType class.
		'''</summary>
		Public Sub New()
		End Sub

		'''<summary>
		'''Initializes a new instance of a FundRaisingMovesPlanType class.
		'''</summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Ties the new item to its owning collection.
			MyBase.New(Container)
		End Sub

		'''<summary>
		''' Initializes a new instance of the FundRaisingMovesPlanType class. Use this constructor to hydrate from a database row.
		'''</summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the item from a schema supplied by the caller instead of one taken from a
		''' container.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' Serialization constructor matching the Serializable attribute on this class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Properties and Methods"
		'''<summary>
		'''Returns the type of the object's container (collection).
		'''</summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Points back to the list class, pairing this item type with
				' FundRaisingMovesPlanTypes.
				Return GetType(FundRaisingMovesPlanTypes)
			End Get
		End Property

		'''<summary>
		''' Gets or set _ValueDescription_
		'''</summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.OrganizationId
			Get
				' The "OrganizationId" string is the schema property Name; keep the two identical
				' when renaming either.
				Return Getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		'''<summary>
		''' Gets or set _ValueDescription_
		'''</summary>
		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		'''<summary>
		''' Gets or set _ValueDescription_
		'''</summary>
		Public Overridable Property MovesPlanType() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.MovesPlanType
			Get
				Return Getter("MovesPlanType")
			End Get
			Set(ByVal Value As String)
				' MovesPlanType has KeyPosition 3 and is read-only on update in the schema.
				Setter("MovesPlanType", Value)
			End Set
		End Property

		'''<summary>
		''' Gets or set _ValueDescription_
		'''</summary>
		Public Overridable Property MovesPlanTypeDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.MovesPlanTypeDescription
			Get
				Return Getter("MovesPlanTypeDescription")
			End Get
			Set(ByVal Value As String)
				Setter("MovesPlanTypeDescription", Value)
			End Set
		End Property

		'''<summary>
		''' Gets or set Flag to identify the Moves Plan Type as active or inactive
		'''</summary>
		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.ActiveFlag
			Get
				' ActiveFlag is read through Getter like the other schema-backed properties; its
				' schema default is True.
				Return Getter("ActiveFlag")
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		'''<summary>
		''' Gets _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.AddedOn
			Get
				' AddedOn, AddedBy, ChangedOn, ChangedBy and ConcurrencyId have no setter here,
				' even though their schema entries are ReadWrite.
				Return Getter("AddedOn")
			End Get
		End Property

		'''<summary>
		''' Gets _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.AddedBy
			Get
				Return Getter("AddedBy")
			End Get
		End Property

		'''<summary>
		''' Gets _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		'''<summary>
		''' Gets _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		'''<summary>
		''' Gets _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.ConcurrencyId
			Get
				' The Long value is checked in the schema against a range of plus or minus
				' 999,999,999,999.
				Return Getter("ConcurrencyId")
			End Get
		End Property

		'''<summary>
		'''Collection of related  objects.
		'''</summary>
		Public Overridable ReadOnly Property Stages() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStages Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.Stages
			Get
				' Returns the dependent stage list linked to this plan type through the three key
				' pairs declared in the schema.
				Return Getter("Stages")
			End Get
		End Property

		'''<summary>
		''' _ValueDescription_
		'''</summary>
		Public Overridable ReadOnly Property HasActiveMovesStage() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType.HasActiveMovesStage
			Get
				' Returns the Friend field, not a schema value, so anything read or saved through
				' Getter does not change this property.
				Return _HasActiveMovesStage
			End Get
		End Property

		''' <summary>
		''' Shadows hides the base class's shared PropertyDescriptors; the list class's
		''' PropertyDescriptors method finds this one by reflection when this class is the resolved
		''' item type.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim props As System.ComponentModel.PropertyDescriptorCollection
			Dim attribs(0) As System.Attribute
			' Only properties carrying Bindable(True) are requested from the type cache.
			attribs(0) = New System.ComponentModel.BindableAttribute(True)
			' A bound of 9 gives ten slots, one for each name below.
			Dim sortProperties(9) As String
			sortProperties(0) = "OrganizationId"
			sortProperties(1) = "OrganizationUnitId"
			sortProperties(2) = "MovesPlanType"
			sortProperties(3) = "MovesPlanTypeDescription"
			sortProperties(4) = "ActiveFlag"
			sortProperties(5) = "AddedOn"
			sortProperties(6) = "AddedBy"
			sortProperties(7) = "ChangedOn"
			sortProperties(8) = "ChangedBy"
			sortProperties(9) = "ConcurrencyId"
			' Properties are taken for the resolved API type, which is not necessarily this class.
			props = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)), attribs)
			' PropertyDescriptorCollection.Sort puts the ten named properties first in this order
			' and places the rest, such as Stages and HasActiveMovesStage, after them in the
			' default order.
			Return props.Sort(sortProperties)
		End Function
#End Region

	End Class

End Namespace
