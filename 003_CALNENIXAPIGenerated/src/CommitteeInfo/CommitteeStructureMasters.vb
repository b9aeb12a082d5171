Namespace CommitteeInfo
''' <summary>
''' Typed collection of committee structure records. Each record is keyed on committee customer, sub
''' ID and begin date, and the schema below defines its columns, limits and links.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of CommitteeStructureMaster objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class CommitteeStructureMasters
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters


#Region "      Constructor Logic       "

	Public Sub New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' The parent object is passed to the base so the collection stays tied to it.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		' tracks parent objects in the BusinessObjectCollection
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Used when deserializing. The base restores its state from the serialization info.
	''' </summary>
	Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Initializes class level variables specific to the interfaces.
	''' </summary>
	''' <remarks></remarks>
	Protected Overrides Sub InitializeClass()

		' A name already given through the name/parent constructor is kept. The default is only
		' used when the name is empty.
		If Me.Name.Length = 0 Then
			Me.Name = "CommitteeStructureMasters"
		End If
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo
		_ListInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters)
		' Concrete types are looked up from the interfaces at runtime, so the registered
		' implementation is used.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

	End Sub

#End Region

	Default Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
		Get
			' An index below zero or at Count or above returns Nothing rather than throwing. With
			' 3 items, an index of 3 gives Nothing.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
			End If
			Return Nothing
		End Get
	End Property

	Overridable Overloads Sub Fill(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Int32, ByVal BeginDate As DateTime)
		' Clear earlier criteria first so they are not combined with the three set here. Together
		' these three values match the full record key.
		Me.Filter.Reset()
		Me.Filter.Add("CommitteeMasterCustomer", CommitteeMasterCustomer)
		Me.Filter.Add("CommitteeSubCustomer", CStr(CommitteeSubCustomer))
		' Filter values are strings. CStr formats the date using the current culture.
		Me.Filter.Add("BeginDate", CStr(BeginDate))
		Me.Fill()
	End Sub

	Public Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster) As Int32
		MyBase.Add(Item)
		' Returns the last position. If the list held 3 items before the add, this returns 3.
		Add = Me.Count - 1
	End Function

	Public Shadows Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
		Return DirectCast(MyBase.AddNew, CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
	End Function

	Public Shadows Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
		Dim obj As CALNENIX.API.Core.IBusinessObject
		obj = MyBase.BaseCreateNew()
		' Sets the new-object flag explicitly on the created object. AddNew here does not set it.
		obj.IsNewObjectFlag = True
		Return DirectCast(obj, CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
	End Function

	Public Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
		MyBase.Remove(Item)
	End Sub

	Public Overridable Function GetCurrentCommitteeStructure(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Int32, ByVal BeginDate As System.DateTime) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
		' Always throws at this level. Callers need a derived type that overrides it.
		Throw (New NotImplementedException(" GetCurrentCommitteeStructure is not implemeted in the generated layer.  Please use the base layer method."))
	End Function

	Public Overridable Function GetCurrentCommitteeStructure(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Int32) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureMasters.GetCurrentCommitteeStructure
		' Same as the overload above. It always throws here.
		Throw (New NotImplementedException(" GetCurrentCommitteeStructure is not implemeted in the generated layer.  Please use the base layer method."))
	End Function

#Region "      Schema Logic        "
	Protected Overrides Sub InitializeSchema()

		Dim oSchema As Core.ISchema = New Core.Schema
		Dim oValue As Core.StringValuePropertyInfo
		Dim oValueDate As Core.DateValuePropertyInfo
		Dim oValueInt As Core.IntegerValuePropertyInfo
		Dim oValueLong As Core.LongValuePropertyInfo
		Dim oList As Core.ListPropertyInfo
		Dim oValueBool As Core.BooleanValuePropertyInfo
		Dim oValueObj As Core.ObjectValuePropertyInfo

		'  Schema definition for table node CommitteeStructureMasters
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Committee  Structure Master"

		' Database table name
		oSchema.TableName = "COM_COMMITTEE_STRUCT_MAST"

		oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

		'  Schema definition for property node CommitteeMasterCustomer
		oValue = New Core.StringValuePropertyInfo
		With oValue
			.Name = "CommitteeMasterCustomer"
			.ColumnName = "COMMITTEE_MAST_CUST"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Committee"
			.Description = "This value property displays the committee customer ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			' Key positions 1 to 3 form the composite key. All three are read-only on update, so a
			' saved record's key cannot change.
			.KeyPosition = 1
			' The length comes from a runtime parameter. With left zero padding and a length of 8,
			' "123" becomes "00000123".
			.MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = String.Empty
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(oValue)

		'  Schema definition for property node CommitteeSubCustomer
		oValueInt = New Core.IntegerValuePropertyInfo
		With oValueInt
			.Name = "CommitteeSubCustomer"
			.ColumnName = "COMMITTEE_SUB_CUST"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Sub ID"
			.Description = "This value property displays the committee subcustomer ID."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 2
			.MinValue = 0
			' Sub ID is limited to 0 through 999.
			.MaxValue = 999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(oValueInt)

		'  Schema definition for property node BEGIN_DATE
		oValueDate = New Core.DateValuePropertyInfo
		With oValueDate
			.Name = "BeginDate"
			.ColumnName = "BEGIN_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Begin Date"
			.Description = "This value property displays the begin date."
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 3
			' This default is taken when the schema is built, as the date part only. A server time
			' of 14:30 gives midnight of that day.
			.DefaultValue = [Global].App.ServerDateTime.Date
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		oSchema.Add(oValueDate)

		'  Schema definition for property node END_DATE
		oValueDate = New Core.DateValuePropertyInfo
		With oValueDate
			.Name = "EndDate"
			.ColumnName = "END_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "End Date"
			.Description = "This value property displays the end date."
			.IsValueType = True
			' End date is read-only on both insert and update, so these writes never set it.
			.IsReadOnly.OnInsert = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		oSchema.Add(oValueDate)

		'  Schema definition for property node DESCRIPTION
		oValue = New Core.StringValuePropertyInfo
		With oValue
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 50
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(oValue)

		'  Schema definition for property node ADDOPER
		oValue = New Core.StringValuePropertyInfo
		With oValue
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oValue)

		'  Schema definition for property node ADDDATE
		oValueDate = New Core.DateValuePropertyInfo
		With oValueDate
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		oSchema.Add(oValueDate)

		'  Schema definition for property node MODOPER
		oValue = New Core.StringValuePropertyInfo
		With oValue
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oValue)

		'  Schema definition for property node MODDATE
		oValueDate = New Core.DateValuePropertyInfo
		With oValueDate
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		oSchema.Add(oValueDate)

		'  Schema definition for property node CONCURRENCY_ID
		oValueLong = New Core.LongValuePropertyInfo
		With oValueLong
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			' Upper bound is twelve nines.
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(oValueLong)

		'  Schema definition for property node CommitteeStructureDetails
		oList = New Core.ListPropertyInfo
		With oList
			.Name = "Details"
			.Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ALRelationship
			.Caption = "Committee Structure Details"
			.Description = "This list property displays the committee structure details."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureDetails)
			.Relationship.MinOccurs = 0
			' Details and Members both use 0 for minimum and maximum occurrences. Customer uses a
			' maximum of 1.
			.Relationship.MaxOccurs = 0
			' Details are linked on all three key parts, so each detail set belongs to one
			' structure begin date. The keys are copied to the details on insert.
			.Relationship.Add(New Core.RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.Add(New Core.RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.Add(New Core.RelationshipPair("BeginDate", "BeginDate", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Bidirectional
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oList)

		'  Schema definition for property node CommitteeMembers
		oList = New Core.ListPropertyInfo
		With oList
			.Name = "Members"
			.Type = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ALRelationship
			.Caption = "Committee Members"
			.Description = "This list property displays the committee members."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CommitteeInfo.ICommitteeMembers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			' Members are linked only on customer and sub ID, not on begin date. All structures of
			' one committee therefore reach the same member set.
			.Relationship.Add(New Core.RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.Add(New Core.RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Unidirectional
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oList)

		'  Schema definition for property node Customer
		oList = New Core.ListPropertyInfo
		With oList
			.Name = "Customer"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ALRelationship
			.Caption = "Customer"
			.Description = "This list property displays the customer."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			' The link property names differ here. The committee keys map to the customer's
			' MasterCustomerId and SubCustomerId, and at most one customer matches.
			.Relationship.Add(New Core.RelationshipPair("CommitteeMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.Add(New Core.RelationshipPair("CommitteeSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnInsert))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Unidirectional
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oList)

		'  Schema definition for property node EnforceCommitteeStructureFlag
		oValueBool = New Core.BooleanValuePropertyInfo
		With oValueBool
			.Name = "EnforceCommitteeStructureFlag"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Enforce Committee Structure Flag"
			.Description = "This transient property displays the Enforce Committee Structure flag."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oValueBool)

		'  Schema definition for property node IsStructureCurrent
		oValueBool = New Core.BooleanValuePropertyInfo
		With oValueBool
			.Name = "IsStructureCurrent"
			.Type = GetType(System.Boolean)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Is Structure Current"
			.Description = "This transient property returns TRUE if the committee structure is current."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oValueBool)

		'  Schema definition for property node PositionListForCommittee
		oValueObj = New Core.ObjectValuePropertyInfo
		With oValueObj
			.Name = "PositionListForCommittee"
			.Type = GetType(Core.ICodeList)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "PositionListForCommittee"
			.Description = "This transient property displays the committee's position list."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		oSchema.Add(oValueObj)

		' Registered only after all properties have been added.
		Me.Schemas.Add(oSchema)

	End Sub

#End Region

	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim BusinessType As System.Type
		Dim mi As System.Reflection.MethodInfo
		BusinessType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster))
		' FlattenHierarchy lets a static PropertyDescriptors declared on a base of the item type
		' be found.
		mi = BusinessType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
		If mi Is Nothing Then
			' Falls back to the standard descriptors when the item type declares no such method.
			PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(BusinessType)
		Else
			' Invoked as a shared method with no arguments.
			PropertyDescriptors = DirectCast(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If

	End Function

End Class
End Namespace
