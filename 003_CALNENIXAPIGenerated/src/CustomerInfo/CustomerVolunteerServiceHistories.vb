' Holds customer volunteer service history records on top of the shared business-object collection
' base, mostly by casting base results to ICustomerVolunteerServiceHistory. InitializeClass names
' the list and resolves the concrete list and item types from their interfaces at run time.
' InitializeSchema then describes the backing table, its key, columns, limits, required flags and
' code lookups, and registers that description with the base. InitializeSchema reads
' _ListInterface for the schema name, so InitializeClass must have run before it. Fill by id works
' through the base filter, and PropertyDescriptors exposes the item type's binding properties
' without needing an instance.
Namespace CustomerInfo

#Region "Customer Volunteer Service History collection class."

	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and the Bindable and
	''' ListBindable attributes let data-binding tools treat the collection as a bindable list.
	''' </summary>
	<Serializable(), System.ComponentModel.Bindable(true), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of Customer Volunteer Service History objects")> 
		Public Class CustomerVolunteerServiceHistories
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories

#Region "Constructors"
		''' <summary>
		''' Leaves all setup to the base constructor.
		''' </summary>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Passes the organization and organization unit ids to the base constructor unchanged.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Passes the collection name and its owning business object to the base.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Has the signature used for custom deserialization and hands the serialized data straight
		''' to the base, so a serialized collection can be rebuilt.
		''' </summary>
		Public Sub New(ByVal info As  System.Runtime.Serialization.SerializationInfo, ByVal context As  System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

#End Region

#Region "Initialization"

		''' <summary>
		''' Sets the name, namespace and the four type fields that later members and the base rely
		''' on.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			' A name already supplied, for example through the Name/ParentObject constructor, is
			' kept; only an empty name gets the default.
			If Me.Name.Length = 0 Then Me.Name = "CustomerVolunteerServiceHistories"

			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
 
			' The interfaces are fixed here, but the concrete classes come from
			' App.GetAPITypeForInterface, so whatever class the application maps to each interface
			' is the one used.
			_ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories)
			_ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

#End Region

#Region "Default Item Accessor"

		''' <summary>
		''' Gives typed, bounds-checked access; with three items, index 3 or -1 returns Nothing
		''' instead of raising an error.
		''' </summary>
		Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories.Item
			Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory)
			Return Nothing
			End Get
		End Property

#End Region

