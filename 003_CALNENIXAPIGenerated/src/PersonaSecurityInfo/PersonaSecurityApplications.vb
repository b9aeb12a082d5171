' Defines a bindable, serializable collection of persona security application records that are
' stored in the PSM_APPLICATION table. InitializeClass records the collection's name and
' namespace, and it resolves the concrete list and item types from their interfaces through
' [Global].App.GetAPITypeForInterface. InitializeSchema then reads those fields to build a schema
' of value, code, list and object-value properties and registers it in Schemas. The typed members
' (Item, Add, AddNew, CreateNew, Remove) wrap the base collection and cast to the item interface.
' Fill(Application) replaces the filter with a single criterion before loading. The shared
' PropertyDescriptors function gives binding code the item type's property descriptors.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo
    ''' <summary>
    ''' ListBindable and Bindable expose the collection and its items to designer data binding.
    ''' Serializable works together with the SerializationInfo constructor below, which rebuilds the
    ''' object when it is deserialized.
    ''' </summary>
    <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Persona Security Application objects")>
    Public Class PersonaSecurityApplications
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications

#Region " Constructors "
        ''' <summary>
        ''' Each of the four constructors only forwards its arguments to the matching
        ''' BusinessObjectCollection constructor. Any per-class setup happens through the
        ''' InitializeClass and InitializeSchema overrides.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' This constructor is used when the collection belongs to a parent business object. The
        ''' Name given here is kept, because InitializeClass only supplies a default name when Name
        ''' is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' This is the deserialization constructor that the Serializable attribute relies on.
        ''' Without it, the runtime cannot rebuild a serialized instance.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Class Overrides "

        ''' <summary>
        ''' Sets the identity and type fields that InitializeSchema and the base collection read.
        ''' InitializeSchema builds the schema name from _ListInterface.FullName, so it throws a
        ''' NullReferenceException if it runs before this method has set _ListInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A non-empty name, for example one passed to the Name/ParentObject constructor, is
            ' left unchanged. Only an empty name falls back to the class name.
            If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityApplications"
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications)
            ' The concrete list type is looked up from the interface at run time instead of being
            ' fixed here. The type actually created therefore comes from the application's
            ' interface-to-type mapping.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
            ' _ItemType is resolved the same way from the item interface. The shared
            ' PropertyDescriptors function repeats this lookup because it has no instance fields
            ' to read.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region " Methods "

        ''' <summary>
        ''' Default indexer that returns Nothing for an index outside 0 to Count-1 instead of
        ''' throwing. For example, with three items, index 3 or index -1 gives Nothing, while index
        ''' 2 returns the third item cast to the item interface.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As System.Int32) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads only the records whose Application matches the argument. Filter.Reset must run
        ''' first, or criteria left over from an earlier fill would be combined with the new one.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal Application As System.String)
            Filter.Reset()
            Filter.Add("Application", Application)
            ' This calls the parameterless base Fill, which reads the Filter that was just built.
            Fill()
        End Sub

        ''' <summary>
        ''' Typed Add that reports the new item's position. For example, if the collection held four
        ''' items before the call, it returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication) As System.Int32 Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications.Add
            MyBase.Add(Item)
            ' Return the index of the last item (typically the one just added)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Returns the base AddNew result as the item interface. DirectCast throws an
        ''' InvalidCastException if the base creates an object that does not implement
        ''' IPersonaSecurityApplication.
        ''' </summary>
        Public Function [AddNew]() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications.AddNew
            Return DirectCast(MyBase.AddNew, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and marks it as new before returning it. The flag
        ''' is set through the IBusinessObject interface, so it is in place before the caller
        ''' receives the typed item.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication
            Dim oBusinessObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            oBusinessObject.IsNewObjectFlag = True
            Return DirectCast(oBusinessObject, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
        End Function

        ''' <summary>
        ''' Typed overload that hands the item to the base Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema that maps this collection to the PSM_APPLICATION table. It has
        ''' one property-info object per property: first the column-backed values and the code, then
        ''' the list relationships, then two DataView properties that are not tied to any column.
        ''' Each property info is fully configured inside its With block before it is added to
        ''' oSchema, and the finished schema is registered only at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oSchema As CALNENIX.API.Core.ISchema
            oSchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the list interface's full name, which depends on
            ' InitializeClass having already set _ListInterface.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Persona Security Application"
            oSchema.TableName = "PSM_APPLICATION"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' -----------------------
            ' Define the collection's properties
            ' -----------------------

            ' Application property
            Dim oApplicationProperty As New StringValuePropertyInfo
            With oApplicationProperty
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                ' Application is the key (KeyPosition 1), is required, and is read-only on update.
                ' Once a record exists its key cannot be changed, and the child relationships
                ' below depend on this value.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' The Application value is limited to 120 characters, matching its varchar column.
                .MaxLength = 120
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oApplicationProperty)

            ' Description
            Dim objDescription As New StringValuePropertyInfo
            With objDescription
                .Name = "ApplicationDescription"
                .ColumnName = "APPLICATION_DESCR"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the application's description."
                .IsValueType = True
                ' The description is optional and limited to 255 characters, stored through the
                ' LONG_DESCRIPTION type reference.
                .MaxLength = 255
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(objDescription)

            ' Active Flag
            Dim oActiveFlag As New BooleanValuePropertyInfo
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Is Active? flag."
                .IsValueType = True
                ' ActiveFlag is the only flag here that defaults to True, so a new application
                ' starts out active. OverrideSecurity, AdministrativeFlag, EnforceSegmentation,
                ' AdvanceSearchFlag and AllowUserViewFlag default to False.
                .DefaultValue = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oActiveFlag)

            ' Added by
            Dim oAddedBy As New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' Of the audit fields, only AddedBy and AddedOn are required. ChangedBy and
                ' ChangedOn have no required setting.
                .IsRequired = True
                .MaxLength = 20
                ' User IDs are capitalized to upper case and limited to 20 characters. ChangedBy
                ' below uses the same rule.
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            ' Added On
            Dim oAddedOn As New DateValuePropertyInfo()
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                ' AddedOn is required, whereas ChangedOn below is not.
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            ' Changed By
            Dim oChangedBy As New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.UpperCase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            ' Changed On
            Dim oChangedOn As New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            ' Concurrency Id
            Dim oConcurrencyId As New LongValuePropertyInfo
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId is required and kept within plus or minus 999,999,999,999. That
                ' range fits easily inside the Int64 type declared for it.
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            ' is standaloneflag
            Dim objIsStandAlone As New BooleanValuePropertyInfo
            With objIsStandAlone
                .Name = "IsStandAlone"
                .ColumnName = "STANDALONE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Standalone"
                .Description = "This value property specifies whether the application can be launched directly."
                ' Unlike the other YES_NO flags except ActiveFlag's True, IsStandAlone sets no
                ' DefaultValue.
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objIsStandAlone)

            ' is Overridesecurity
            Dim objOverrideSecurity As New BooleanValuePropertyInfo
            With objOverrideSecurity
                .Name = "OverrideSecurity"
                .ColumnName = "OVERRIDE_SECURITY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Override Security"
                .Description = "This value property displays whether this override the security."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objOverrideSecurity)

            ' is Administrative
            Dim objAdministrativeFlag As New BooleanValuePropertyInfo
            With objAdministrativeFlag
                .Name = "AdministrativeFlag"
                .ColumnName = "ADMINISTRATIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Administrative Application"
                .Description = "AdministrativeFlag shows that this application is Administrative application."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objAdministrativeFlag)

            ' Enforce Segmentation
            Dim objEnforceSegmentation As New BooleanValuePropertyInfo
            With objEnforceSegmentation
                .Name = "EnforceSegmentation"
                .ColumnName = "ENFORCE_SEGMENTATION"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Enforce Segmentation"
                .Description = "Determines if Segmentation should be enforced on the screen in question"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objEnforceSegmentation)

            ' is AdvanceSearch
            Dim objAdvanceSearchFlag As New BooleanValuePropertyInfo
            With objAdvanceSearchFlag
                .Name = "AdvanceSearchFlag"
                .ColumnName = "ADVANCE_SEARCH_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Available for Advance Search"
                .Description = "This field stored the advance search flag"
                .IsValueType = True
                ' This is the only property in the schema that sets a DatabaseFillPriority, giving
                ' it Medium priority.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Medium
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objAdvanceSearchFlag)

            Dim objAllowUserViewFlag As New BooleanValuePropertyInfo
            With objAllowUserViewFlag
                .Name = "AllowUserViewFlag"
                .ColumnName = "ALLOW_USER_VIEW_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Allow User-Specified SQL Views"
                .Description = "This value property will be used to allow user specified SQL view"
                .IsValueType = True
                ' Like Application, AllowUserViewFlag is read-only on update, so its value can
                ' only be set when the record is first created.
                .IsReadOnly.OnUpdate = True
                .DefaultValue = False
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(objAllowUserViewFlag)

            ' ApplicationTypeCode is a required Code-type property backed by the
            ' ApplicationTypeCode type. It is also the linking value for the AvailablePermissions
            ' relationship.
            Dim objApplicationTypeCode As New CodePropertyInfo
            With objApplicationTypeCode
                .Name = "ApplicationTypeCode"
                .ColumnName = "APPLICATION_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.ApplicationTypeCode)
                .Caption = "Application Type"
                .Description = "Application Type"
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(objApplicationTypeCode)

            'List Properties
            'MemberApplicationPermissions List Property
            Dim oApplicationPermissionList As New ListPropertyInfo
            With oApplicationPermissionList
                .Name = "MemberApplicationPermissions"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Member Application Permissions"
                .Description = "This list property displays the member application permissions."
                .IsValueType = False
                ' Links each application to its permission rows in a one-to-many relationship. The
                ' pair matches the parent's Application to the child's Application and copies the
                ' parent value into each child, so child rows take the parent's key.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.CopyFromParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oApplicationPermissionList)

            'AvailablePermission list property
            Dim oAvailablePermissionList As New ListPropertyInfo
            With oAvailablePermissionList
                .Name = "AvailablePermissions"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermissions)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Available Permissions"
                .Description = "This list property displays the availabe permissions."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPermissions)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' AvailablePermissions are matched on ApplicationTypeCode rather than Application.
                ' Applications that share a type code therefore relate to the same permissions,
                ' which is consistent with the ManyToMany setting.
                .Relationship.Add(New RelationshipPair("ApplicationTypeCode", "ApplicationTypeCode", True, ValuePropogationFlags.CopyFromParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oAvailablePermissionList)

            ' AvailableGroups List Property
            Dim oAvailableGroupList As New ListPropertyInfo
            With oAvailableGroupList
                .Name = "AvailableGroups"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Available Groups"
                .Description = "This list property displays the available groups."
                .IsValueType = False
                ' AvailableGroups is the only list relationship with no RelationshipPair, so this
                ' schema supplies no key linking groups to the application.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroups)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oAvailableGroupList)

            ' ApplicationMetaViews List Property
            Dim oApplicationMetaViewList As New ListPropertyInfo
            With oApplicationMetaViewList
                .Name = "ApplicationMetaViews"
                ' The meta views come from the ApplicationInfo namespace, not PersonaSecurityInfo.
                ' They are still linked one-to-many through the Application value, which is copied
                ' to each child.
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationMetadatasView)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Application Meta Views"
                .Description = "This list property displays the application Meta views."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationMetadatasView)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.CopyFromParentToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oApplicationMetaViewList)

            ' Online Report Information
            Dim oOnlineInfoList As New ListPropertyInfo
            With oOnlineInfoList
                .Name = "OnlineReportInfo"
                ' Here Type is the single online-report interface while the target collection is
                ' the plural interface. The relationship allows at most one child.
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReport)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Online Report Information"
                .Description = "Online Report Information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The parent's Application is matched to the child's ReportId, not to a field
                ' named Application. AutoDelete is set on this relationship.
                .Relationship.Add(New RelationshipPair("Application", "ReportId", True, ValuePropogationFlags.CopyFromParentToChild))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oOnlineInfoList)

            ' Online Reports
            Dim oOnlineReportList As New ListPropertyInfo
            With oOnlineReportList
                .Name = "OnlineReports"
                .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "Online Reports"
                .Description = "Online Reports"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOnlineReports)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.CopyFromParentToChild))
                ' OnlineReports also uses AutoDelete but is declared ManyToMany, linked through
                ' the Application value.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.ManyToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oOnlineReportList)

            ' Reporting application information
            Dim oTRSApplicationList As New ListPropertyInfo
            With oTRSApplicationList
                .Name = "ReportingApplicationInfo"
                .Type = GetType(CALNENIX.API.ReportingInfo.IReportingApplication)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
                .Caption = "TRS Application Information"
                .Description = "TRS Application Information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplications)
                .Relationship.MinOccurs = 0
                ' At most one reporting application is related to each application record, linked
                ' through Application with AutoDelete, in the same way as OnlineReportInfo.
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("Application", "Application", True, ValuePropogationFlags.CopyFromParentToChild))
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oTRSApplicationList)

            ' PermittedGroups ObjectValue
            Dim oPermittedGroupsObjectValue As New ObjectValuePropertyInfo
            With oPermittedGroupsObjectValue
                .Name = "PermittedGroups"
                ' PermittedGroups holds a DataView and has no ColumnName. It is not mapped to any
                ' PSM_APPLICATION column, so its value is supplied in memory.
                .Type = GetType(System.Data.DataView)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Permitted Groups"
                .Description = "This transient property displays the permitted groups."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oPermittedGroupsObjectValue)

            ' NonPermittedGroups ObjectValue
            Dim oNonPermittedGroupsObjectValue As New ObjectValuePropertyInfo
            With oNonPermittedGroupsObjectValue
                .Name = "NonPermittedGroups"
                ' NonPermittedGroups is set up the same way as PermittedGroups: a DataView value
                ' with no column mapping.
                .Type = GetType(System.Data.DataView)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Non-permitted Groups"
                .Description = "This transient property displays the non-permitted groups."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oNonPermittedGroupsObjectValue)


            ' The schema only takes effect once it is added to Schemas. All the configuration
            ' above has no effect until this call.
            Me.Schemas.Add(oSchema)
        End Sub

#End Region

#Region " Shared Properties and Methods"
        ''' <summary>
        ''' Returns the property descriptors of the concrete item type found for
        ''' IPersonaSecurityApplication. It uses that type's own public static PropertyDescriptors
        ''' method, found by reflection, if one exists. FlattenHierarchy lets the lookup find such a
        ''' method when it is declared on a base class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication))
            Dim oInfo As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties on that type.
            If oInfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
            Else
                ' Invoke is passed Nothing as its target because the method is static, and Nothing
                ' as its arguments because it takes no parameters. DirectCast throws if the result
                ' is not a PropertyDescriptorCollection.
                Return DirectCast(oInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function
#End Region

    End Class
End Namespace
