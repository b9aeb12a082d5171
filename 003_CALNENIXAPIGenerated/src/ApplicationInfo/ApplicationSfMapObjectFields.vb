' Defines a strongly typed collection of mapping rows that each pair a MilerelFieldName with a
' SalesforceFieldName, backed by the APP_SF_MAP_OBJECT_FIELD table. InitializeClass records the
' list and item interfaces and asks [Global].App for the concrete types behind them.
' InitializeSchema describes every column with its defaults, ranges and code lookup, plus the
' optional parent link to a lookup master. Fill by id replaces whatever is in the shared Filter
' with a single key before running the base Fill, and the typed members wrap base collection calls
' with casts to and from IApplicationSfMapObjectField.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
	''' <summary>
	''' Marked Serializable and list-bindable; the serialization constructor further down is what
	''' lets a serialized instance of this subclass be rebuilt.
	''' </summary>
	<Serializable()> _
	<Bindable(true), _
	ListBindable(true), _
	Description("A collection of Application Sf Map Object Field objects")> _
	Public Class ApplicationSfMapObjectFields
		Inherits BusinessObjectCollection
		Implements IApplicationSfMapObjectFields

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Constructor for a collection attached to a parent object; a non-empty Name that reaches
		''' the base is kept, because InitializeClass only supplies a default name when Name is
		''' empty.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

#Region " Serialization "
		''' <summary>
		''' Keeps the standard SerializationInfo and StreamingContext signature so deserialization
		''' can construct this subclass; all restoring of state is left to the base constructor.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
									 ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		Protected Overrides Sub InitializeClass()
			' An empty name counts as unnamed, so only then is the class name used as the default.
			If Me.Name.Length = 0 Then Me.Name = "ApplicationSfMapObjectFields"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
			_ListInterface = GetType(IApplicationSfMapObjectFields)
			' The concrete list and item classes are looked up at runtime from the interfaces, so
			' they are whatever [Global].App maps those interfaces to; each interface field must
			' be assigned before its lookup because it is the lookup key.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IApplicationSfMapObjectField)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		'Collection of IApplicationSfMapObjectField objects
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSfMapObjectField Implements IApplicationSfMapObjectFields.Item
			Get
				' Out-of-range indexes give Nothing instead of an exception, so on a 3-item list
				' Item(-1) and Item(3) both return Nothing and callers must check for it.
				If nIndex < 0 Or nIndex >= Items.Count Then Return Nothing
				Return CType(MyBase.Item(nIndex), IApplicationSfMapObjectField)
			End Get
		End Property


#Region "Custom Code"
		''' <summary>
		''' Loads by primary key: the filter is reset first so criteria from an earlier fill are not
		''' combined with this one, then the id is added as text, so 42 becomes "42", under the
		''' property name defined in the schema.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ApplicationSfMapObjectFieldId As Long) Implements IApplicationSfMapObjectFields.Fill
			Me.Filter.Reset()
			Me.Filter.Add("ApplicationSfMapObjectFieldId", CStr(ApplicationSfMapObjectFieldId))
			Me.Fill()
		End Sub
#End Region

#Region " Collection Maintenance Methods "
		''' <summary>
		''' Returns Count - 1 as the new index, which holds only if the base Add appends at the end;
		''' adding to a 4-item list returns 4.
		''' </summary>
		Public Function Add(ByVal Item As IApplicationSfMapObjectField) As Integer Implements IApplicationSfMapObjectFields.Add
			MyBase.Add(Item)
			Return Me.Count - 1 'Return the index of the new object in the collection
		End Function

		''' <summary>
		''' Shadows the untyped base AddNew and only casts its result to the item interface.
		''' </summary>
		Public Shadows Function AddNew() As IApplicationSfMapObjectField Implements IApplicationSfMapObjectFields.AddNew
			Return CType(MyBase.AddNew(), IApplicationSfMapObjectField)
		End Function

		''' <summary>
		''' Unlike AddNew, this goes through BaseCreateNew and adds nothing to the collection itself
		''' before returning the object.
		''' </summary>
		Public Function CreateNew() As IApplicationSfMapObjectField Implements IApplicationSfMapObjectFields.CreateNew
			Dim NewItem As IBusinessObject = MyBase.BaseCreateNew() 'Execute the base class create new logic
			' Set explicitly here, so every object returned by CreateNew carries IsNewObjectFlag =
			' True whatever BaseCreateNew left it as.
			NewItem.IsNewObjectFlag = True
			Return CType(NewItem, Global.CALNENIX.API.ApplicationInfo.IApplicationSfMapObjectField)
		End Function


		Public Shadows Sub Remove(ByVal Item As IApplicationSfMapObjectField) Implements IApplicationSfMapObjectFields.Remove
			MyBase.Remove(Item)
		End Sub
