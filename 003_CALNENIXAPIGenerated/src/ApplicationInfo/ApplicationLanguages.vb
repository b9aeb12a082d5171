' The ApplicationLanguages collection holds application language business objects and builds,
' once, the schema that maps each item to the APP_LANGUAGE table and links it to its caption
' translation, message text, quick help and security user lists. InitializeClass names the
' collection and resolves the concrete list and item types from their interfaces. InitializeSchema
' reads _ListInterface for the schema name, so InitializeClass must already have set it or that
' line fails. Fill narrows the shared Filter to one language code before loading. The typed Add,
' AddNew, CreateNew and Remove overloads wrap the base collection calls with IApplicationLanguage
' casts, and PropertyDescriptors defers to the item type's own static method when one exists.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Collections.Generic
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.SecurityInfo
Imports CALNENIX.Utilities
Imports CALNENIX.CONSTANT
Imports CALNENIX.CONSTANT.MODEL


Namespace ApplicationInfo

#Region "ApplicationLanguages Collection and Iterator"

''' <summary>
''' The Bindable and ListBindable attributes mark the collection as usable as a data-binding list
''' source, which is why it exposes a typed indexer and typed add methods.
''' </summary>
<Serializable, Bindable(True), ListBindable(True), Description("A collection of ApplicationLanguage objects.")> _
Public Class ApplicationLanguages
    Inherits BusinessObjectCollection
    Implements IApplicationLanguages

