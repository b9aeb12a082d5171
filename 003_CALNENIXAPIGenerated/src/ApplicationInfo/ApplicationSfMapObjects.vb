' Defines a typed collection of application SF map object records and describes the
' APP_SF_MAP_OBJECT table as a schema for the inherited collection machinery. InitializeClass sets
' the list and item interface fields and resolves their concrete types through App.
' InitializeSchema then reads _ListInterface to name the schema, so the class setup has to run
' before the schema setup. The public members are thin typed wrappers over the base collection
' that cast results to IApplicationSfMapObject. The schema holds column-backed value properties,
' one code property, two column-less constant properties and child lists that are joined on
' ApplicationSfMapObjectId, some of them also narrowed by a location type.
#Region " Imports "
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations
#End Region ' Imports

Namespace ApplicationInfo
    ''' <summary>
    ''' The class is serializable and marked bindable, so it can be used as a list data source; the
    ''' attributes only describe it, and the item access, filling and schema come from the members
    ''' below.
    ''' </summary>
    <Serializable(), Bindable(True)> _
    <ComponentModel.ListBindable(True)> _
     <DescriptionAttribute("A collection of Application Sf Map Object objects")> _
    Public Class ApplicationSfMapObjects
        Inherits BusinessObjectCollection
        Implements IApplicationSfMapObjects

#Region " Constructors "

        ''' <summary>
        ''' Each constructor passes its arguments straight to the matching base constructor and adds
        ''' no setup of its own, so any initialization this class needs has to come from the
        ''' InitializeClass and InitializeSchema overrides.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub 'New

        ''' <summary>
        ''' Builds a collection scoped by the given organization and organization unit identifiers,
        ''' exactly as the base collection interprets them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub 'New

        ''' <summary>
        ''' Builds a collection that carries a name and a parent business object; a non-empty name
        ''' passed here survives InitializeClass, which only assigns the default name when Name is
        ''' empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub 'New

        ''' <summary>
        ''' Deserialization constructor matching the Serializable attribute; the serialized state is
        ''' restored entirely by the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub 'New

#End Region ' Constructors


        ''' <summary>
        ''' Sets the type metadata that the rest of the class depends on. The default name
        ''' "ApplicationSfMapObjects" is applied only when Name has length zero, so a
        ''' caller-supplied name is kept. The interfaces are assigned before GetAPITypeForInterface
        ''' is called on them, because the concrete list and item types are looked up from those
        ''' interfaces. InitializeSchema reads _ListInterface.FullName, so this method must have run
        ''' before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "ApplicationSfMapObjects"
            CALNENIXNamespace = NamespaceEnum.ApplicationInfo
            _ListInterface = GetType(IApplicationSfMapObjects)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IApplicationSfMapObject)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region " Public Default Property Item "
        ''' <summary>
        ''' Typed indexer over the base items. It returns Nothing instead of throwing when the index
        ''' is out of range. For example, with three items, indexes 0 to 2 return the cast item,
        ''' while 3 or -1 return Nothing. Both range tests use And, so both are always evaluated,
        ''' which is harmless here because neither has side effects.
        ''' </summary>
        <System.Runtime.CompilerServices.SpecialName()> _
        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSfMapObject Implements IApplicationSfMapObjects.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IApplicationSfMapObject)
                End If
                Return Nothing
            End Get
        End Property