#End Region

		''' <summary>
		''' Builds a single Schema named after the list interface's full name, so _ListInterface
		''' must already be set when this runs; each property info ties a property name to its
		''' column, type, required flag, default and range.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim ObjectSchema As New Schema()
			ObjectSchema.Name = Me._ListInterface.FullName
			ObjectSchema.ItemCaption = "Application Sf Map Object Field"
			ObjectSchema.TableName = "APP_SF_MAP_OBJECT_FIELD"
			' The string "False" converts to False, so the primary search group is not used.
			ObjectSchema.UsePrimarySearchGroup = CType("False", Boolean)
			ObjectSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			Dim ApplicationSfMapObjectFieldIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ApplicationSfMapObjectFieldIdProperty
				.Name = "ApplicationSfMapObjectFieldId"
				.ColumnName = "APP_SF_MAP_OBJECT_FIELD_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Application Sf Map Object Field Id"
				.Description = "Application Sf Map Object Field Id"
				.IsValueType = True
				' The only key column (KeyPosition 1). It is auto-numbered and read-only, so
				' callers never supply it, and values must stay within 0 to 999999999999.
				.IsAutoNumbered = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ObjectSchema.Add(ApplicationSfMapObjectFieldIdProperty)

			' Required id of the owning map object; it has the same range as the key but is not
			' part of the key.
			Dim ApplicationSfMapObjectIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ApplicationSfMapObjectIdProperty
				.Name = "ApplicationSfMapObjectId"
				.ColumnName = "APP_SF_MAP_OBJECT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Application Sf Map Object Id"
				.Description = "Application Sf Map Object Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ObjectSchema.Add(ApplicationSfMapObjectIdProperty)

			Dim MilerelFieldNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With MilerelFieldNameProperty
				.Name = "MilerelFieldName"
				.ColumnName = "MILEREL_FIELD_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Milerel Field Name"
				.Description = "Milerel Field Name"
				.IsValueType = True
				.IsRequired = True
				' Both field names are required and capped at 50 characters, matching the
				' MEDIUM_DESCRIPTION type reference.
				.MaxLength = 50
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			ObjectSchema.Add(MilerelFieldNameProperty)

			Dim SalesforceFieldNameProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With SalesforceFieldNameProperty
				.Name = "SalesforceFieldName"
				.ColumnName = "SF_FIELD_NAME"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Salesforce Field Name"
				.Description = "Sf Field Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			ObjectSchema.Add(SalesforceFieldNameProperty)

			Dim ActiveFlagProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With ActiveFlagProperty
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Active"
				.Description = "Active"
				.IsValueType = True
				' Not required, and defaults to True, so a new mapping starts out active.
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(ActiveFlagProperty)

			Dim AddedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With AddedByProperty
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				' The default is the literal text user_name as written here, and the 20-character
				' limit applies to it as well as to ChangedBy.
				.DefaultValue = "user_name"
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.LeaveAsIs
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			ObjectSchema.Add(AddedByProperty)

			Dim AddedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
			With AddedOnProperty
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' DateTime.Today.Date is evaluated when InitializeSchema runs. The default is
				' therefore the date of that call at midnight, not the moment a row is later
				' created.
				.DefaultValue = DateTime.Today.Date
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ObjectSchema.Add(AddedOnProperty)

			' ChangedBy and ChangedOn are neither required nor defaulted, so they may be empty on
			' rows that have never been modified.
			Dim ChangedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With ChangedByProperty
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.LeaveAsIs
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			ObjectSchema.Add(ChangedByProperty)

			Dim ChangedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo()
			With ChangedOnProperty
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ObjectSchema.Add(ChangedOnProperty)

			Dim ConcurrencyIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ConcurrencyIdProperty
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Required, starting at 0, with the same 0 to 999999999999 range as the id
				' columns.
				.DefaultValue = 0
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			ObjectSchema.Add(ConcurrencyIdProperty)

			Dim BooleanOppositeSyncFlagProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With BooleanOppositeSyncFlagProperty
				.Name = "BooleanOppositeSyncFlag"
				.ColumnName = "BOOLEAN_OPPOSITE_SYNC_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Keep Boolean Out Of Sync"
				.Description = "This value indicates if a Boolean property should be kept out of sync between the two systems."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(BooleanOppositeSyncFlagProperty)

			' Uses the Int32 property info rather than the Int64 one used for ids; it is required
			' and defaults to 0.
			Dim DisplayOrderProperty As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
			With DisplayOrderProperty
				.Name = "DisplayOrder"
				.ColumnName = "DISPLAY_ORDER"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Display Order"
				.Description = "This value indicates the order in which records should be displayed."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SORT_ORDER"
			End With
			ObjectSchema.Add(DisplayOrderProperty)

			Dim SystemFlagProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With SystemFlagProperty
				.Name = "SystemFlag"
				.ColumnName = "SYSTEM_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "System"
				.Description = "This value indicates if the field can be deleted or not."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(SystemFlagProperty)

			Dim MultiSelectFlagProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With MultiSelectFlagProperty
				.Name = "MultiSelectFlag"
				.ColumnName = "MULTI_SELECT_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Multi Select"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(MultiSelectFlagProperty)

			' The two separation operators are optional strings with the char type reference but
			' no MaxLength, so no length limit is set on them here.
			Dim P360SeparationOperatorProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With P360SeparationOperatorProperty
				.Name = "P360SeparationOperator"
				.ColumnName = "P360_SEPARATION_OPERATOR"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "P360 Separation Operator"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "char"
			End With
			ObjectSchema.Add(P360SeparationOperatorProperty)

			Dim SFDCSeparationOperatorProperty As StringValuePropertyInfo = New StringValuePropertyInfo()
			With SFDCSeparationOperatorProperty
				.Name = "SFDCSeparationOperator"
				.ColumnName = "SFDC_SEPARATION_OPERATOR"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "SFDC Separation Operator"
				.Description = ""
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "char"
			End With
			ObjectSchema.Add(SFDCSeparationOperatorProperty)

			Dim FieldIsBooleanProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With FieldIsBooleanProperty
				.Name = "FieldIsBoolean"
				.ColumnName = "FIELD_IS_BOOLEAN"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Is Boolean"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(FieldIsBooleanProperty)

			Dim FieldIsCodeProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
			With FieldIsCodeProperty
				.Name = "FieldIsCode"
				.ColumnName = "FIELD_IS_CODE"
				.Type = GetType(System.Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Is Code"
				.Description = ""
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ObjectSchema.Add(FieldIsCodeProperty)

			' Optional foreign key with no default; it is the local side of the SfLookupMaster
			' relationship defined below.
			Dim ApplicationSfLookupMasterIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo()
			With ApplicationSfLookupMasterIdProperty
				.Name = "ApplicationSfLookupMasterId"
				.ColumnName = "APP_SF_LOOKUP_MASTER_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Application Sf Lookup Master Id"
				.Description = ""
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ObjectSchema.Add(ApplicationSfLookupMasterIdProperty)

			' Code-valued property typed as AppCode. Its valid values come from the
			' FIELD_ACTION_TYPE code type in the APP subsystem given as parameters, and it
			' defaults to ALWAYS.
			Dim FieldActionTypeCodeProperty As CodePropertyInfo = New CodePropertyInfo()
			With FieldActionTypeCodeProperty
				.Name = "FieldActionTypeCode"
				.ColumnName = "FIELD_ACTION_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Merge Action"
				.Description = "Field Action"
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				With .Parameters
					.Add(New CodeParameter("Type", "FIELD_ACTION_TYPE", False))
					.Add(New CodeParameter("Subsystem", "APP", False))
				End With
				.DefaultValue = "ALWAYS"
			End With
			ObjectSchema.Add(FieldActionTypeCodeProperty)

			' Parent relationship with no column of its own. MinOccurs 0 and MaxOccurs 1 let a
			' field point to at most one lookup master, matched by ApplicationSfLookupMasterId on
			' both sides, with propagation limited to the Insert flag.
			Dim SfLookupMasterProperty As ListPropertyInfo = New ListPropertyInfo()
			With SfLookupMasterProperty
				.Name = "SfLookupMaster"
				.Type = GetType(IApplicationSfLookupMaster)
				.PropertyType = PropertyTypeEnum.ParentRelationship
				.Caption = "Sf Lookup Masters"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IApplicationSfLookupMasters)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ApplicationSfLookupMasterId", "ApplicationSfLookupMasterId", True, ValuePropogationFlags.Insert))
				.Relationship.RelationshipType = RelationshipTypeEnum.BackReference
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			ObjectSchema.Add(SfLookupMasterProperty)

			' Only this call registers the finished schema; none of the definitions above are
			' reachable through Schemas until it runs.
			Me.Schemas.Add(ObjectSchema)
		End Sub
		''' <summary>
		''' A Shared method, so it cannot rely on InitializeClass. It resolves the concrete item
		''' type itself and looks for a public static PropertyDescriptors method, including
		''' inherited ones because of FlattenHierarchy.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim Method As MethodInfo
			Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationSfMapObjectField))
			Method = itemType.GetMethod("PropertyDescriptors", BindingFlags.[Static] Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			' Falls back to the standard TypeDescriptor properties of the concrete item type when
			' it declares or inherits no such method.
			If Method Is Nothing Then
				Return TypeDescriptor.GetProperties(itemType)
			Else
				' Invoked with no target and no arguments, so the found method must be static and
				' parameterless, and it must return a PropertyDescriptorCollection for the cast to
				' succeed.
				Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
	End Class
End Namespace
