' Defines a bindable, serializable collection of customer volunteer qualification activity records
' on top of the shared BusinessObjectCollection base, giving typed access through the
' ICustomerVolunteerQualifActivities interface. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then reads that list interface to name the schema it builds, so the class setup
' must run before the schema setup. The schema maps each item property to a column of the
' CUS_VOLUNTEER_QUALIF_ACTIVITY table, with code lookups, value limits and one associative link to
' a user record. The typed members mostly forward to the base class and cast its results to the
' item interface.
Imports CALNENIX.API.Core

Namespace CustomerInfo

''' <summary>
''' Serializable pairs with the serialization constructor below, and Bindable and ListBindable let
''' designers and data binding treat the collection as a list source.
''' </summary>
<System.Serializable(),  System.ComponentModel.Bindable(True),  System.ComponentModel.Description("A collection of Customer Volunteer Qualif Activity objects"), System.ComponentModel.ListBindable(True)> _
Public Class CustomerVolunteerQualifActivities
	Inherits BusinessObjectCollection

	Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities 

#Region " Constructors and Load/Create rules "

	''' <summary>
	''' Has no body of its own, but VB still calls the base parameterless constructor implicitly.
	''' </summary>
	Public Sub New()

	End Sub

	''' <summary>
	''' Scopes the collection to an organization and organization unit; both strings go straight to
	''' the base constructor, which decides how they are kept.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Creates the collection as a named child of ParentObject; if the base stores this Name,
	''' InitializeClass keeps it, because it only supplies a default when Name is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor used with the Serializable attribute; restoring state is left
	''' entirely to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the identity of the collection: a default name, the namespace enum, and the list and
	''' item interfaces paired with their concrete types. _ListType and _ItemType come from
	''' App.GetAPITypeForInterface, so the concrete item type is whatever the application maps to
	''' the interface, not a type fixed in this class.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' A name already assigned, for example through the Name and ParentObject constructor, has
		' nonzero length and wins over the class default.
		If Me.Name.Length = 0 Then Name = "CustomerVolunteerQualifActivities"
		CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
        ' InitializeSchema reads _ListInterface.FullName, so this field must be set before the
        ' schema is built; left as Nothing, the schema setup would fail on FullName.
        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities)
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Typed indexer that shadows the base one. An out-of-range index returns Nothing instead of
	''' raising: with 3 items, index 2 returns the third item, while 3 or -1 return Nothing, so
	''' callers must test the result.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities.Item

		Get
			' The bounds are checked against Items.Count, the base's underlying list.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity)
			End If
			Return Nothing
		End Get

	End Property

#End Region

#Region " Public Methods "

	''' <summary>
	''' Loads the collection by primary key. It clears earlier filter criteria, adds a filter on
	''' CustomerVolunteerQualifActivityId with the number passed as text (for 42 the filter value is
	''' "42"), then runs the parameterless Fill.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal CustomerVolunteerQualifActivityId As Long)

		' Reset must come first; without it, conditions left by an earlier call would still be in
		' the filter alongside the new key.
		Filter.Reset()
		Me.Filter.Add("CustomerVolunteerQualifActivityId", CStr(CustomerVolunteerQualifActivityId))
		Fill()

	End Sub

	''' <summary>
	''' Appends through the base Add and reports Count - 1, the last index after the call. With 4
	''' items before the call, the result is 4. That value is the new item's position only while the
	''' base Add places items at the end.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities.Add

		Call MyBase.Add(Item)

		Return Me.Count - 1

	End Function

	''' <summary>
	''' Delegates creation and insertion to the base AddNew and returns the result as the item
	''' interface; Shadows hides the base signature so callers see the typed return.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities.AddNew

		Return MyBase.AddNew()

	End Function

	''' <summary>
	''' Builds an item through BaseCreateNew and sets IsNewObjectFlag on it before returning it.
	''' This method itself does not call Add, so use Add or AddNew when the object must also sit in
	''' this collection.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities.CreateNew

		Dim obj As CALNENIX.API.Core.IBusinessObject
		obj = MyBase.BaseCreateNew
		obj.IsNewObjectFlag = True

		Return obj

	End Function

	''' <summary>
	''' Typed wrapper over the base Remove; what happens when Item is not in the list is up to the
	''' base.
	''' </summary>
	Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity) Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivities.Remove

		MyBase.Remove(Item)

	End Sub

#End Region

