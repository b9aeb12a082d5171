' Defines a bindable, serializable collection of organization-unit broadcast settings records,
' built on BusinessObjectCollection. InitializeClass names the list and looks up the concrete list
' and item types from their interfaces through [Global].App. InitializeSchema then describes the
' backing table: a two-part key, channel and process flags, free-text login and fax fields, audit
' columns, a code lookup and a child list. It stores that schema in Schemas. Fill narrows the base
' filter to one organization unit before loading, and the typed members convert between the item
' interface and IBusinessObject so callers never handle the base type.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations




Namespace ApplicationInfo

	''' <summary>
    ''' A collection of Application Organization Unit Broadcast objects
    ''' </summary>
	<System.Serializable()> _
	<ListBindable(True)> _
	<Bindable(True)> _
	<Description("A collection of Application Organization Unit Broadcast objects")> _
	Public Class ApplicationOrganizationUnitBroadcasts
	Inherits BusinessObjectCollection
	Implements IApplicationOrganizationUnitBroadcasts

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and unit IDs straight to the base constructor. Loading rows for
		''' a unit is a separate step through Fill(OrganizationId, OrganizationUnitId).
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

        ''' <summary>
        ''' Used when the collection belongs to a parent business object under the given name.
        ''' InitializeClass keeps that name because it only replaces an empty one.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor. The runtime formatter calls a constructor with this
        ''' signature on ISerializable types, and all state is handed to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


		''' <summary>
		''' Sets the identity and type information used by the rest of the class. InitializeSchema
		''' reads _ListInterface, so _ListInterface must be assigned before the schema is built.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name applies only when Name is empty, so a name supplied through the
			' (Name, ParentObject) constructor is kept.
			If Me.Name.Length = 0 Then Me.Name = "ApplicationOrganizationUnitBroadcasts"

            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo

			' The interfaces are fixed here, but the classes behind them are not named.
			' [Global].App decides which type implements each interface, and that resolved type is
			' what the collection works with.
			_ListInterface = GetType(IApplicationOrganizationUnitBroadcasts)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(IApplicationOrganizationUnitBroadcast)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub


		''' <summary>
		''' Shadows the base Item to return the typed interface instead of the base element type. An
		''' index outside 0 to Count-1 returns Nothing rather than raising an error; with three
		''' items, both -1 and 3 yield Nothing.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationOrganizationUnitBroadcast Implements IApplicationOrganizationUnitBroadcasts.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' CType raises InvalidCastException if a stored element does not implement
					' IApplicationOrganizationUnitBroadcast.
					Return CType(MyBase.Item(nIndex), IApplicationOrganizationUnitBroadcast)
				End If
				Return Nothing
			End Get
		End Property

        ''' <summary>
        ''' Loads the broadcast rows for one organization unit. The filter is reset first so
        ''' conditions from an earlier Fill do not pile up with the new ones. The conditions use the
        ''' schema property names (OrganizationId), not the column names (ORG_ID), and then the
        ''' parameterless base Fill runs against that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String) Implements IApplicationOrganizationUnitBroadcasts.Fill
            Me.Filter.Reset()
            Me.Filter.Add("OrganizationId", OrganizationId)
            Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Me.Fill()
        End Sub

		''' <summary>
		''' Adds an existing item and returns Count - 1, which is the new item's index when the base
		''' appends to the end. For example, adding to a list of two returns 2.
		''' </summary>
		Public Function Add(ByVal Item As IApplicationOrganizationUnitBroadcast) As Integer Implements IApplicationOrganizationUnitBroadcasts.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' The base creates the object and adds it; this wrapper only casts the result to the item
		''' interface.
		''' </summary>
		Public Function AddNew() As IApplicationOrganizationUnitBroadcast Implements IApplicationOrganizationUnitBroadcasts.AddNew
			Return CType(MyBase.AddNew(), IApplicationOrganizationUnitBroadcast)
		End Function

		''' <summary>
		''' Builds an item through BaseCreateNew and marks it as new with IsNewObjectFlag. Unlike
		''' AddNew, this method makes no Add call of its own, so a caller wanting it in the list
		''' passes it to Add.
		''' </summary>
		Public Function CreateNew() As IApplicationOrganizationUnitBroadcast Implements IApplicationOrganizationUnitBroadcasts.CreateNew
			Dim newItem As IBusinessObject = Me.BaseCreateNew()
			newItem.IsNewObjectFlag = True
			Return CType(newItem, IApplicationOrganizationUnitBroadcast)
		End Function

		''' <summary>
		''' Declared Overloads so the base class's other Remove signatures stay callable next to
		''' this typed one.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As IApplicationOrganizationUnitBroadcast) Implements IApplicationOrganizationUnitBroadcasts.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub


		''' <summary>
		''' Builds one schema: first the table settings, then one property info per column in a
		''' fixed order, and finally a child list. Each call appends another schema to Schemas, and
		''' nothing here checks whether one is already present.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim s As ISchema = New Schema()

			With s
				' The schema is keyed by the list interface's full name, which relies on
				' InitializeClass having run first.
				.Name = _ListInterface.FullName
				.ItemCaption = "Application Organization Unit Broadcast"
				.TableName = "APP_ORG_UNIT_BROADCAST"
				.DatabaseObjectType = DatabaseObjectTypeEnum.Table
			End With

            'Begin Property Initialization -------------------------------------------------------------
            'Primary Key Properties
            Dim organizationIdInfo As New StringValuePropertyInfo()
            ' KeyPosition 1 here and 2 on OrganizationUnitId give a composite key ordered
            ' organization first, then unit. IsReadOnly.OnUpdate marks the key as read-only on
            ' update. Values are required, at most 8 characters, and uppercased.
            With organizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1

                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            ' The schema is added to through IPropertyInfoList, so each property info is cast to
            ' reach that Add.
            CType(s, IPropertyInfoList).Add(organizationIdInfo)

            Dim organizationUnitIdInfo As New StringValuePropertyInfo()
            ' Second key part, with the same length, case and read-only-on-update rules as
            ' OrganizationId.
            With organizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2

                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            CType(s, IPropertyInfoList).Add(organizationUnitIdInfo)


            'Broadcast flags
            Dim broadcastEmailFlagInfo As New BooleanValuePropertyInfo()
            ' First of three delivery-channel flags (email, fax, voice). Each defaults to False
            ' and none is marked required, so a new record starts with every channel off.
            With broadcastEmailFlagInfo
                .Name = "BroadcastEmailFlag"
                .ColumnName = "BROADCAST_EMAIL_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast Email"
                .Description = "This value property allows for the setting of the Broadcast Email flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastEmailFlagInfo)

            Dim broadcastFaxFlagInfo As New BooleanValuePropertyInfo()
            With broadcastFaxFlagInfo
                .Name = "BroadcastFaxFlag"
                .ColumnName = "BROADCAST_FAX_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast Fax"
                .Description = "This value property allows for the setting of the Broadcast Fax flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastFaxFlagInfo)

            Dim broadcastVoiceFlagInfo As New BooleanValuePropertyInfo()
            With broadcastVoiceFlagInfo
                .Name = "BroadcastVoiceFlag"
                .ColumnName = "BROADCAST_VOICE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast Voice"
                .Description = "This value property allows for the setting of the Broadcast Voice flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastVoiceFlagInfo)


            'Internal Broadcast flags
            Dim broadcastForProcessFlagInfo As New BooleanValuePropertyInfo()
            ' The three internal flags (process, notify, online) follow the same Boolean pattern
            ' with a False default. The caption and the description of this one use different
            ' wording.
            With broadcastForProcessFlagInfo
                .Name = "BroadcastForProcessFlag"
                .ColumnName = "BROADCAST_FOR_PROCESS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast for Process"
                .Description = "This value property allows for the setting of the Blast Email & Fax (MKT800) flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastForProcessFlagInfo)

            Dim broadcastForNotifyFlagInfo As New BooleanValuePropertyInfo()
            With broadcastForNotifyFlagInfo
                .Name = "BroadcastForNotifyFlag"
                .ColumnName = "BROADCAST_FOR_NOTIFY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast for Notify"
                .Description = "This value property allows for the setting of the Broadcast for Notify flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastForNotifyFlagInfo)

            Dim broadcastForOnlineFlagInfo As New BooleanValuePropertyInfo()
            With broadcastForOnlineFlagInfo
                .Name = "BroadcastForOnlineFlag"
                .ColumnName = "BROADCAST_FOR_ONLINE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast for Online"
                .Description = "This value property allows for the setting of the Broadcast For Online flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(broadcastForOnlineFlagInfo)


            'User login information
            Dim broadcastUserIdInfo As New StringValuePropertyInfo()
            ' The user ID, password and billing code are free text up to 8000 characters. None is
            ' required and no capitalization rule is set, so their case is kept as entered, unlike
            ' the key and audit strings.
            With broadcastUserIdInfo
                .Name = "BroadcastUserId"
                .ColumnName = "BROADCAST_USER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast User ID"
                .Description = "This value property displays the broadcast user ID."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(broadcastUserIdInfo)

            Dim broadcastPasswordInfo As New StringValuePropertyInfo()
            With broadcastPasswordInfo
                .Name = "BroadcastPassword"
                .ColumnName = "BROADCAST_PASSWORD"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast Password"
                .Description = "This value property displays the broadcast password."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(broadcastPasswordInfo)

            Dim broadcastBillingCodeInfo As New StringValuePropertyInfo()
            With broadcastBillingCodeInfo
                .Name = "BroadcastBillingCode"
                .ColumnName = "BROADCAST_BILLING_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Broadcast Billing"
                .Description = "This value property displays the broadcast billing code."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(broadcastBillingCodeInfo)


            ' The fax cover sheet, global header and cover sheet fields are also unconstrained
            ' text up to 8000 characters, with no default.
            Dim faxCoverSheetInfo As New StringValuePropertyInfo()
            With faxCoverSheetInfo
                .Name = "FaxCoverSheet"
                .ColumnName = "FAX_COVER_SHEET"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Cover Sheet"
                .Description = "This value property displays the fax cover sheet."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(faxCoverSheetInfo)

            Dim faxGlobalHeaderInfo As New StringValuePropertyInfo()
            With faxGlobalHeaderInfo
                .Name = "FaxGlobalHeader"
                .ColumnName = "FAX_GLOBAL_HEADER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Global Header"
                .Description = "This value property displays the fax global header."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(faxGlobalHeaderInfo)

            Dim faxCoverSheetFieldsInfo As New StringValuePropertyInfo()
            With faxCoverSheetFieldsInfo
                .Name = "FaxCoverSheetFields"
                .ColumnName = "FAX_COVER_SHEET_FIELDS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Cover Sheet Fields"
                .Description = "This value property displays the fax cover sheet fields."
                .IsValueType = True

                .MaxLength = 8000

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            CType(s, IPropertyInfoList).Add(faxCoverSheetFieldsInfo)

            Dim faxCoverSheetFlagInfo As New BooleanValuePropertyInfo()
            ' A Boolean flag kept apart from the FaxCoverSheet text and the FaxCoverSheetCode
            ' lookup. It defaults to False.
            With faxCoverSheetFlagInfo
                .Name = "FaxCoverSheetFlag"
                .ColumnName = "FAX_COVER_SHEET_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Fax Cover Sheet"
                .Description = "This value property allows for the setting of the Fax Cover Sheet flag."
                .IsValueType = True

                .DefaultValue = False

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            CType(s, IPropertyInfoList).Add(faxCoverSheetFlagInfo)



            'System maintained properties
            Dim addedByInfo As New StringValuePropertyInfo()
            ' Audit columns come next. AddedBy and AddedOn are required, while ChangedBy and
            ' ChangedOn are not, so a record that was never modified may leave them empty. The
            ' user columns allow 20 characters and are uppercased.
            With addedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True

                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            CType(s, IPropertyInfoList).Add(addedByInfo)

            Dim addedOnInfo As New DateValuePropertyInfo()
            With addedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(s, IPropertyInfoList).Add(addedOnInfo)

            Dim changedByInfo As New StringValuePropertyInfo()
            With changedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True

                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            CType(s, IPropertyInfoList).Add(changedByInfo)

            Dim changedOnInfo As New DateValuePropertyInfo()
            With changedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            CType(s, IPropertyInfoList).Add(changedOnInfo)

            ' A required long with a default of 0 and an allowed range of 0 through
            ' 999,999,999,999.
            Dim concurrencyIdInfo As New LongValuePropertyInfo()
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True

                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999

                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            CType(s, IPropertyInfoList).Add(concurrencyIdInfo)

            'Code Properties
            Dim faxCoverSheetCodeInfo As New CodePropertyInfo()
            ' A code property typed as AppCode rather than a plain value. Its two CodeParameter
            ' entries pass the Type and Subsystem values for the lookup, and it has no MaxLength
            ' or default of its own.
            With faxCoverSheetCodeInfo
                .Name = "FaxCoverSheetCode"
                .ColumnName = "FAX_COVER_SHEET_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Fax Cover Sheet Code"
                .Description = "This code property displays the Fax Cover Sheet code."
                .AccessModifier = AccessModifiers.Public

                .Parameters.Add(New CodeParameter("Type", "FAX_COVER_SHEET_CODE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "MKT", False))
            End With
            CType(s, IPropertyInfoList).Add(faxCoverSheetCodeInfo)

            'Interfaces
            Dim broadcastCommunicationsInfo As New ListPropertyInfo()
            ' A child list rather than a column, so no ColumnName is set and IsValueType is False.
            ' Child rows are matched by OrganizationId and OrganizationUnitId, each paired with
            ' the property of the same name on the child. ValueCopy propagation is applied, and
            ' the relationship is declared ParentChild.
            With broadcastCommunicationsInfo
                .Name = "BroadcastCommunications"
                .Type = GetType(IApplicationBroadcastCommunications)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Broadcast Communications"
                .Description = "This list property displays all of the broadcast communications."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IApplicationBroadcastCommunications)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0

                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.ValueCopy))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.ValueCopy))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChild

                .AccessModifier = AccessModifiers.Public
            End With
            CType(s, IPropertyInfoList).Add(broadcastCommunicationsInfo)
            ' The schema is registered only after every property info has been attached to it.
            Me.Schemas.Add(s)
        End Sub

		''' <summary>
		''' Returns property descriptors for the item type without naming it. The method resolves
		''' the concrete type, then searches for a public static PropertyDescriptors method,
		''' including inherited ones through FlattenHierarchy. If no such method exists, it falls
		''' back to the standard TypeDescriptor view of the type. If the type declares more than one
		''' overload with that name, GetMethod raises AmbiguousMatchException.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim myMethod As System.Reflection.MethodInfo
			Dim pType As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationOrganizationUnitBroadcast))
			myMethod = pType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If myMethod Is Nothing Then

				Return TypeDescriptor.GetProperties(pType)
			Else
				' Invoke gets no target and no arguments, so this path works only for a static,
				' parameterless PropertyDescriptors. Its result is cast to
				' PropertyDescriptorCollection.
				Return CType(myMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function


    End Class

End Namespace