#Region "Public Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit IDs to the base collection, which keeps them
    ''' for later loading.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Names the collection and ties it to a parent object; InitializeClass keeps this name rather
    ''' than replacing it with the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initializer "

    Protected Overrides Sub InitializeClass()
        ' Only fills in the default name when none was given, so a name passed through the (Name,
        ' ParentObject) constructor survives initialization.
        If Name.Length = 0 Then Me.Name = "ApplicationLanguages"
        CALNENIXNamespace = NamespaceEnum.ApplicationInfo
        _ListInterface = GetType(IApplicationLanguages)
        ' The list and item types are looked up from their interfaces rather than written as class
        ' names here, so whatever concrete type App maps to each interface is the one recorded.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IApplicationLanguage)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' An indexer that allows individual ApplicationLanguage objects to be accessed from the collection by index.
    ''' </summary>
    ''' <value>The IApplicationLanguage object.</value>
    ''' <param name="nIndex">An Integer value specifying the index of the item requested.</param>
    ''' <remarks>This property is implemented explicitly in order to be able to return the value as the appropriate type.</remarks>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationLanguage
        Get
            ' An out-of-range index returns Nothing instead of throwing; with three items, indexes
            ' -1 and 3 both give Nothing while 0 to 2 return items. Both comparisons are evaluated
            ' because And is used rather than AndAlso.
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(MyBase.Item(nIndex), IApplicationLanguage) Else Return Nothing
        End Get
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Fills the collection with matching objects.  If necessary, the Filters collection can be used to filter the items.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal Language As String)
        ' Clearing the filter first means criteria left from an earlier Fill do not carry over, so
        ' the load is restricted by Language alone.
        Filter.Reset()
        Filter.Add("Language", Language)
        ' The parameterless base Fill performs the load using the Filter just prepared.
        Fill()
    End Sub

    ''' <summary>
    ''' Adds a IApplicationLanguage object to the collection.
    ''' </summary>
    ''' <param name="Item">an IApplicationLanguage object to add.</param>
    ''' <returns>An integer value indicating the index of the newly added item</returns>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As IApplicationLanguage) As Integer
        ' The returned index is computed as Count - 1, which assumes the base Add appends at the
        ' end; adding to a collection of four items returns 3.
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Adds a new object created using a default schema to be added to the collection. Note that the returned object is cast to the appropriate type.
    ''' </summary>
    ''' <returns>The newly created object is returned as an IApplicationLanguage interface.</returns>
    ''' <remarks></remarks>
    Public Overloads Function AddNew() As IApplicationLanguage
        ' The base AddNew builds and adds the object; this overload only casts it to the item
        ' interface.
        Return CType(MyBase.AddNew(), IApplicationLanguage)
    End Function

    ''' <summary>
    ''' Creates an object using an active schema. Note that the newly created object is NOT added to the collection, but is merely created.
    ''' </summary>
    ''' <returns>The newly created object is returned as an IApplicationLanguage interface. The method returns nothing if the object could not be created.</returns>
    ''' <remarks></remarks>
    Public Overloads Function CreateNew() As IApplicationLanguage
        ' Unlike AddNew, the object is created but not placed in the collection; BaseCreateNew may
        ' return Nothing.
        Dim obj As IBusinessObject = BaseCreateNew()
        ' Only a non-null object is marked as new, and a null result passes through the cast as
        ' Nothing.
        If obj IsNot Nothing Then obj.IsNewObjectFlag = True
        Return CType(obj, IApplicationLanguage)
    End Function

    ''' <summary>
    ''' Typed wrapper so callers can remove an IApplicationLanguage without casting to the base item
    ''' type.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As IApplicationLanguage)
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Public Friend Methods"

    ''' <summary>
    ''' Initializes the object's schema collection.
    ''' </summary>
    ''' <remarks>This sub is called only once, when the first object of this type is created and the SchemaCollection is found to be uninitialized.</remarks>
    Protected Overrides Sub InitializeSchema()
        Dim activeFlagInfo As BooleanValuePropertyInfo
        Dim addedOnInfo As DateValuePropertyInfo
        Dim captionTranslationsInfo As ListPropertyInfo
        Dim changedByInfo As StringValuePropertyInfo
        Dim changedOnInfo As DateValuePropertyInfo
        Dim concurrencyIdInfo As LongValuePropertyInfo
        Dim addedByInfo As StringValuePropertyInfo
        Dim languageInfo As StringValuePropertyInfo
        Dim messageTextListInfo As ListPropertyInfo

        Dim languageNameInfo As StringValuePropertyInfo
        ' One item schema is built here and registered with Schemas at the end; each property info
        ' below describes one column or one child list.
        Dim itemSchema As ISchema = New Schema()

        ' The schema is named by the list interface's full name, which relies on InitializeClass
        ' having set _ListInterface.
        itemSchema.Name = _ListInterface.FullName
        itemSchema.ItemCaption = "Application Language"
        itemSchema.TableName = "APP_LANGUAGE"
        Dim quickHelpListInfo As ListPropertyInfo
        Dim securityUsersInfo As ListPropertyInfo
		' Declares the source as a plain table, matching the TableName set just above.
		itemSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        
        'create the Language property
            languageInfo = New StringValuePropertyInfo
            With languageInfo
                .Name = "Language"
				.ColumnName = "LANGUAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Language"
                .Description = "This value property displays the language."
                .IsValueType = True
                ' Language is required, read-only once the record exists, and has key position 1;
                ' it is the only property here with a key position, so it alone identifies a row
                ' and cannot be changed on update.
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Language codes are limited to six characters, and Capitalization none leaves the
                ' entered case unchanged.
                .MaxLength = 6
                .Capitalization = CapitalizationRuleEnum.none
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "LANGUAGE_CODE"
            End With
            itemSchema.Add(languageInfo)

        
        'create the LanguageName property
            languageNameInfo = New StringValuePropertyInfo
            With languageNameInfo
                .Name = "LanguageName"
				.ColumnName = "LANGUAGE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Language"
                .Description = "This value property displays the language name."
                .IsValueType = True
                .IsRequired = True
                ' Language names may be up to 30 characters and are required alongside the code.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "varchar"
				' LanguageName is the only property in this schema marked as available for
				' advanced search.
				.IsAvailableforAdvancedSearch = True
			End With
            itemSchema.Add(languageNameInfo)

        
        'create the ActiveFlag property
            activeFlagInfo = New BooleanValuePropertyInfo
            With activeFlagInfo
                .Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
				' New records start as active unless the caller changes the flag.
				.DefaultValue = True
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "YES_NO"
            End With
            itemSchema.Add(activeFlagInfo)
        
        'create the AddedBy property
            addedByInfo = New StringValuePropertyInfo
            With addedByInfo
                .Name = "AddedBy"
				' The audit properties map to columns with different names: AddedBy to ADDOPER,
				' AddedOn to ADDDATE, ChangedBy to MODOPER and ChangedOn to MODDATE.
				.ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required while ChangedBy is not, since a record that was never
                ' modified has no modifier.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.none
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            itemSchema.Add(addedByInfo)
        
        'create the AddedOn property
            addedOnInfo = New DateValuePropertyInfo
            With addedOnInfo
                .Name = "AddedOn"
				.ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
            itemSchema.Add(addedOnInfo)
        
        'create the ChangedBy property
            changedByInfo = New StringValuePropertyInfo
            With changedByInfo
                .Name = "ChangedBy"
				.ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.none
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "USER_ID"
            End With
            itemSchema.Add(changedByInfo)
        
        'create the ChangedOn property
            changedOnInfo = New DateValuePropertyInfo
            With changedOnInfo
                .Name = "ChangedOn"
				.ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
            itemSchema.Add(changedOnInfo)
        
        'create the ConcurrencyId property
            concurrencyIdInfo = New LongValuePropertyInfo
            With concurrencyIdInfo
                .Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The concurrency value is bounded to the range 0 through 999999999999, which fits
                ' well within a Long.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadWrite
                .TypeRef = "CONCURRENCY_ID"
            End With
            itemSchema.Add(concurrencyIdInfo)
        
        'create the CaptionTranslations list property
            captionTranslationsInfo = New ListPropertyInfo()
            ' Each of the four list properties that follow is a child collection, not a column, so
            ' it has no ColumnName and IsValueType is False.
            With captionTranslationsInfo
                .Name = "CaptionTranslations"
                .Type = GetType(IApplicationCaptionTranslations)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Caption Translations"
                .Description = "This list property displays the caption translations."
                .IsValueType = False

                ' The target interface decides which collection type is created for
                ' CaptionTranslations when the list is loaded.
                .Relationship.TargetCollectionInterface = GetType(IApplicationCaptionTranslations)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The pair links this language's Language value to the Language field of the child
                ' collection, so only child rows with the same language code belong to this item.
                .Relationship.Add(New RelationshipPair("Language", "Language", True, ValuePropogationFlags.UseTargetFilter))
                ' Marks the caption translations as children owned by the language record rather
                ' than a loose lookup.
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            itemSchema.Add(captionTranslationsInfo)
        
        'create the MessageTextList list property
            messageTextListInfo = New ListPropertyInfo()
            With messageTextListInfo
                .Name = "MessageTextList"
                ' MessageTextList uses the same Language-to-Language parent-child link as
                ' CaptionTranslations, only targeting the message text collection.
                .Type = GetType(IApplicationMessageTextList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Message Text List"
                .Description = "This list property displays the message text list."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IApplicationMessageTextList)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Language", "Language", True, ValuePropogationFlags.UseTargetFilter))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            itemSchema.Add(messageTextListInfo)
        
        'create the QuickHelpList list property
            quickHelpListInfo = New ListPropertyInfo()
            With quickHelpListInfo
                .Name = "QuickHelpList"
                ' QuickHelpList repeats the same Language link pattern for quick help entries.
                .Type = GetType(IApplicationQuickHelpList)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Quick Help List"
                .Description = "This list property displays the quick help list."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IApplicationQuickHelpList)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Language", "Language", True, ValuePropogationFlags.UseTargetFilter))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            itemSchema.Add(quickHelpListInfo)
        
        'create the SecurityUsers list property
            securityUsersInfo = New ListPropertyInfo()
            With securityUsersInfo
                .Name = "SecurityUsers"
                ' SecurityUsers comes from the SecurityInfo namespace, which is why that namespace
                ' is imported; it too is linked by Language, so it lists users tied to this
                ' language code.
                .Type = GetType(ISecurityUsers)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = "Security Users"
                .Description = "This list property displays the security users."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(ISecurityUsers)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("Language", "Language", True, ValuePropogationFlags.UseTargetFilter))
                .Relationship.RelationshipType = RelationshipTypeEnum.ParentChildRelationship
                .AccessModifier = AccessModifiers.ReadWrite
            End With
            itemSchema.Add(securityUsersInfo)

        ' Registers the finished schema so items of this collection can be mapped to their table
        ' and child lists.
        Schemas.Add(itemSchema)
    End Sub

#End Region

#Region "Public Shared"

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Descriptors are resolved against the concrete item type, not the collection type.
        Dim type As Type = App.GetAPITypeForInterface(GetType(IApplicationLanguage))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found as well.
        Dim methodInfo As System.Reflection.MethodInfo = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If methodInfo Is Nothing Then
            ' Without such a method, the item type's full set of properties is returned in default
            ' order, unfiltered.
            Return TypeDescriptor.GetProperties(type)
        Else
            ' Static, so it is invoked with no instance and no arguments; the item type's method
            ' then chooses which properties to expose and their order.
            Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
#End Region

End Namespace
