' Provides a bindable, serializable collection of Abstract Call Submission Type Keyword records
' and the schema that maps them to the ABS_CALL_SUBMISSION_TYPE_KEYWORD table. InitializeClass
' picks the collection name and namespace. It then resolves the concrete list and item classes
' through App.GetAPITypeForInterface, so the classes used at run time come from the application's
' interface mapping. InitializeSchema describes each column and a five-part unique key, and reads
' the list interface that InitializeClass stored. Fill by id narrows the shared Filter before
' loading, and the typed Add, AddNew, CreateNew and Remove wrap the base collection with casts to
' the item interface.
Imports CALNENIX.API
Imports CALNENIX.API.CallForProposalsInfo
Imports CALNENIX.API.ComponentInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.ProposalInfo
Imports CALNENIX.API.ContactInfo
Imports CALNENIX.Enumerations.StringValuePropertyFormat
Imports CALNENIX.Enumerations.DecimalValuePropertyFormat
Imports CALNENIX.Enumerations.Serviceindicator
Imports System.ComponentModel
Imports CALNENIX.Constants
Imports CALNENIX.Enumerations.AccessModifiers
Imports CALNENIX.Enumerations.CapitalizationRuleEnum
Imports CALNENIX.Enumerations.AccessModifierRuleEnum
Imports CALNENIX.Enumerations.CodeSource
Imports CALNENIX.API.Utils
Imports CALNENIX.Enumerations
Namespace AbstractInfo
	''' <summary>
	''' A collection of Abstract Call Submission Type Keyword objects
	''' </summary>
	<Serializable()> _
		<System.ComponentModel.Description("A collection of Abstract Call Submission Type Keyword objects")> _
		<System.ComponentModel.ListBindable(True)>
	<Bindable(True)>
	Public Class AbstractCallSubmissionTypeKeywords
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeKeywords

#Region " Public Enums "

#End Region

#Region " Private variables "

#End Region

#Region " Constructors and initializers "


		''' <summary>
		''' New instance with new concurrency-exclusive object
		''' </summary>
		Public Sub New()
			' Everything here is passed to BusinessObjectCollection, which owns initialization;
			' this class only adds overrides and typed wrappers.
			MyBase.New()
		End Sub

		''' <summary>
		''' New Instance 
		''' </summary>
		''' <param name="OrgId">Organization Id</param>
		''' <param name="OrgUnitId">Organization Unit Id</param>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' The organization and unit ids are passed straight to the base collection and are not
			' stored by this class.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' New collection with parent business object (for gets)
		''' </summary>
		''' <param name="Name">Collection Name</param>
		''' <param name="ParentObject">Parent business object</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			' Name and ParentObject go to the base; InitializeClass keeps a non-empty Name and
			' only substitutes the default when it is empty.
			MyBase.New(Name, ParentObject)
		End Sub


		''' <summary>
		''' Serialization constructor
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			' Required so the Serializable collection can be rebuilt by the runtime serializer;
			' all restored state is handled by the base.
			MyBase.new (info, context)
		End Sub

#End Region