#Region "Find and Fill Methods"

		''' <summary>
		''' Loads the records whose id matches the given value, replacing any earlier filter
		''' conditions.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal CustomerVolunteerServiceHistoryId As Long)
 
			' Reset comes first so conditions left from an earlier fill don't narrow this one.
			Me.Filter.Reset()
			' The id is added as text, so id 42 becomes the filter value "42".
			Me.Filter.Add("CustomerVolunteerServiceHistoryId", CStr(CustomerVolunteerServiceHistoryId))
			Me.Fill()

		End Sub

#End Region

#Region "Collection Maintenance"

		''' <summary>
		''' Returns Count - 1, which is the new item's index when the base appends at the end;
		''' adding to a list of two returns 2.
		''' </summary>
		Public  Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories.Add

			MyBase.Add(Item)
			Return (Me.Count - 1)

		End Function

		''' <summary>
		''' Casts the base's new item to the typed interface.
		''' </summary>
		Public  Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories.AddNew

			Return CType(MyBase.AddNew,CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory)

		End Function

		''' <summary>
		''' Gets an item from BaseCreateNew and sets IsNewObjectFlag on it before returning it
		''' typed.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories.CreateNew

			Dim Item As CALNENIX.API.Core.IBusinessObject
			Item = MyBase.BaseCreateNew
			Item.IsNewObjectFlag = True
			Return CType(Item, CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory)

		End Function

		''' <summary>
		''' Delegates to the base removal.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory) Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistories.Remove

			MyBase.Remove(Item)

		End Sub

#End Region

#Region "Schema"

		''' <summary>
		''' Builds one schema of twenty property descriptions, nineteen mapped to columns of the
		''' table, and adds it to Schemas at the end.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			' Uses the list interface's full name as the schema name, which needs _ListInterface
			' to be set already.
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Customer Volunteer Service History" 
			Schema.TableName = "CUS_VOLUNTEER_SERVICE_HISTORY"
			Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
	
			' Primary key: KeyPosition 1 makes it the first key column, and it is auto-numbered
			' with its number generated upfront.
			Dim udtProperty As New CALNENIX.API.Core.LongValuePropertyInfo
			With udtProperty
			 .Name = "CustomerVolunteerServiceHistoryId"
 			.ColumnName = "CUS_VOLUNTEER_SERVICE_HISTORY_ID"
 			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Value
 			.Caption = "Customer Volunteer Service History Id" 
 			.Description = "This value property displays the Customer Volunteer Service History ID."
 			.IsValueType = True
		.IsAutoNumbered = True
		.IsNumberGeneratedUpfront = True
			.IsRequired = True
  			.KeyPosition = 1
			' The range is twelve nines each way, so values up to 999,999,999,999 in either
			' direction are accepted.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(udtProperty)

			' Organization id: at most 8 characters and uppercased.
			Dim udtProperty1 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty1
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Id" 
				.Description = "This value property displays the Organization ID."
				.IsValueType = True
		 		.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(udtProperty1)

			' Organization unit id carries the same 8-character, uppercase rule as the
			' organization id.
			Dim udtProperty2 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty2
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Organization Unit Id" 
				.Description = "This value property displays the Organization Unit ID."
				.IsValueType = True
		 		.IsRequired = True
				.MaxLength = 8
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			Schema.Add(udtProperty2)

			Dim udtProperty3 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty3
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Master Customer Id" 
				.Description = "This value property displays the master customer ID."
				.IsValueType = True
		 		.IsRequired = True
				' The length comes from a runtime parameter rather than a constant, so it follows
				' the installation's customer id length.
				.MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				' Short ids are padded on the left with zeros with no prefix; with a length of 8,
				' "123" becomes "00000123".
				.PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"C
				.PaddingPrefix = ""
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(udtProperty3)

			' Sub customer id is required, defaults to 0 and must lie from -999 to 999.
			Dim udtProperty4 As New CALNENIX.API.Core.IntegerValuePropertyInfo
			With udtProperty4
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Sub Customer Id" 
				.Description = "This value property displays the sub customer ID."
				.IsValueType = True
		 		.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(udtProperty4)

			' Start date is required.
			Dim udtProperty5 As New CALNENIX.API.Core.DateValuePropertyInfo
			With udtProperty5
				.Name = "ServiceStartDate"
				.ColumnName = "SERVICE_START_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Start Date" 
				.Description = "This value property displays the service start date."
				.IsValueType = True
		 		.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(udtProperty5)

			' End date is not marked required, so a record can be open-ended.
			Dim udtProperty6 As New CALNENIX.API.Core.DateValuePropertyInfo
			With udtProperty6
				.Name = "ServiceEndDate"
				.ColumnName = "SERVICE_END_DATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "End Date" 
				.Description = "This value property displays the end date of service."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(udtProperty6)

			' Comments are optional and limited to 255 characters.
			Dim udtProperty7 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty7
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Comments" 
				.Description = "This value property displays any comments."
				.IsValueType = True
			.MaxLength = 255
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			Schema.Add(udtProperty7)

			' The adding user is required, limited to 20 characters and uppercased.
			Dim udtProperty8 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty8
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By" 
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
		 		.IsRequired = True
				.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(udtProperty8)

			Dim udtProperty9 As New CALNENIX.API.Core.DateValuePropertyInfo
			With udtProperty9
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On" 
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
		 		.IsRequired = True
				' Date.Today is read once, when the schema is built, so the default is the date of
				' schema creation rather than of each record.
				.DefaultValue = Date.Today.Date
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(udtProperty9)

			' Changed-by and changed-on are not required, so a record never modified can leave
			' them empty.
			Dim udtProperty10 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty10
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By" 
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
					.MaxLength = 20
				.Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(udtProperty10)

			Dim udtProperty11 As New CALNENIX.API.Core.DateValuePropertyInfo
			With udtProperty11
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On" 
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(udtProperty11)

			' Concurrency id is required with a default of 0 and the same twelve-nine range as the
			' key.
			Dim udtProperty12 As New CALNENIX.API.Core.LongValuePropertyInfo
			With udtProperty12
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id" 
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
		 		.IsRequired = True
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(udtProperty12)

			' Each code property is typed as AppCode, and its "Type" parameter names the code list
			' it is checked against, here VOLUNTEER_TYPE.
			Dim udtProperty13 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty13
				.Name = "VolunteerTypeCode"
				.ColumnName = "VOLUNTEER_TYPE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Volunteer Type Code" 
				.Description = "This code property displays the Volunteer Type code."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_TYPE", False))
			End With
			Schema.Add(udtProperty13)

			' Volunteer class code is optional and drawn from the VOLUNTEER_CLASS list.
			Dim udtProperty14 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty14
				.Name = "VolunteerClassCode"
				.ColumnName = "VOLUNTEER_CLASS_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Volunteer Class Code" 
				.Description = "This code property displays the Volunteer Class code."
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_CLASS", False))
			End With
			Schema.Add(udtProperty14)

			' Security level code is optional and drawn from the SECURITY_LEVEL list.
			Dim udtProperty15 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty15
				.Name = "SecurityLevelCode"
				.ColumnName = "SECURITY_LEVEL_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Security Level Code" 
				.Description = "This code property displays the Security Level code."
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SECURITY_LEVEL", False))
			End With
			Schema.Add(udtProperty15)

			' Volunteer level code is optional and drawn from the VOLUNTEER_LEVEL list.
			Dim udtProperty16 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty16
				.Name = "VolunteerLevelCode"
				.ColumnName = "VOLUNTEER_LEVEL_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Volunteer Level" 
				.Description = "This code property displays the Volunteer Level code."
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "VOLUNTEER_LEVEL", False))
			End With
			Schema.Add(udtProperty16)

			' Termination reason code is optional and drawn from the TERMINATION_REASON list.
			Dim udtProperty17 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty17
				.Name = "TerminationReasonCode"
				.ColumnName = "TERMINATION_REASON_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Termination Reason" 
				.Description = "This code property displays the Termination Reason code."
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "TERMINATION_REASON", False))
			End With
			Schema.Add(udtProperty17)

			' Service source code is required and carries two parameters, so its lookup is
			' narrowed by both the SERVICE_SOURCE type and the VOL subsystem.
			Dim udtProperty18 As New CALNENIX.API.Core.CodePropertyInfo
			With udtProperty18
				.Name = "VolunteerServiceSourceCode"
				.ColumnName = "VOLUNTEER_SERVICE_SOURCE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.Code
 				.Type = GetType(Core.AppCode)
				.Caption = "Volunteer Service Source" 
				.Description = "This code property displays the Volunteer Service Source code."
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Public
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SERVICE_SOURCE", False))
		  		.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "VOL", False))
			End With
			Schema.Add(udtProperty18)

			' No ColumnName is set, so unlike every other property this one is not tied to a table
			' column; its description calls it transient.
			Dim udtProperty19 As New CALNENIX.API.Core.StringValuePropertyInfo
			With udtProperty19
				.Name = "ServiceEndDateString"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "End Date" 
				.Description = "This transient property displays the returns service end date in string."
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Public
			End With
			Schema.Add(udtProperty19)

			' Until this line runs the schema is only a local object; adding it to Schemas is what
			' makes it visible.
			Schemas.Add(Schema)

		End Sub	

		''' <summary>
		''' Shared, so binding code can get the item's property descriptors without creating a
		''' collection.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim ItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerServiceHistory))
			' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base
			' class of the item type be found as well.
			Dim MemberInfo As System.Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      		' When the item type has no such method, the standard TypeDescriptor properties of the
      		' item type are returned instead.
      		If MemberInfo Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      		' The method is static and takes no arguments, so it is invoked with no target and no
      		' parameters.
      		Return CType(MemberInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

#End Region

	End Class

#End Region

End Namespace
