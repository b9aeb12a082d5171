' Provides a typed, bindable collection of fund raising event committee member objects on top of
' BusinessObjectCollection, together with the metadata the base class needs to load and save them.
' InitializeClass sets the collection name and namespace, and it resolves the concrete list and
' item types from their interfaces through App. InitializeSchema reads _ListInterface, so it
' depends on that field already being set, and it registers one Schema that maps each property to
' a FND_EVENT_COMMITTEE_MEMBER column, a code lookup, a related list, or to no column at all.
' Fill, Item, Add, AddNew, CreateNew and Remove wrap base members so that callers work with
' IFundRaisingEventCommitteeMember rather than untyped objects. The shared PropertyDescriptors
' reports the item type's properties, not the collection's own.
Imports System
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations


Namespace FundRaisingInfo

	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and Bindable plus
	''' ListBindable let the collection serve as a data-binding list source.
	''' </summary>
	<Global.System.Serializable(), _
	 Global.System.ComponentModel.Bindable(True), _
	 Global.System.ComponentModel.ListBindable(True),
	 Global.System.ComponentModel.Description("A collection of Fund Raising Event Committee Member objects")> _
	Public Class FundRaisingEventCommitteeMembers
		Inherits BusinessObjectCollection
		Implements IFundRaisingEventCommitteeMembers

		''' <summary>
		''' This constructor is called by the session or by an owning parent to create a new collection of Fund Raising Event Committee Members.
		''' </summary>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' OrgId and OrgUnitId go unchanged to the base constructor, and no other member of this
		''' class reads them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub


		''' <summary>
		''' This constructor is called by an owning parent to create new collection of Fund Raising Event Committee Members with a name.
		''' </summary>
		''' <param name="Name">The name by which the collection will be known</param>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' The runtime instantiates a Fund Raising Event Committee Member collection using the Deserialization constructor in the context of Web and Remote method calls. 
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

			MyBase.New(info, context)

		End Sub

		''' <summary>
		''' The runtime calls InitializeClass to setup the Fund Raising Event Committee Members collection meta-data.
		''' </summary>
		Protected Overloads Overrides Sub InitializeClass()

			' An empty Name is the only value replaced, so a non-empty name that is already set is
			' kept.
			If Name.Length = 0 Then
				Name = "FundRaisingEventCommitteeMembers"
			End If

			'Set the namespace
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo

			'Set the list and item type and interface references
			_ListInterface = GetType(IFundRaisingEventCommitteeMembers)
			' The concrete types come from App's interface-to-type mapping rather than being fixed
			' here, so a different implementation registered with App is picked up without
			' changing this class.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IFundRaisingEventCommitteeMember)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		''' <summary>
		''' The Item property provides indexed access to the objects of this collection.
		''' </summary>
		''' <param name="nIndex">The object index</param>
		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventCommitteeMember
			Get
				' An out-of-range index returns Nothing instead of throwing: with three items,
				' both 3 and -1 give Nothing. Because VB's And does not short-circuit, both bounds
				' are always evaluated, which is harmless here.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return Me.Items(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Fill this collection with a specific Fund Raising Event Committee Member from the database
		''' </summary>
		''' <param name="FundRaisingEventCommitteeMemberId"></param>
		Public Overridable Overloads Sub Fill(ByVal FundRaisingEventCommitteeMemberId As Int64)
			' The Filter is kept on the collection between calls, so it must be reset first.
			' Otherwise conditions from an earlier fill would be combined with the id condition.
			Filter.Reset()
			' The filter key must match the schema property name declared in InitializeSchema, not
			' the column name FND_EVENT_COMMITTEE_MEMBER_ID.
			Filter.Add("FundRaisingEventCommitteeMemberId", FundRaisingEventCommitteeMemberId)
			Me.Fill()
		End Sub

		''' <summary>
		''' Add a Fund Raising Event Committee Member to the collection.
		''' </summary>
		''' <param name="Item">The object</param>
		Public Overloads Function Add(ByVal Item As IFundRaisingEventCommitteeMember) As Integer
			MyBase.Add(Item)
			' Count - 1 is the new item's index when the base Add appends at the end. With two
			' items already present, adding one makes Count 3 and returns 2.
			Return Count - 1
		End Function

		''' <summary>
		''' Use AddNew to create a new Fund Raising Event Committee Member object thorugh the data portal for the current user
		''' </summary>
		Public Shadows Function AddNew() As IFundRaisingEventCommitteeMember
			' Shadows hides rather than overrides the base member, so a call made through a
			' BusinessObjectCollection reference reaches the base AddNew, not this typed version.
			' The same applies to CreateNew and Remove.
			Return MyBase.AddNew
		End Function

		''' <summary>
		''' Use CreateNew to create a new Fund Raising Event Committee Member object locally
		''' </summary>
		Public Shadows Function CreateNew() As IFundRaisingEventCommitteeMember
			Dim Item As IBusinessObject = MyBase.BaseCreateNew
			' Setting IsNewObjectFlag marks the locally created object as new, so the framework
			' treats it as unsaved data rather than as a row loaded from the database.
			Item.IsNewObjectFlag = True
			Return CType(Item, IFundRaisingEventCommitteeMember)
		End Function

		''' <summary>
		''' Remove a member from the collection. The change is not persisted until an Update is perfomed. 
		''' </summary>
		''' <param name="Item"></param>
		Public Shadows Sub Remove(ByVal Item As IFundRaisingEventCommitteeMember)
			' Removing an item only changes the in-memory collection, so Update must still be
			' called to persist the removal.
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Initialize the Fund Raising Event Committee Members schemas. 
		''' </summary>
		Protected Overloads Overrides Sub InitializeSchema()

			' Each variable is reused for every property of its kind: a fresh info object is
			' created for each property, configured in a With block, and added to the schema in
			' turn.
			Dim LongSchemaProperty As LongValuePropertyInfo
			Dim StringSchemaProperty As StringValuePropertyInfo
			Dim CodeSchemaProperty As CodePropertyInfo
			Dim IntegerSchemaProperty As IntegerValuePropertyInfo
			Dim ListSchemaProperty As ListPropertyInfo
			Dim DateSchemaProperty As DateValuePropertyInfo
			Dim BooleanSchemaProperty As BooleanValuePropertyInfo
			Dim ObjectSchemaProperty As ObjectValuePropertyInfo

			Dim ISchema As ISchema
			ISchema = New Schema
			' Naming the schema after the list interface's full name makes the schema's identity
			' independent of the concrete type that App resolves.
			ISchema.Name = _ListInterface.FullName
			ISchema.ItemCaption = "Fund Raising Event Committee Member"
			ISchema.TableName = "FND_EVENT_COMMITTEE_MEMBER"
			ISchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' This is the key property. KeyPosition 1 makes it the first key part, it is
			' auto-numbered with the number generated upfront, and it becomes read-only on update
			' so the key does not change once stored. The range of plus or minus 999,999,999,999
			' allows twelve digits.
			LongSchemaProperty = New LongValuePropertyInfo
			With LongSchemaProperty
				.Name = "FundRaisingEventCommitteeMemberId"
				.ColumnName = "FND_EVENT_COMMITTEE_MEMBER_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund Raising Event Committee Member Id"
				.Description = "Fund Raising Event Committee Member Id"
				.IsValueType = True
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "NUMERIC_ID"
			End With
			ISchema.Add(LongSchemaProperty)

			' This property is required but, unlike the key, not read-only on update, so the
			' committee id may be changed on an existing row.
			LongSchemaProperty = New LongValuePropertyInfo
			With LongSchemaProperty
				.Name = "FundRaisingEventCommitteeId"
				.ColumnName = "FND_EVENT_COMMITTEE_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund Raising Event Committee Id"
				.Description = "Fund Raising Event Committee Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "BIGINT"
			End With
			ISchema.Add(LongSchemaProperty)

			' MaxLength comes from the runtime parameters rather than a constant, so the customer
			' id length is configurable. Upper-casing and left padding with the '0' character are
			' declared here for the framework to apply. Like the key, the value is read-only on
			' update.
			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"

				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.UpperCase
				.PaddingDirection = StringPaddingDirectionEnum.LeftFill
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "CUSTOMER_ID"

			End With
			ISchema.Add(StringSchemaProperty)

			' SubCustomerId is limited to -999 through 999. Together with MasterCustomerId it
			' forms the customer pair that the EventTasks and MemberCustomer relationships match
			' on.
			IntegerSchemaProperty = New IntegerValuePropertyInfo
			With IntegerSchemaProperty
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True

				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "SUB_SEQUENCE"
			End With
			ISchema.Add(IntegerSchemaProperty)

			DateSchemaProperty = New DateValuePropertyInfo
			With DateSchemaProperty
				.Name = "ParticipationStatusDate"
				.ColumnName = "PARTICIPATION_STATUS_DATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Participation Status Date"
				.Description = "Participation Status Date"
				.IsValueType = True
				.IsRequired = True

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "datetime"
			End With
			ISchema.Add(DateSchemaProperty)

			' The audit fields split by requirement: AddedBy and AddedOn are required, while
			' ChangedBy and ChangedOn below are optional. Both user fields are capped at 20
			' upper-cased characters.
			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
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

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "USER_ID"
			End With
			ISchema.Add(StringSchemaProperty)

			DateSchemaProperty = New DateValuePropertyInfo
			With DateSchemaProperty
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "datetime"
			End With
			ISchema.Add(DateSchemaProperty)

			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UpperCase

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "USER_ID"
			End With
			ISchema.Add(StringSchemaProperty)

			DateSchemaProperty = New DateValuePropertyInfo
			With DateSchemaProperty
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "datetime"
			End With
			ISchema.Add(DateSchemaProperty)

			' ConcurrencyId is required and uses the same twelve-digit range as the id columns.
			LongSchemaProperty = New LongValuePropertyInfo
			With LongSchemaProperty
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True

				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "CONCURRENCY_ID"
			End With
			ISchema.Add(LongSchemaProperty)

			' MemberAddressId is optional and is the value that the MemberAddress relationship
			' matches against CustomerAddressId.
			LongSchemaProperty = New LongValuePropertyInfo
			With LongSchemaProperty
				.Name = "MemberAddressId"
				.ColumnName = "MEMBER_ADDRESS_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Member Address Id"
				.Description = ""
				.IsValueType = True

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "NUMERIC_ID"
			End With
			ISchema.Add(LongSchemaProperty)

			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
				.Name = "CalculatedLabelName"
				.ColumnName = "CALCULATED_LABEL_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Calculated Label Name"
				.Description = "Calculated Label Name"
				.IsValueType = True
				' Label names longer than 80 characters exceed the declared MaxLength.
				.MaxLength = 80

				.AccessModifier = AccessModifiers.Assembly
				.TypeRef = "varchar"
			End With
			ISchema.Add(StringSchemaProperty)


			' Code properties are typed as AppCode, and their Parameters select the code list:
			' here the COM_MEMBER_POSITION type in the FND subsystem. In each parameter the False
			' third argument differs from the True used for PositionSubCode's CODE parameter.
			CodeSchemaProperty = New CodePropertyInfo
			With CodeSchemaProperty
				.Name = "PositionCode"
				.ColumnName = "POSITION_CODE"
				.IsValueType = True

				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Position"
				.Description = "Position Code"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Assembly
				.Parameters.Add(New CodeParameter("Type", "COM_MEMBER_POSITION", False))
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
			End With
			ISchema.Add(CodeSchemaProperty)

			CodeSchemaProperty = New CodePropertyInfo
			With CodeSchemaProperty
				.Name = "ParticipationStatusCode"
				.ColumnName = "PARTICIPATION_STATUS_CODE"
				.IsValueType = True

				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Participation Status "
				.Description = "Participation Status"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Assembly
				.Parameters.Add(New CodeParameter("SubSystem", "FND", False))
				.Parameters.Add(New CodeParameter("Type", "COMMITTEE_STATUS", False))
			End With
			ISchema.Add(CodeSchemaProperty)

			' Unlike the other codes, the address type is drawn from the CUS subsystem, is
			' optional, and has empty caption and description.
			CodeSchemaProperty = New CodePropertyInfo
			With CodeSchemaProperty
				.Name = "MemberAddressTypeCode"
				.ColumnName = "MEMBER_ADDRESS_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = ""
				.Description = ""
				.AccessModifier = AccessModifiers.Assembly
				.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "CUS", False))
			End With
			ISchema.Add(CodeSchemaProperty)

			' The subcode is typed as AppSubcode. Its CODE parameter is the only one built with
			' True, and its value names the PositionCode column, POSITION_CODE, rather than a
			' fixed code.
			CodeSchemaProperty = New CodePropertyInfo
			With CodeSchemaProperty
				.Name = "PositionSubCode"
				.ColumnName = "POSITION_SUBCODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppSubcode)
				.Caption = "Position Sub Code"
				.Description = "Position Sub Code"

				.AccessModifier = AccessModifiers.Assembly
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
				.Parameters.Add(New CodeParameter("TYPE", "COM_MEMBER_POSITION", False))
				.Parameters.Add(New CodeParameter("CODE", "POSITION_CODE", True))

			End With
			ISchema.Add(CodeSchemaProperty)

			' Event tasks are a hard parent-child list matched on three pairs: the committee id,
			' and the member's MasterCustomerId and SubCustomerId against the task's
			' AssignedMasterCustomerId and AssignedSubCustomerId. All three values propagate from
			' parent to child.
			ListSchemaProperty = New ListPropertyInfo
			With ListSchemaProperty
				.Name = "EventTasks"
				.Type = GetType(IFundRaisingEventTasks)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Event Tasks"
				.Description = ""
				.IsValueType = False

				.Relationship.TargetCollectionInterface = GetType(IFundRaisingEventTasks)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("FundRaisingEventCommitteeId", "FundRaisingEventCommitteeId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "AssignedMasterCustomerId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "AssignedSubCustomerId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.HardParentChild

				.AccessModifier = AccessModifiers.Assembly


			End With
			ISchema.Add(ListSchemaProperty)

			' This is a reference, not a hard child. Type is the single ICustomer while the target
			' collection is ICustomers, and MaxOccurs 1 allows at most one customer, matched on
			' both customer id parts.
			ListSchemaProperty = New ListPropertyInfo
			With ListSchemaProperty
				.Name = "MemberCustomer"
				.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "MemberCustomer"
				.Description = ""
				.IsValueType = False

				.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = RelationshipTypeEnum.Reference

				.AccessModifier = AccessModifiers.Assembly


			End With
			ISchema.Add(ListSchemaProperty)

			ListSchemaProperty = New ListPropertyInfo
			With ListSchemaProperty
				.Name = "MemberAddress"
				.Type = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddress)
				.PropertyType = PropertyTypeEnum.ChildList
				.Caption = "Member Address"
				.Description = ""
				.IsValueType = False

				.Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.CustomerInfo.ICustomerAddresses)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' This pair uses ValuePropogationFlags.None, so, unlike the two relationships
				' above, no value is pushed from the member to the address.
				.Relationship.Add(New RelationshipPair("MemberAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.Reference

				.AccessModifier = AccessModifiers.Assembly


			End With
			ISchema.Add(ListSchemaProperty)

			' The code list is declared as a data property of type ICodeList with no ColumnName,
			' so it is not tied to a FND_EVENT_COMMITTEE_MEMBER column.
			ObjectSchemaProperty = New ObjectValuePropertyInfo
			With ObjectSchemaProperty
				.Name = "ParticipationStatusCodeList"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Participation Status Code List"
				.Description = "Participation Status"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Assembly
			End With
			ISchema.Add(ObjectSchemaProperty)

			' This property and the three after it also set no ColumnName, so none of them maps to
			' a table column in this schema.
			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
				.Name = "MemberStatusCode"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Status"
				.Description = "Member Status Code"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Assembly
			End With
			ISchema.Add(StringSchemaProperty)


			StringSchemaProperty = New StringValuePropertyInfo
			With StringSchemaProperty
				.Name = "MemberName"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Member Name"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.Assembly
			End With
			ISchema.Add(StringSchemaProperty)


			LongSchemaProperty = New LongValuePropertyInfo
			With LongSchemaProperty
				.Name = "NumOfMembers"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Total Members"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.Assembly
			End With
			ISchema.Add(LongSchemaProperty)

			BooleanSchemaProperty = New BooleanValuePropertyInfo
			With BooleanSchemaProperty
				.Name = "IsMemberExists"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Is Member Exists"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.Assembly
			End With
			ISchema.Add(BooleanSchemaProperty)

			' The schema is registered only after all its properties have been added, as the final
			' step of InitializeSchema.
			Schemas.Add(ISchema)

		End Sub

		''' <summary>
		''' This shared function describes the item type, not the collection, which is what list
		''' binding needs to show member columns. It resolves the concrete item type through App,
		''' just as InitializeClass does.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim oBaseType As System.Type
			Dim oMethod As MethodInfo
			Dim oPDC As PropertyDescriptorCollection

			'Find out if there is a define PropertyDescriptors() method
			oBaseType = App.GetAPITypeForInterface(GetType(IFundRaisingEventCommitteeMember))

			' FlattenHierarchy with Static and Public also finds a public shared
			' PropertyDescriptors inherited from a base of the item type.
			oMethod = oBaseType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If oMethod Is Nothing Then
				'No method call the default behavior
				oPDC = TypeDescriptor.GetProperties(oBaseType)
			Else
				' Invoke is called with no target and no arguments, matching a shared
				' parameterless method, and its Object result is converted to
				' PropertyDescriptorCollection on assignment.
				oPDC = oMethod.Invoke(Nothing, Nothing)
			End If

			Return oPDC
		End Function

	End Class
	
End Namespace