#End Region ' Item

        ''' <summary>
        ''' Loads records for a single identifier. The filter is reset first so that criteria left
        ''' over from an earlier fill are not combined with the new one. The Long value is then
        ''' added under the property name, converted to its string form, for example 42 becomes
        ''' "42". The parameterless Fill then runs with that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ApplicationSfMapObjectId As Long) Implements IApplicationSfMapObjects.Fill
            Filter.Reset()
            Filter.Add("ApplicationSfMapObjectId", CStr(ApplicationSfMapObjectId))
            Fill()
        End Sub

        ''' <summary>
        ''' Adds through the base collection and returns Count - 1. For example, adding to a
        ''' two-item collection leaves Count at 3 and returns 2, which is the new item's index when
        ''' the base Add appends at the end.
        ''' </summary>
        Public Function Add(Item As IApplicationSfMapObject) As Integer Implements IApplicationSfMapObjects.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function


        ''' <summary>
        ''' Wraps the base AddNew and only narrows its result to the item interface; any creation or
        ''' insertion work belongs to the base call.
        ''' </summary>
        Public Overloads Function AddNew() As IApplicationSfMapObject Implements IApplicationSfMapObjects.AddNew
            Return CType(MyBase.AddNew, IApplicationSfMapObject)
        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew, sets IsNewObjectFlag to True, and only then casts it
        ''' to the item interface. The flag is set on the IBusinessObject reference, so callers
        ''' receive an object that is already marked as new.
        ''' </summary>
        Public Overloads Function CreateNew() As IApplicationSfMapObject Implements IApplicationSfMapObjects.CreateNew
            Dim NewObj As IBusinessObject = MyBase.BaseCreateNew
            NewObj.IsNewObjectFlag = True
            Return CType(NewObj, IApplicationSfMapObject)
        End Function

        ''' <summary>
        ''' Typed pass-through to the base Remove, so only IApplicationSfMapObject items can be
        ''' removed through the interface.
        ''' </summary>
        Public Sub Remove(Item As IApplicationSfMapObject) Implements IApplicationSfMapObjects.Remove
            MyBase.Remove(Item)
        End Sub

#Region " Schema "
        ''' <summary>
        ''' Builds one Schema describing the table and every property, then registers it with
        ''' Schemas at the end. propInfo is declared As Object, so a single variable is reused for
        ''' each property and the members inside each With block are resolved at run time.
        ''' DirectCast is used where a subclass-specific member such as MinValue or KeyPosition is
        ''' set. Properties are added in the order listed here.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim obj As New Schema
            Dim propInfo As Object
            ' The schema takes its name from the full name of the list interface, which is why
            ' _ListInterface must already be set by InitializeClass.
            obj.Name = _ListInterface.FullName
            obj.ItemCaption = "Application Sf Map Object"
            obj.TableName = "APP_SF_MAP_OBJECT"
            ' This flag is set as the string "False", not as a Boolean value.
            obj.UsePrimarySearchGroup = "False"
            obj.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            ' Primary key: KeyPosition 1 and IsAutoNumbered mark it as the single key column whose
            ' value is generated. The allowed range is 0 through 999999999999, the same bounds
            ' used by the other Long identifiers in this schema.
            propInfo = New LongValuePropertyInfo
            With propInfo
                .Name = "ApplicationSfMapObjectId"
                .ColumnName = "APP_SF_MAP_OBJECT_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Application Sf Map Object Id"
                .Description = "Application Sf Map Object Id"
                .IsValueType = True
                DirectCast(propInfo, ValuePropertyInfo).IsAutoNumbered = True
                .IsRequired = True
                DirectCast(propInfo, ValuePropertyInfo).KeyPosition = 1
                DirectCast(propInfo, LongValuePropertyInfo).MinValue = 0
                DirectCast(propInfo, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            obj.Add(propInfo)
            ' Required identifier of the owning map record; it uses the same 0 to 999999999999
            ' range as the primary key but is neither keyed nor auto-numbered.
            propInfo = New LongValuePropertyInfo
            With propInfo
                .Name = "ApplicationSfMapId"
                .ColumnName = "APP_SF_MAP_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Application Sf Map Id"
                .Description = "Application Sf Map Id"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, LongValuePropertyInfo).MinValue = 0
                DirectCast(propInfo, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            obj.Add(propInfo)
            ' The two object-name properties are required strings capped at 50 characters, while
            ' the two filter properties that follow are optional and allow up to 2000 characters.
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "PersonifyObjectName"
                .ColumnName = "PERSONIFY_OBJECT_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Personify Object Name"
                .Description = "Personify Object Name"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "SalesforceObjectName"
                .ColumnName = "SF_OBJECT_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Salesforce Object Name"
                .Description = "Sf Object Name"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "PersonifyObjectFilter"
                .ColumnName = "PERSONIFY_OBJECT_FILTER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Personify Object Filter"
                .Description = "Personify Object Filter"
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "SalesforceObjectFilter"
                .ColumnName = "SF_OBJECT_FILTER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Salesforce Object Filter"
                .Description = "Sf Object Filter"
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            obj.Add(propInfo)
            ' Defaults to True, so a new record starts active unless it is told otherwise.
            propInfo = New BooleanValuePropertyInfo
            With propInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                DirectCast(propInfo, BooleanValuePropertyInfo).DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            obj.Add(propInfo)
            ' Required Int32 with default 1, limited to the range 0 through 100.
            propInfo = New IntegerValuePropertyInfo
            With propInfo
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Display Order"
                .Description = "Mapping Sort Order"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, IntegerValuePropertyInfo).DefaultValue = 1
                DirectCast(propInfo, IntegerValuePropertyInfo).MinValue = 0
                DirectCast(propInfo, IntegerValuePropertyInfo).MaxValue = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SORT_ORDER"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "Comment"
                .ColumnName = "COMMENT"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Comment"
                .Description = "Comment"
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            obj.Add(propInfo)
            ' Default is the literal text "user_name", capped at 20 characters and uppercased by
            ' its capitalization rule; ChangedBy below has the same limits but no default.
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).DefaultValue = "user_name"
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 20
                DirectCast(propInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            obj.Add(propInfo)
            ' The default is computed from DateTime.Today when this schema is built, so it holds
            ' the date on which InitializeSchema ran rather than the date a record is later
            ' created.
            propInfo = New DateValuePropertyInfo
            With propInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, DateValuePropertyInfo).DefaultValue = DateTime.Today().Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 20
                DirectCast(propInfo, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            obj.Add(propInfo)
            propInfo = New DateValuePropertyInfo
            With propInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            obj.Add(propInfo)
            ' Required, defaults to 0, and is limited to 0 through 999999999999.
            propInfo = New LongValuePropertyInfo
            With propInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                DirectCast(propInfo, LongValuePropertyInfo).DefaultValue = 0
                DirectCast(propInfo, LongValuePropertyInfo).MinValue = 0
                DirectCast(propInfo, LongValuePropertyInfo).MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ObjectMapName"
                .ColumnName = "OBJECT_MAP_NAME"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Model Map Name"
                .Description = ""
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            obj.Add(propInfo)
            ' The two match-field properties and ObjectRelationshipType set no MaxLength, unlike
            ' the other string properties, which all set one.
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "PersonifyMatchField"
                .ColumnName = "PERSONIFY_MATCH_FIELD"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Personify Match Field"
                .Description = "This value indicates which field in Personify that will be used for matching duplicate records."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "META_COLUMN_NAME"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "SalesforceMatchField"
                .ColumnName = "SF_MATCH_FIELD"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Salesforce Match Field"
                .Description = "This value indicates which field in Salesforce that will be used for matching duplicate records."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "META_COLUMN_NAME"
            End With
            obj.Add(propInfo)
            propInfo = New BooleanValuePropertyInfo
            With propInfo
                .Name = "MatchingActiveFlag"
                .ColumnName = "MATCHING_ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Matching Active"
                .Description = "Matching Active"
                .IsValueType = True
                DirectCast(propInfo, BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ObjectRelationshipType"
                .ColumnName = "OBJECT_RELATIONSHIP_TYPE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Oblect Relationship Type"
                .Description = "This value indicates the type of the relationship."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ObjectRelationshipCode"
                .ColumnName = "OBJECT_RELATIONSHIP_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Object Relationship Code"
                .Description = "This value indicates the relationship code."
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            obj.Add(propInfo)
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ObjectReciprocalCode"
                .ColumnName = "OBJECT_RECIPROCAL_CODE"
                .Type = GetType(String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
                .Caption = "Object Reciprocal Code"
                .Description = "This value indicates the reciprocal code of the relationship."
                .IsValueType = True
                DirectCast(propInfo, StringValuePropertyInfo).MaxLength = 2000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            obj.Add(propInfo)
            ' Code-typed rather than value-typed: its values are AppCode entries chosen by the
            ' Type parameter "OBJECT_SYNC_TYPE" within the Subsystem parameter "APP". It is also
            ' required.
            propInfo = New CodePropertyInfo
            With propInfo
                .Name = "ObjectSyncTypeCode"
                .ColumnName = "OBJECT_SYNC_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Synchronize Type"
                .Description = "Object Sync Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                DirectCast(propInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "OBJECT_SYNC_TYPE", False))
                DirectCast(propInfo, CodePropertyInfo).Parameters.Add(New CodeParameter("Subsystem", "APP", False))
            End With
            obj.Add(propInfo)
            ' Each list property below links this record to a child collection by pairing the
            ' parent's ApplicationSfMapObjectId with the child's ApplicationSfMapObjectId, with
            ' all values propagated. FieldDetails, DefaultDetails and DeleteRules use only that
            ' pair with a plain OneToMany relationship, so they are not narrowed by location.
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "FieldDetails"
                .Type = GetType(IApplicationSfMapObjectFields)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "FieldDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectFields)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            ' This list adds a second pair: the column-less ConstantPersonify value, which
            ' defaults to "PERSONIFY", is matched to the child's ObjectLocationTypeCode under
            ' ConditionalOneToMany. That makes it a subset of the same defaults collection that
            ' DefaultDetails covers without the second pair. SalesforceDefaultDetails follows the
            ' same pattern with ConstantSalesforce.
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "PersonifyDefaultDetails"
                .Type = GetType(IApplicationSfMapObjectDefaults)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "DefaultDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDefaults)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ConstantPersonify", "ObjectLocationTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ConditionalOneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "SalesforceDefaultDetails"
                .Type = GetType(IApplicationSfMapObjectDefaults)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "SalesforceDefaultDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDefaults)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ConstantSalesforce", "ObjectLocationTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ConditionalOneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "DefaultDetails"
                .Type = GetType(IApplicationSfMapObjectDefaults)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "DefaultDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDefaults)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "DeleteRules"
                .Type = GetType(IApplicationSfMapObjectDeletes)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "DeleteRules"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDeletes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            ' This uses the same two-pair conditional join as PersonifyDefaultDetails, but
            ' MaxOccurs is 1 instead of 0. Its Type is the single-item interface, while its target
            ' collection interface is the plural IApplicationSfMapObjectDeletes.
            ' SalesforceDeleteRule below differs only in using ConstantSalesforce.
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "PersonifyDeleteRule"
                .Type = GetType(IApplicationSfMapObjectDelete)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDeletes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ConstantPersonify", "ObjectLocationTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ConditionalOneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            propInfo = New ListPropertyInfo
            With propInfo
                .Name = "SalesforceDeleteRule"
                .Type = GetType(IApplicationSfMapObjectDelete)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "SalesforceDeleteRule"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfMapObjectDeletes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ApplicationSfMapObjectId", "ApplicationSfMapObjectId", True, ValuePropogationFlags.PropogateAll))
                .Relationship.Add(New RelationshipPair("ConstantSalesforce", "ObjectLocationTypeCode", True, ValuePropogationFlags.PropogateAll))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ConditionalOneToMany
                .AccessModifier = AccessModifiers.Public
            End With
            obj.Add(propInfo)
            ' ConstantPersonify and ConstantSalesforce set no ColumnName, unlike the column-backed
            ' properties above. Their defaults, "PERSONIFY" and "SF", supply the fixed values that
            ' the conditional relationships match against ObjectLocationTypeCode.
            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ConstantPersonify"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "ConstantPersonify"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                DirectCast(propInfo, StringValuePropertyInfo).DefaultValue = "PERSONIFY"
            End With
            obj.Add(propInfo)

            propInfo = New StringValuePropertyInfo
            With propInfo
                .Name = "ConstantSalesforce"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Value
                .Caption = "ConstantSalesforce"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                DirectCast(propInfo, StringValuePropertyInfo).DefaultValue = "SF"
            End With

            obj.Add(propInfo)

            ' Registers the finished schema only after every property has been added.
            Me.Schemas.Add(obj)
        End Sub
#End Region ' Schema

        ''' <summary>
        ''' Shared helper that returns property descriptors for the item type without needing an
        ''' instance. It resolves the concrete item type from IApplicationSfMapObject, then looks
        ''' for a public static PropertyDescriptors method. FlattenHierarchy lets the lookup find
        ''' that method on a base type as well.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim info As System.Reflection.MethodInfo
            Dim objectType As Type = App.GetAPITypeForInterface(GetType(IApplicationSfMapObject))

            info = objectType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When no such method exists, it falls back to the standard TypeDescriptor properties
            ' of the concrete type. Otherwise it invokes the found method with no instance and no
            ' arguments and casts the result.
            If info Is Nothing Then
                Return TypeDescriptor.GetProperties(objectType)
            Else
                Return CType(info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class 'ApplicationSfMapObjects

End Namespace 'CALNENIX.API.Generated.ApplicationInfo