#Region " Schema Loading "

	''' <summary>
	''' Builds the collection's single schema. Each property info gets a name, column, type, caption
	''' and limits, and is added to oSchema in declaration order. The finished schema is registered
	''' through Schemas.Add at the end. Properties with a ColumnName map to table columns;
	''' AssignedUserInfo has none because it describes a relationship rather than stored data.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		Dim oSchema As Core.ISchema = New Core.Schema
		' Naming the schema after the list interface's full name ties it to the interface chosen
		' in InitializeClass.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Customer Volunteer Qualif Activity"
		oSchema.TableName = "CUS_VOLUNTEER_QUALIF_ACTIVITY"
		oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

		Dim piCustomerVolunteerQualifActivityId As Core.ILongValuePropertyInfo
		piCustomerVolunteerQualifActivityId = New Core.LongValuePropertyInfo
		With piCustomerVolunteerQualifActivityId
			.Name = "CustomerVolunteerQualifActivityId"
			.ColumnName = "CUS_VOLUNTEER_QUALIF_ACTIVITY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Customer Volunteer Qualif Activity Id"
			.Description = "This value property displays the customer volunteer qualification activity ID."
			.IsValueType = True
			' The key is auto-numbered and flagged IsNumberGeneratedUpfront. KeyPosition 1 makes
			' it the first key part, and no other property in this schema sets a key position.
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.IsRequired = True
			.KeyPosition = 1
			' Allows up to twelve digits of either sign, from -999999999999 to 999999999999, well
			' inside the range of Long.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "NUMERIC_ID"
		End With
		oSchema.Add(piCustomerVolunteerQualifActivityId)

		Dim piOrganizationId As Core.IStringValuePropertyInfo
		piOrganizationId = New Core.StringValuePropertyInfo
		With piOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Organization Id"
			.Description = "This value property displays the Organization ID."
			.IsValueType = True
			.IsRequired = True
			' Organization and organization unit IDs are both limited to 8 characters and marked
			' AllUppercase, so a value entered as abc is held as ABC.
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "ORG"
		End With
		oSchema.Add(piOrganizationId)

		Dim piOrganizationUnitId As Core.IStringValuePropertyInfo
		piOrganizationUnitId = New Core.StringValuePropertyInfo
		With piOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Organization Unit Id"
			.Description = "This value property displays the Organization Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "ORG"
		End With
		oSchema.Add(piOrganizationUnitId)

		Dim piMasterCustomerId As Core.IStringValuePropertyInfo
		piMasterCustomerId = New Core.StringValuePropertyInfo
		With piMasterCustomerId
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Master Customer Id"
			.Description = "This value property displays the master cutomer ID."
			.IsValueType = True
			.IsRequired = True
			' Max length follows the runtime CustomerIDLength setting as read when the schema is
			' built. With right-justify, pad-from-left and a '0' padding character, a shorter ID
			' gets leading zeros: at a length of 8, 123 becomes 00000123.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustifyAndPadFromLeft
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CUSTOMER_ID"
		End With
		oSchema.Add(piMasterCustomerId)

		Dim piSubCustomerId As Core.IIntegerValuePropertyInfo
		piSubCustomerId = New Core.IntegerValuePropertyInfo
		With piSubCustomerId
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Sub Customer Id"
			.Description = "This value property displays the sub customer ID."
			.IsValueType = True
			.IsRequired = True
			' Sub customer ID defaults to 0 and must stay within -999 to 999, three digits of
			' either sign.
			.DefaultValue = 0
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "SUB_SEQUENCE"
		End With
		oSchema.Add(piSubCustomerId)

		Dim piEffectiveDate As Core.IDateValuePropertyInfo
		piEffectiveDate = New Core.DateValuePropertyInfo
		With piEffectiveDate
			.Name = "EffectiveDate"
			.ColumnName = "EFFECTIVE_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Effective Date"
			.Description = "This value property displays the start date of the activity."
			.IsValueType = True
			' EffectiveDate is required while EndDate below is not, so a record can carry a start
			' date with the end date left empty.
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piEffectiveDate)

		Dim piEndDate As Core.IDateValuePropertyInfo
		piEndDate = New Core.DateValuePropertyInfo
		With piEndDate
			.Name = "EndDate"
			.ColumnName = "END_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "End Date"
			.Description = "This value property displays the end date of the activity."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piEndDate)

		Dim piComments As Core.IStringValuePropertyInfo
		piComments = New Core.StringValuePropertyInfo
		With piComments
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Comments"
			.Description = "This value property displays any customer volunteer comments."
			.IsValueType = True
			' Comments and the activity description share the same 255 character limit.
			.MaxLength = 255
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "COMMENTS_MEDIUM"
		End With
		oSchema.Add(piComments)

		Dim piAddedBy As Core.IStringValuePropertyInfo
		piAddedBy = New Core.StringValuePropertyInfo
		With piAddedBy
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added By"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			' Added by and changed by user names are limited to 20 characters and upper-cased, the
			' same as AssignedToUserId.
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(piAddedBy)

		Dim piAddedOn As Core.IDateValuePropertyInfo
		piAddedOn = New Core.DateValuePropertyInfo
		With piAddedOn
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added On"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.IsRequired = True
			' Date.Today.Date is evaluated when InitializeSchema runs, so the default holds the
			' date of that call with the time part zeroed, not a date read again for each new
			' record.
			.DefaultValue = Date.Today.Date
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piAddedOn)

		Dim piChangedBy As Core.IStringValuePropertyInfo
		piChangedBy = New Core.StringValuePropertyInfo
		With piChangedBy
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Changed By"
			.Description = "This value property displays the name of the last person to modify the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(piChangedBy)

		Dim piChangedOn As Core.IDateValuePropertyInfo
		piChangedOn = New Core.DateValuePropertyInfo
		With piChangedOn
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Changed On"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piChangedOn)

		Dim piConcurrencyId As Core.ILongValuePropertyInfo
		piConcurrencyId = New Core.LongValuePropertyInfo
		With piConcurrencyId
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency Id"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.IsRequired = True
			' ConcurrencyId starts at 0 and uses the same twelve digit range as the key.
			.DefaultValue = 0
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(piConcurrencyId)

		Dim piQualificationStatusDate As Core.IDateValuePropertyInfo
		piQualificationStatusDate = New Core.DateValuePropertyInfo
		With piQualificationStatusDate
			.Name = "QualificationStatusDate"
			.ColumnName = "QUALIF_STATUS_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Status Date"
			.Description = "This value property displays the qualification status date."
			.IsValueType = True
			' QualificationStatusDate is required while QualificationActivityDate is not; both use
			' the datetime type reference.
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piQualificationStatusDate)

		Dim piQualificationActivityDate As Core.IDateValuePropertyInfo
		piQualificationActivityDate = New Core.DateValuePropertyInfo
		With piQualificationActivityDate
			.Name = "QualificationActivityDate"
			.ColumnName = "QUALIFICATION_ACTIVITY_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Activity Date"
			.Description = "This value property displays qualification activity date."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "datetime"
		End With
		oSchema.Add(piQualificationActivityDate)

		Dim piQualificationActivityDescription As Core.IStringValuePropertyInfo
		piQualificationActivityDescription = New Core.StringValuePropertyInfo
		With piQualificationActivityDescription
			.Name = "QualificationActivityDescription"
			.ColumnName = "QUALIFICATION_ACTIVITY_DESCR"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Activity Description"
			.Description = "This value property displays activity description."
			.IsValueType = True
			.MaxLength = 255
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "LONG_DESCRIPTION"
		End With
		oSchema.Add(piQualificationActivityDescription)

		Dim piAssignedToUserId As Core.IStringValuePropertyInfo
		piAssignedToUserId = New Core.StringValuePropertyInfo
		With piAssignedToUserId
			.Name = "AssignedToUserId"
			.ColumnName = "ASSIGNED_TO_USER_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Assigned To"
			.Description = "This value property displays ther user id of the user to whom this record is assigned."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.AllUppercase
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(piAssignedToUserId)

		Dim piQualificationTypeCode As Core.ICodePropertyInfo
		piQualificationTypeCode = New Core.CodePropertyInfo
		With piQualificationTypeCode
			.Name = "QualificationTypeCode"
			.ColumnName = "QUALIFICATION_TYPE_CODE"
			.IsValueType = True
			' Code properties hold Core.AppCode values drawn from the code list picked by the Type
			' and Subsystem parameters, here QUALIFICATION_TYPE in subsystem VOL, and this one is
			' required.
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppCode)
			.Caption = "Qualification Type"
			.Description = "This code property displays the Qualification Type code."
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_TYPE", False))
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
		End With
		oSchema.Add(piQualificationTypeCode)

		Dim piQualificationTypeSubcode As Core.ICodePropertyInfo
		piQualificationTypeSubcode = New Core.CodePropertyInfo
		With piQualificationTypeSubcode
			.Name = "QualificationTypeSubcode"
			.ColumnName = "QUALIFICATION_TYPE_SUB_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			' The subcode holds a Core.AppSubcode and uses the same Type and Subsystem as the type
			' code, plus a Code parameter.
			.Type = GetType(Core.AppSubcode)
			.Caption = "Activity Type"
			.Description = "This code property displays the Qualification Activity Type code."
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_TYPE", False))
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
			' This Code parameter is the only one here with True as its third argument, and its
			' value is the QUALIFICATION_TYPE_CODE column name rather than a fixed literal, so the
			' subcode list follows the type code selected on the same record.
			.Parameters.Add(New Core.CodeParameter("Code", "QUALIFICATION_TYPE_CODE", True))
		End With
		oSchema.Add(piQualificationTypeSubcode)

		Dim piQualificationLevelCode As Core.ICodePropertyInfo
		piQualificationLevelCode = New Core.CodePropertyInfo
		With piQualificationLevelCode
			.Name = "QualificationLevelCode"
			.ColumnName = "QUALIFICATION_LEVEL_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppCode)
			.Caption = "Qualification Level"
			.Description = "This code property displays the Qualification Level code."
			' Qualification level is optional, unlike the required type, type subcode and status
			' codes.
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_LEVEL", False))
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
		End With
		oSchema.Add(piQualificationLevelCode)

		Dim piQualificationStatusCode As Core.ICodePropertyInfo
		piQualificationStatusCode = New Core.CodePropertyInfo
		With piQualificationStatusCode
			.Name = "QualificationStatusCode"
			.ColumnName = "QUALIFICATION_STATUS_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppCode)
			.Caption = "Qualification Status"
			.Description = "This code property displays the Qualification Status code."
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_STATUS", False))
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
		End With
		oSchema.Add(piQualificationStatusCode)

		Dim piCreationSourceCode As Core.ICodePropertyInfo
		piCreationSourceCode = New Core.CodePropertyInfo
		With piCreationSourceCode
			.Name = "CreationSourceCode"
			.ColumnName = "CREATION_SOURCE_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppCode)
			.Caption = "Creation Source Code"
			.Description = "This code property displays the Creation Source code."
			' Creation source, activity code and sub-activity are also optional codes within
			' subsystem VOL.
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Type", "CREATION_SOURCE", False))
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
		End With
		oSchema.Add(piCreationSourceCode)

		Dim piQualificationActivityCode As Core.ICodePropertyInfo
		piQualificationActivityCode = New Core.CodePropertyInfo
		With piQualificationActivityCode
			.Name = "QualificationActivityCode"
			.ColumnName = "QUALIFICATION_ACTIVITY_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppCode)
			.Caption = "Qualification Activity"
			.Description = "This code property displays activity code."
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_ACTIVITY", False))
		End With
		oSchema.Add(piQualificationActivityCode)

		Dim piQualificationActivitySubcode As Core.ICodePropertyInfo
		piQualificationActivitySubcode = New Core.CodePropertyInfo
		With piQualificationActivitySubcode
			.Name = "QualificationActivitySubcode"
			.ColumnName = "QUALIFICATION_ACTIVITY_SUBCODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
			.Type = GetType(Core.AppSubcode)
			.Caption = "Sub-Activity"
			.Description = "This code property displays acitivity sub code."
			.AccessModifier = Enumerations.AccessModifiers.PublicAccess
			.Parameters.Add(New Core.CodeParameter("Subsystem", "VOL", False))
			.Parameters.Add(New Core.CodeParameter("Type", "QUALIFICATION_ACTIVITY", False))
			' Same pattern as the type subcode: the sub-activity list is tied to the value in
			' QUALIFICATION_ACTIVITY_CODE.
			.Parameters.Add(New Core.CodeParameter("Code", "QUALIFICATION_ACTIVITY_CODE", True))
		End With
		oSchema.Add(piQualificationActivitySubcode)

        ' AssignedUserInfo is a list property, not a column; it links this record to persona
        ' security users by matching AssignedToUserId with UserId.
        Dim piAssignedUserInfo As Core.IListPropertyInfo
		piAssignedUserInfo = New Core.ListPropertyInfo
        With piAssignedUserInfo
            .Name = "AssignedUserInfo"
            .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
            .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
            .Caption = "AssignedUserInfo"
            .Description = "This list property displays the information of the user to whom this record is assigned"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
            .Relationship.MinOccurs = 0
            ' MinOccurs 0 and MaxOccurs 1 allow no linked user or exactly one, matching the single
            ' optional AssignedToUserId value.
            .Relationship.MaxOccurs = 1
            ' The pair is flagged to propagate values in both directions between AssignedToUserId
            ' and the user's UserId.
            .Relationship.Add(New Core.RelationshipPair("AssignedToUserId", "UserId", True, Enumerations.ValuePropogationFlags.BothDirections))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Associative
            .AccessModifier = Enumerations.AccessModifiers.PublicAccess
        End With
		oSchema.Add(piAssignedUserInfo)

		' Registration comes only after every property has been added, so the schema is complete
		' when it is put into Schemas.
		Schemas.Add(oSchema)

	End Sub

    ''' <summary>
    ''' Shared helper for data binding. It resolves the concrete item type for the item interface,
    ''' then looks for a public static PropertyDescriptors method on it; FlattenHierarchy lets a
    ''' static method inherited from a base class count. If one is found, it is invoked with no
    ''' instance and no arguments and its result is cast back. Otherwise
    ''' TypeDescriptor.GetProperties describes the item type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim mi As System.Reflection.MethodInfo
        Dim component As System.Type
        component = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity))
        mi = component.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Fallback when the item type offers no such method: the standard component-model
            ' descriptors for that type's properties.
            Return System.ComponentModel.TypeDescriptor.GetProperties(component)
        Else
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class

End Namespace
