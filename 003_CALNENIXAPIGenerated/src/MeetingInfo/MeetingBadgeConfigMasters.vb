' Holds a typed collection of meeting badge configuration master records on top of
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete API types through [Global].App.GetAPITypeForInterface. InitializeSchema maps each
' item property to a column of MTG_BADGE_CONFIG_MASTER and adds a composite child list of config
' details. Callers load one record by key through Fill, which clears the shared Filter, adds the
' key condition and then runs the parameterless Fill. Add, AddNew, CreateNew and Remove wrap the
' base methods with casts to and from IMeetingBadgeConfigMaster, and the shared
' PropertyDescriptors serves data binding without needing an instance.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.Core

Namespace MeetingInfo

    ''' <summary>
    ''' Serializable works together with the SerializationInfo constructor below, which hands the
    ''' stored state to the base class. The ListBindable and Bindable attributes let designers and
    ''' binding code treat the collection as a bindable list.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Description("A collection of Meeting Badge Config Master objects")> _
    <System.ComponentModel.Bindable(True)> _
    Public Class MeetingBadgeConfigMasters
        Inherits BusinessObjectCollection
        Implements IMeetingBadgeConfigMasters

#Region "Generated Code Constructors"

        ''' <summary>
        ''' Adds nothing of its own; VB still runs the base parameterless constructor implicitly.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' The organization and organization unit identifiers are passed unchanged to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' InitializeClass assigns the default name only when Name is empty, so a name supplied
        ''' here is kept if it is already set when that method runs.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor for the Serializable pattern; without it,
        ''' serialized instances could not be rebuilt.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the type metadata that the base collection works from: the namespace, the list and
        ''' item interfaces, and the concrete types registered for them.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when none was given, so it never overwrites a
            ' caller's name.
            If Me.Name.Length = 0 Then Me.Name = "MeetingBadgeConfigMasters"

            Me.CALNENIXNamespace = NamespaceEnum.MeetingInfo
            Me._ListInterface = GetType(IMeetingBadgeConfigMasters)
            ' Depends on _ListInterface from the line above. The concrete type comes from the
            ' application's interface registry, not from a fixed class.
            Me._ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            Me._ItemInterface = GetType(IMeetingBadgeConfigMaster)
            ' As with the list type, _ItemInterface must be set first because the item type is
            ' resolved from it.
            Me._ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub
#End Region

#Region "Generated Code Methods"

        ''' <summary>
        ''' Out-of-range indexes return Nothing and do not throw. With three items, indexes 0 to 2
        ''' return items, while -1 or 3 return Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingBadgeConfigMaster
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Item = CType(MyBase.Item(nIndex), IMeetingBadgeConfigMaster)
                Else
                    Item = Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the record or records whose MeetingBadgeConfigMasterId equals the given key. The
        ''' parameterless Fill runs with the filter built here.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal MeetingBadgeConfigMasterId As Int64)

            ' Discards conditions left over from earlier loads so that only the key condition
            ' below applies.
            Filter.Reset()
            ' The key is stored as its string form, so 42 becomes "42".
            Filter.Add("MeetingBadgeConfigMasterId", CStr(MeetingBadgeConfigMasterId))

            Fill()

        End Sub

        ''' <summary>
        ''' The index returned is Count - 1, read after the base add, which is the position of the
        ''' last element. With two items already present, it returns 2.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IMeetingBadgeConfigMaster) As Integer

            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1

        End Function

        ''' <summary>
        ''' Returns the object created by the base AddNew, cast to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IMeetingBadgeConfigMaster

            Return CType(MyBase.AddNew(), IMeetingBadgeConfigMaster)

        End Function

        ''' <summary>
        ''' Gets an object from BaseCreateNew and sets IsNewObjectFlag so the object is treated as a
        ''' new record. Nothing in this method adds it to the collection.
        ''' </summary>
        Public Overloads Function CreateNew() As IMeetingBadgeConfigMaster
            Dim Obj As IBusinessObject
            Obj = MyBase.BaseCreateNew()
            Obj.IsNewObjectFlag = True
            Return CType(Obj, IMeetingBadgeConfigMaster)
        End Function

        Public Overloads Sub Remove(ByVal Item As IMeetingBadgeConfigMaster)

            ' The cast lets the base Remove take the item as a general business object.
            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

        ''' <summary>
        ''' Builds one schema describing the item type, adds every property definition in order and
        ''' registers the schema at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim Schema As ISchema = New Schema

            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Meeting Badge Config Master"
            Schema.TableName = "MTG_BADGE_CONFIG_MASTER"
            ' CBool("False") evaluates to False.
            Schema.UsePrimarySearchGroup = CBool("False")
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: auto-numbered and generated up front, read-only on update, first key
            ' position and loaded first. Values are capped at 999999999999, which is twelve nines.
            Dim MeetingBadgeConfigMasterIdInfo As New LongValuePropertyInfo
            With MeetingBadgeConfigMasterIdInfo
                .Name = "MeetingBadgeConfigMasterId"
                .ColumnName = "MTG_BADGE_CONFIG_MASTER_ID"
                .Type = GetType(Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Meeting Badge Config Master Id"
                .Description = "Meeting Badge Config Master Id"
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .DatabaseFillPriority = DatabasePropertyLoadPriority.First
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(MeetingBadgeConfigMasterIdInfo)
            ' The configuration code is required and limited to 24 characters.
            Dim BadgeConfigurationCodeInfo As New StringValuePropertyInfo
            With BadgeConfigurationCodeInfo
                .Name = "BadgeConfigurationCode"
                .ColumnName = "BADGE_CONFIGURATION_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Badge Configuration"
                .Description = "Badge Configuration"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "PRODUCT_CODE"
            End With
            Schema.Add(BadgeConfigurationCodeInfo)
            ' The description is required and limited to 50 characters.
            Dim BadgeDescriptionInfo As New StringValuePropertyInfo
            With BadgeDescriptionInfo
                .Name = "BadgeDescription"
                .ColumnName = "BADGE_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Badge Description"
                .Description = "Badge Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            Schema.Add(BadgeDescriptionInfo)
            ' This flag and the three flags after it use the YES_NO type reference, default to
            ' False and are not required.
            Dim DefaultFlagInfo As New BooleanValuePropertyInfo
            With DefaultFlagInfo
                .Name = "DefaultFlag"
                .ColumnName = "DEFAULT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Default"
                .Description = "Default"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            Schema.Add(DefaultFlagInfo)
            Dim DisplayLogoFlagInfo As New BooleanValuePropertyInfo
            With DisplayLogoFlagInfo
                .Name = "DisplayLogoFlag"
                .ColumnName = "DISPLAY_LOGO_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Display Logo"
                .Description = "Display Logo"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            Schema.Add(DisplayLogoFlagInfo)
            Dim DisplayRegistrantPhotoFlagInfo As New BooleanValuePropertyInfo
            With DisplayRegistrantPhotoFlagInfo
                .Name = "DisplayRegistrantPhotoFlag"
                .ColumnName = "DISPLAY_REGISTRANT_PHOTO_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Display Registrant Photo"
                .Description = "Display Registrant Photo"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            Schema.Add(DisplayRegistrantPhotoFlagInfo)
            Dim DisplayBadgeOnWebFlagInfo As New BooleanValuePropertyInfo
            With DisplayBadgeOnWebFlagInfo
                .Name = "DisplayBadgeOnWebFlag"
                .ColumnName = "DISPLAY_BADGE_ON_WEB_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Display Badge On Web"
                .Description = "Display Badge On Web"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            Schema.Add(DisplayBadgeOnWebFlagInfo)
            ' The "added" audit pair is required, while the "changed" pair further down is
            ' optional. User ids are lowercased and limited to 20 characters.
            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByInfo)
            ' Added date: a required datetime column.
            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnInfo)
            ' Last changer's user id: optional, lowercased, up to 20 characters.
            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByInfo)
            ' Last change date: an optional datetime column.
            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnInfo)
            ' The concurrency value is required and must lie between 0 and 999999999999.
            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdInfo)
            ' The organization and organization unit ids are both required, lowercased and share
            ' the ORG type reference.
            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Org Id"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationIdInfo)
            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Org Unit"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .Capitalization = CapitalizationRuleEnum.LowerCase
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            Schema.Add(OrganizationUnitIdInfo)
            ' The badge format is optional and has no MaxLength set; its TypeRef is varchar(max).
            Dim BadgeFormatInfo As New StringValuePropertyInfo
            With BadgeFormatInfo
                .Name = "BadgeFormat"
                .ColumnName = "BADGE_FORMAT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Badge Format"
                .Description = "Property display the html format of the badge."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "varchar(max)"
            End With
            Schema.Add(BadgeFormatInfo)
            ' A required code property. Its Type of BADGE_SIZE and Subsystem of MTG are the
            ' parameters that select which set of codes applies.
            Dim BadgeSizeCodeInfo As New CodePropertyInfo
            With BadgeSizeCodeInfo
                .Name = "BadgeSizeCode"
                .ColumnName = "BADGE_SIZE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Badge Size"
                .Description = "Badge Size Code"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Private

                .Parameters.Add(New CodeParameter("Type", "BADGE_SIZE", False))
                .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))

            End With
            Schema.Add(BadgeSizeCodeInfo)
            ' Composite child list of config details. Parent and child are linked by
            ' MeetingBadgeConfigMasterId on both sides, with all values propagated. MinOccurs and
            ' MaxOccurs are both set to 0.
            Dim ConfigDetailsInfo As New ListPropertyInfo
            With ConfigDetailsInfo
                .Name = "ConfigDetails"
                .Type = GetType(IMeetingBadgeConfigDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ConfigDetails"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IMeetingBadgeConfigDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("MeetingBadgeConfigMasterId", "MeetingBadgeConfigMasterId", True, ValuePropogationFlags.AllValues))
                .Relationship.RelationshipType = RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.Private
            End With
            Schema.Add(ConfigDetailsInfo)

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Finds the concrete item type, then looks for a public static PropertyDescriptors method
        ''' on it, including inherited ones because of FlattenHierarchy.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim Type As Type = [Global].App.GetAPITypeForInterface(GetType(IMeetingBadgeConfigMaster))
            Dim MethodInfo As Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If MethodInfo Is Nothing Then

                ' When the item type has no such method, the reflected properties of the type are
                ' used instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(Type)

            Else

                ' The method is invoked without a target instance or arguments, because a shared
                ' method needs neither.
                Return CType(MethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

        End Function
#End Region

    End Class

End Namespace
