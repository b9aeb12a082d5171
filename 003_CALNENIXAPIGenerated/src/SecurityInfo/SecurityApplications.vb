' Holds and loads security application records as a strongly typed list on top of
' BusinessObjectCollection, and describes how they map to the SEC_APPLICATION table.
' InitializeClass records the list and item interfaces and resolves their concrete types at run
' time through [Global].App.GetAPITypeForInterface. InitializeSchema builds the schema from
' _ListInterface, so InitializeClass must already have run when it is called. Fill(Application)
' narrows the shared Filter to one application before the base Fill loads rows. The typed Item,
' Add, AddNew, CreateNew and Remove members cast between ISecurityApplication and IBusinessObject
' and pass the work to the base collection.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Enumerations

Namespace SecurityInfo
	''' <summary>
	''' Serializable goes with the SerializationInfo constructor below, and ListBindable and
	''' Bindable mark the collection for data binding, for example to grids that list its items.
	''' </summary>
	<Serializable>
	<Description("A collection of SecurityApplication objects.")>
	<ListBindable(True)>
	<Bindable(True)>
	Public Class SecurityApplications
		Inherits BusinessObjectCollection
		Implements ISecurityApplications

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organisation and organisation unit identifiers to the base collection, which
		''' decides how they scope the data.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the collection under a name as a child of ParentObject, for example as a list
		''' property of a parent business object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor; the base collection restores its own state from info, and
		''' the Serializable attribute relies on this signature.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' The default name is set only when none is present, so a name already given, for
			' example through the Name and ParentObject constructor, is kept.
			If Me.Name.Length = 0 Then
				Me.Name = "SecurityApplications"
			End If
			' Places the collection in the SecurityInfo namespace.
			CALNENIXNamespace = NamespaceEnum.SecurityInfo
			_ListInterface = GetType(ISecurityApplications)
			' The concrete list type is looked up from the interface instead of being fixed here,
			' so whatever type the application registers for ISecurityApplications is the one
			' used.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(ISecurityApplication)
			' The item type is resolved the same way; casts in Item, AddNew and CreateNew assume
			' the created items implement ISecurityApplication.
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ISecurityApplication
			Get
				' An index out of range yields Nothing instead of an exception; with three items,
				' indexes 0 to 2 return items, while -1 or 3 return Nothing.
				If (nIndex >= 0 And nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), ISecurityApplication)
				Else
					Return Nothing
				End If
			End Get
		End Property


		Public Overridable Overloads Sub Fill(ByVal Application As String)
			' Clearing the filter first stops criteria from an earlier Fill from adding up, so two
			' calls with different applications each load only their own rows.
			Filter.Reset()
			' The criterion name matches the schema property Application, which maps to the
			' APPLICATION key column.
			Filter.Add("Application", Application)
			' The parameterless base Fill performs the load using the filter just set.
			Fill()
		End Sub

		Public Function Add(ByVal Item As ISecurityApplication) As Integer
			' The item is cast to IBusinessObject so the base collection's Add is used.
			MyBase.Add(CType(Item, IBusinessObject))
			' The returned index is Count - 1, the last position, which is the new item's index
			' when the base Add appends it; with two items before, the result is 2.
			Return Me.Count - 1
		End Function

		Public Function AddNew() As ISecurityApplication
			' Delegates to the base AddNew and casts its result to the typed interface.
			Return CType(MyBase.AddNew(), ISecurityApplication)
		End Function

		''' <summary>
		''' This method creates a new instance of a child object belonging to this parent collection. It 
		''' sets its isNewObjectFlag property to True to indicate that it is for a newly created object. (It hasn't been SAVEd yet.)
		''' </summary>
		''' <returns>An IBusinessObject reference to the new child object.</returns>
		Public Function CreateNew() As ISecurityApplication
			Dim NewObject As IBusinessObject = BaseCreateNew()
			NewObject.IsNewObjectFlag = True
			Return CType(NewObject, ISecurityApplication)
		End Function

		Public Overloads Sub Remove(ByVal Item As ISecurityApplication)
			' Casts to IBusinessObject so the typed overload reaches the base Remove.
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Builds a single schema holding every column and list property of a security application,
		''' then registers it; the order in which properties are added is the order they appear in
		''' the schema.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim mySchema As ISchema
			mySchema = New Schema()
			' The schema is named after the list interface's full name, so it needs _ListInterface
			' from InitializeClass; if that is not set, this line throws.
			mySchema.Name = _ListInterface.FullName
			mySchema.ItemCaption = "Security Application"
			mySchema.TableName = "SEC_APPLICATION"
			mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			Dim oProp As StringValuePropertyInfo
			Dim oBoolProp As BooleanValuePropertyInfo
			Dim oDateProp As DateValuePropertyInfo
			Dim oLongProp As LongValuePropertyInfo

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "Application"
				.ColumnName = "APPLICATION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Application"
				.Description = "This value property displays the application."
				.IsValueType = True
				.IsRequired = True
				' Application is the only property given a KeyPosition, so it is the record's sole
				' key column; it is required, at most 12 characters and held upper case.
				.KeyPosition = 1
				.MaxLength = 12
				.Capitalization = CapitalizationRuleEnum.UPPER
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "APPLICATION_CODE"
			End With
			mySchema.Add(oProp)

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "ApplicationDescription"
				.ColumnName = "APPLICATION_DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Description"
				.Description = "This value property displays the application's description."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "MEDIUM_DESCRIPTION"
				' Only ApplicationDescription and BatchApplicationFlag are offered for advanced
				' search.
				.IsAvailableforAdvancedSearch = True
			End With
			mySchema.Add(oProp)

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "IconFile"
				.ColumnName = "ICON_FILE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Icon File"
				.Description = "This value property displays the file where the icon is stored."
				.IsValueType = True
				' IconFile is optional and limited to 30 characters.
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "varchar"
			End With
			mySchema.Add(oProp)

			' The flag properties are Boolean in the object and use the YES_NO type reference for
			' their column.
			oBoolProp = New BooleanValuePropertyInfo()
			With oBoolProp
				.Name = "AllowCustomizationFlag"
				.ColumnName = "ALLOW_CUSTOMIZATION_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Allow Customization"
				.Description = "This value property allows for the setting of the Allow Customization flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "YES_NO"
			End With
			mySchema.Add(oBoolProp)

			oBoolProp = New BooleanValuePropertyInfo()
			With oBoolProp
				.Name = "AllowDynamicFormsFlag"
				.ColumnName = "ALLOW_DYNAMIC_FORMS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Allow Dynamic Forms"
				.Description = "This value property allows for the setting of the Allow Dynamic Forms flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "YES_NO"
			End With
			mySchema.Add(oBoolProp)

			oBoolProp = New BooleanValuePropertyInfo()
			With oBoolProp
				.Name = "BatchApplicationFlag"
				.ColumnName = "BATCH_APPLICATION_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Batch Application"
				.Description = "This value property allows for the setting of the Batch Application flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "YES_NO"
				.IsAvailableforAdvancedSearch = True
			End With
			mySchema.Add(oBoolProp)

			' Of the audit properties AddedBy, AddedOn, ChangedBy and ChangedOn, only AddedBy is
			' marked required; the user identifiers are up to 20 characters, upper case.
			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UPPER
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "USER_ID"
			End With
			mySchema.Add(oProp)

			oDateProp = New DateValuePropertyInfo()
			With oDateProp
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "datetime"
			End With
			mySchema.Add(oDateProp)

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.UPPER
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "USER_ID"
			End With
			mySchema.Add(oProp)

			oDateProp = New DateValuePropertyInfo()
			With oDateProp
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "datetime"
			End With
			mySchema.Add(oDateProp)

			' ConcurrencyId is a Long limited to 0 through 999999999999, the largest twelve-digit
			' value.
			oLongProp = New LongValuePropertyInfo()
			With oLongProp
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "CONCURRENCY_ID"
			End With
			mySchema.Add(oLongProp)

			oBoolProp = New BooleanValuePropertyInfo()
			With oBoolProp
				.Name = "WebApplicationFlag"
				.ColumnName = "WEB_APPL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Web Application"
				.Description = "This value property allows for the setting of the Web Application flag."
				.IsValueType = True
				' WebApplicationFlag is the only property with an explicit default, False.
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "YES_NO"
			End With
			mySchema.Add(oBoolProp)

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "WebApplicationUrl"
				.ColumnName = "WEB_APPL_URL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Web Application URL"
				.Description = "This value property displays the URL of the Web application."
				.IsValueType = True
				' WebApplicationUrl allows up to 150 characters and is optional.
				.MaxLength = 150
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "URL"
			End With
			mySchema.Add(oProp)

			oProp = New StringValuePropertyInfo()
			With oProp
				.Name = "ContextHelpId"
				.ColumnName = "CONTEXT_HELP_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Context Help ID"
				.Description = "This value property displays the context help ID."
				.IsValueType = True
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Internal
				.TypeRef = "CONTEXT_HELP_ID"
			End With
			mySchema.Add(oProp)

			' Subsystem is a code property typed AppSubsystem rather than a plain value.
			Dim oCodeProp As CodePropertyInfo = New CodePropertyInfo()
			With oCodeProp
				.Name = "Subsystem"
				.ColumnName = "SUBSYSTEM"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeDataProperty
				.Type = GetType(AppSubsystem)
				.Caption = "Subsystem"
				.Description = "Subsystem"
				.IsRequired = True
				' Required and read-only on update, so Subsystem is supplied when the record is
				' created and cannot change afterwards.
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.Internal
			End With

			mySchema.Add(oCodeProp)

			Dim oListProp As ListPropertyInfo

			' Each list property below links a security application to a child collection by its
			' TargetCollectionInterface and a RelationshipPair of matching property names, with
			' values propagated both ways.
			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ApplicationMetadatasView"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationMetadatasView)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the application meta datas."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationMetadatasView)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				' The pair joins this item's Application to the child's Application property.
				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ApplicationQuickHelpList"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the application quick help."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationQuickHelpList)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)


			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "CustomerDuplicateMatchFunctions"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the customer duplicate match functions."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "MetadataForms"
				.Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataForms)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the meta data forms."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataForms)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				' MetadataForms joins Application to the child's LinkApplication and is the only
				' list using UsualSingleLink instead of Aggregation.
				.Relationship.Add(New RelationshipPair("Application", "LinkApplication", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.UsualSingleLink
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ApplicationOperations"
				.Type = GetType(CALNENIX.API.SecurityInfo.ISecurityApplicationOperations)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the application's operations."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityApplicationOperations)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)


			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ApplicationTabs"
				.Type = GetType(CALNENIX.API.SecurityInfo.ISecurityApplicationTabs)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the application's tabs."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityApplicationTabs)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "MenuItems"
				.Type = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItems)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the items on the menu."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityMenuItems)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ReportingApplication"
				' ReportingApplication is typed as the single item interface while its target is
				' the IReportingApplications collection, and it is the only list here with
				' MaxOccurs set to 1.
				.Type = GetType(CALNENIX.API.ReportingInfo.IReportingApplication)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the reporting application."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplications)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "ReportingApplicationLinks"
				.Type = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLinks)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = ""
				.Description = "This list property displays the links for the reporting application."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLinks)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				.Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)

			oListProp = New ListPropertyInfo()
			With oListProp
				.Name = "PSMOnlineReports"
				.Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "PSMOnlineReports"
				.Description = "This list property fetches all the reports associated to screen"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)

				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0

				' PSMOnlineReports joins Application to the child's ReportId property and, unlike
				' the other lists, has a non-empty caption.
				.Relationship.Add(New RelationshipPair("Application", "ReportId", True, ValuePropogationFlags.BothWays))
				.Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
				.AccessModifier = AccessModifiers.Internal
			End With
			mySchema.Add(oListProp)


			' The schema is registered only after every property has been added, so no one sees a
			' partly built schema through Schemas.
			Schemas.Add(mySchema)
		End Sub

		''' <summary>
		''' Shared and Shadows, so callers get the descriptors of the item type without an instance,
		''' in place of the base collection's version.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim SecurityApplicationType As Type
			Dim PropertyDescriptorMethod As System.Reflection.MethodInfo

			' The concrete item type is resolved through the same registry as in InitializeClass,
			' so the descriptors match the items the collection creates.
			SecurityApplicationType = [Global].App.GetAPITypeForInterface(GetType(ISecurityApplication))
			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
			' of the item type be found too.
			PropertyDescriptorMethod = SecurityApplicationType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			If PropertyDescriptorMethod Is Nothing Then
				' With no such method, the standard TypeDescriptor properties of the item type are
				' returned.
				Return TypeDescriptor.GetProperties(SecurityApplicationType)
			Else
				' The static method is called with no instance and no arguments, and its result
				' must be a PropertyDescriptorCollection for the cast to succeed.
				Return CType(PropertyDescriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
	End Class

End Namespace