#Region " Business Namespace Overrides "


		''' <summary>
		''' Initializes the variables that control the class behaviour.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name applies only when Name is empty, so a name set earlier, for example
			' by the named constructor, is kept.
			If Name.Length = 0 Then Name = "AbstractCallSubmissionTypeKeywords"
			' Tags the collection with the AbstractInfo namespace value from the shared
			' enumeration.
			CALNENIXNamespace = Enumerations.NamespaceEnum.AbstractInfo
			' Must set the interface type
			_ListInterface = GetType(IAbstractCallSubmissionTypeKeywords)
			' Must set the class type from the App that maps to the configured interface
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			' Must set the item interface type
			_ItemInterface = GetType(IAbstractCallSubmissionTypeKeyword)
			' Must set the class type from the App that maps to the configured interface
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " Indexors "


		''' <summary>
		''' Gets specific item by index
		''' </summary>
		Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IAbstractCallSubmissionTypeKeyword
			Get
				' An out-of-range index returns Nothing instead of throwing; with three items,
				' indexes -1 and 3 both yield Nothing. Both comparisons are always evaluated
				' because And does not short-circuit, which is harmless here.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' The base item is cast to the item interface, so a stored object that does
					' not implement it would make CType throw.
					Return CType(MyBase.Item(nIndex), IAbstractCallSubmissionTypeKeyword)
				End If
				Return Nothing
			End Get
		End Property

#End Region

#Region " Public Business Methods "


		''' <summary>
		''' Fetch Single AbstractCallSubmissionTypeKeyword
		''' </summary>
		''' <param name="AbstractCallSubmissionTypeKeywordId">primary key of the AbstractCallSubmissionTypeKeyword</param>
		Overridable Overloads Sub Fill(AbstractCallSubmissionTypeKeywordId As Int64)
			Filter.Reset() ' This is necessary to cover the case when a filter was automatically created by a previous search by Code
			' CStr turns the Int64 key into the filter's string form, so an id of 42 becomes "42".
			Filter.Add("AbstractCallSubmissionTypeKeywordId", CStr(AbstractCallSubmissionTypeKeywordId))
			' The parameterless Fill loads using the filter just built, so the result is limited
			' to rows matching that single key.
			Fill()
		End Sub

		' =============== Add/Remove/Items management =================
		''' <summary>Overload: Adds a new instance to the collection of its correct type</summary>
		Overloads Function Add(Item As IAbstractCallSubmissionTypeKeyword) As Integer
			' Count - 1 is the index of the added item only if the base Add appends at the end;
			' with two items already present, the method returns 2.
			MyBase.Add(Item)
			Return Count - 1
		End Function

		''' <summary>Overload: Adds a new instance to collections of its correct type</summary>
		Overloads Function AddNew() As IAbstractCallSubmissionTypeKeyword
			' The base AddNew both creates and adds the object; this overload only narrows its
			' type to the item interface.
			Return CType(MyBase.AddNew(), IAbstractCallSubmissionTypeKeyword)
		End Function

		''' <summary>Overload: Creates a new instance but does NOT add to collections</summary>
		Overloads Function CreateNew() As IAbstractCallSubmissionTypeKeyword
			' BaseCreateNew builds the object without placing it in the collection, unlike AddNew.
			Dim oNew As IBusinessObject = MyBase.BaseCreateNew
			' The flag marks the detached object as new, so it keeps that state when a caller
			' later adds it with Add.
			oNew.IsNewObjectFlag = True
			Return CType(oNew, IAbstractCallSubmissionTypeKeyword)
		End Function

		''' <summary>
		''' Removes or deletes the item from the collection.
		''' </summary>
		Overloads Sub Remove(Item As IAbstractCallSubmissionTypeKeyword)
			MyBase.Remove(Item)
		End Sub

#End Region

#Region " Schema Initialization "


		''' <summary>
		''' Initializes the collection object's schema.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim ischema As ISchema = New Schema()
			' The schema is named after the list interface's full name, which InitializeClass must
			' already have stored in _ListInterface.
			ischema.Name = Me._ListInterface.FullName
			ischema.ItemCaption = "Abstract Call Submission Type Keyword"
			' The table name tells the base data layer which database table these properties map
			' to.
			ischema.TableName = "ABS_CALL_SUBMISSION_TYPE_KEYWORD"

			ischema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' This property is the record key: KeyPosition 1 makes it the first key part, and it
			' is auto-numbered with the number generated before the row is written.
			Dim ipilAbstractCallSubmissionTypeKeywordId As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ipilAbstractCallSubmissionTypeKeywordId
				.Name = "AbstractCallSubmissionTypeKeywordId"
				.ColumnName = "ABS_CALL_SUBMISSION_TYPE_KEYWORD_ID"
				.Type = GetType(Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Abstract Call Submission Type Keyword Id"
				.Description = "This value property displays the system generated unique record ID."
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				' Read-only only on update, so the generated id can still be supplied on insert
				' but never changed afterwards.
				.IsReadOnly.OnUpdate = True

				.KeyPosition = 1
				.MinValue = 0
				' The id range is 0 through 999999999999, the largest twelve-digit value.
				.MaxValue = 999999999999
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ischema.Add(ipilAbstractCallSubmissionTypeKeywordId)


			' Organization and unit ids are read-only on both insert and update, limited to 8
			' characters and forced to uppercase.
			Dim ipilOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Organization Id"
				.Description = "This value property displays the Organization ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			ischema.Add(ipilOrganizationId)


			Dim ipilOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			ischema.Add(ipilOrganizationUnitId)


			' The call code and submission type code are required, at most 24 characters, and
			' cannot be written on insert or update through this schema.
			Dim ipilAbstractCallCode As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilAbstractCallCode
				.Name = "AbstractCallCode"
				.ColumnName = "ABS_CALL_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Abstract Call Code"
				.Description = "This value property identifies the call for papers or call for participation related to the call submission type for which the keyword is being created."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 24
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "PRODUCT_CODE"
			End With
			ischema.Add(ipilAbstractCallCode)


			Dim ipilSubmissionTypeCode As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilSubmissionTypeCode
				.Name = "SubmissionTypeCode"
				.ColumnName = "SUBMISSION_TYPE_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Submission Type Code"
				.Description = "This value property identifies the call submission type for which the keyword is being created."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 24
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "PRODUCT_CODE"
			End With
			ischema.Add(ipilSubmissionTypeCode)


			' AddedOn and AddedBy are required, while ChangedOn and ChangedBy below are not, so a
			' record that was never modified can leave those empty.
			Dim ipilAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
			With ipilAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Added On"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.IsRequired = True
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ischema.Add(ipilAddedOn)


			Dim ipilAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Added By"
				.Description = "This value property displays the user ID of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				' User ids in the audit columns are capped at 20 characters and uppercased.
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			ischema.Add(ipilAddedBy)


			Dim ipilChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
			With ipilChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ischema.Add(ipilChangedOn)


			Dim ipilChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Changed By"
				.Description = "This value property displays the user ID of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			ischema.Add(ipilChangedBy)


			' ConcurrencyId shares the id's 0 to 999999999999 range and is required on every
			' record.
			Dim ipilConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ipilConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 999999999999
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			ischema.Add(ipilConcurrencyId)


			' KeywordCode is read-only only on update, so it can be chosen when a keyword is
			' inserted but not changed later; it is uppercased and capped at 24 characters.
			Dim ipilKeywordCode As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ipilKeywordCode
				.Name = "KeywordCode"
				.ColumnName = "KEYWORD_CODE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Getter
				.Caption = "Keyword Code"
				.Description = "This value property displays the Keyword Code."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 24
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Security Access Modifiers
				.AccessModifier = Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CODE_CODE"
			End With
			ischema.Add(ipilKeywordCode)

			'Add UniqueConstraints
			ischema.UniqueConstraints.Add(New PropertyInfoList())
			With ischema.UniqueConstraints(ischema.UniqueConstraints.Count - 1)
				' Lookups by name need these properties to have been added to the schema earlier
				' in this method; reordering would break the constraint.
				.Add(ischema("OrganizationId"))
				.Add(ischema("OrganizationUnitId"))
				.Add(ischema("AbstractCallCode"))
				.Add(ischema("SubmissionTypeCode"))
				' Together the five properties form one composite unique key: two keywords may
				' share any four of the values but not all five.
				.Add(ischema("KeywordCode"))
			End With

			' The finished schema is stored in the collection's Schemas, where the base collection
			' can use it for its table and column mappings.
			Me.Schemas.Add(ischema)

		End Sub

#End Region

#Region " Shared schema properties "

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' The descriptors come from the configured item class, not from this collection, so a
			' remapped item type changes the result.
			Dim oType As Type = App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeKeyword))
			' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
			' of the item type be found as well.
			Dim oMeth As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
			If oMeth Is Nothing Then
				' Without such a method the fallback returns every property TypeDescriptor
				' reports, in its default order, with no bindable filter or fixed ordering.
				Return TypeDescriptor.GetProperties(oType)
			End If

			' The method is shared, so it is invoked with no target instance and no arguments.
			Return CType(oMeth.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

		End Function


#End Region

#Region " Collection Load Override Methods "

#End Region

#Region " Data Access Overrides "


#End Region

#Region " Events "

#End Region

	End Class
End Namespace
