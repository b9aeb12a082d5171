' Defines a bindable, serializable collection of query-view metadata items on top of the
' framework's business-object collection base. InitializeClass names the collection and looks up
' the concrete list and item classes from their interfaces through [Global].App. InitializeSchema
' then builds one schema that maps each item property to a column of the META_QUERY_VIEW table and
' declares three composite child lists joined on ViewName. The typed accessors and mutators cast
' to and from the item interface and otherwise hand the work to the base. Fill(ViewName) narrows
' loading to one view through the shared Filter, and the shared PropertyDescriptors function lets
' binding controls find the item properties without an instance.
Imports System.Collections.Generic
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports Microsoft.VisualBasic.CompilerServices
Imports CALNENIX.API.Generated.MetaDataInfo

Namespace MetaDataInfo
    ''' <summary>
    ''' Bindable and ListBindable expose the collection to designer data binding, and Serializable
    ''' works together with the serialization constructor below.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("A collection of MetadataQueryView objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class MetadataQuerysView
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView

#Region "Constructors"
        ''' <summary>
        ''' Default constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Constructor for use with nested collections.
        ''' </summary>
        ''' <param name="OrgID">Organization ID.</param>
        ''' <param name="OrgUnitID">Organization Unit ID.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Organization and unit identifiers are handed to the base unchanged; this class keeps
            ' no copy of them.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Constructor for use with root collections.
        ''' </summary>
        ''' <param name="Name">Object's name.</param>
        ''' <param name="ParentObject">Parent collection passed in as Object to avoid circular reference errors during compilation.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            ' ParentObject is typed as the core IBusinessObject interface rather than a concrete
            ' parent class, and both arguments reach the base unchanged.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Needed for serialization.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' Delegates entirely to the base, so any state restored on deserialization comes from
            ' the base's own handling of info and context.
            MyBase.New(info, context)
        End Sub

#End Region

        Protected Overrides Sub InitializeClass()
            ' A default name is assigned only when none has been set yet, so a name that is
            ' already present is kept.
            If Name.Length = 0 Then
                Name = "MetadataQuerysView"
            End If
            CALNENIXNamespace = 17
            _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataQuerysView)
            ' The concrete list class is resolved from the interface at run time rather than
            ' referenced directly; _ListInterface must be assigned on the line above because it is
            ' the lookup key.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataQueryView)
            ' The element class is resolved the same way, and the item interface is also what
            ' Item, AddNew and CreateNew cast their results to.
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#Region "Methods"
        '''<summary>
        '''Default indexer for the MetadataQuerysView class.  Allows the developer
        '''to access a sub MetadataQueryView by index using the array accessor
        ''' "(i)" without doing an explicit cast.
        '''</summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataQueryView Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.Item
            Get
                ' Bounds check against Items.Count: with three items, indexes 0 to 2 return the
                ' element, while -1 or 3 fall through and return Nothing instead of raising an
                ' exception.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base element is narrowed to the view-item interface, and an element that
                    ' does not implement it would make CType throw InvalidCastException.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataQueryView)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal ViewName As String) Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.Fill
            ' Pass the view name into the Fill method as a filter.
            Filter.Reset()
            Filter.Add("ViewName", ViewName)
            ' Calls the inherited parameterless Fill. The Filter is not cleared afterwards, so it
            ' still holds the ViewName condition when this method returns.
            Me.Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryView) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.Add
            MyBase.Add(Item)
            ' Returns Count - 1, the index of the last element. For example, adding to a
            ' collection of two items gives Count 3 and a result of 2. This equals the new item's
            ' position only when the base appends at the end.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Creation is delegated to the base AddNew, and only the returned object is narrowed to
        ''' the item interface. Shadows hides the base member of the same name for callers that use
        ''' this class type.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryView Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.AddNew
            Return CType(MyBase.AddNew, CALNENIX.API.MetaDataInfo.IMetadataQueryView)
        End Function

        Public Shadows Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataQueryView Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.CreateNew
            Dim child As CALNENIX.API.Core.IBusinessObject
            ' Builds the child through BaseCreateNew rather than AddNew. Unlike AddNew, this path
            ' then sets IsNewObjectFlag on the result itself before casting it to the item
            ' interface.
            child = MyBase.BaseCreateNew()
            child.IsNewObjectFlag = True
            Return CType(child, CALNENIX.API.MetaDataInfo.IMetadataQueryView)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataQueryView) Implements CALNENIX.API.MetaDataInfo.IMetadataQuerysView.Remove
            ' The parameter type restricts callers to view items; removal itself is left to the
            ' base.
            MyBase.Remove(Item)
        End Sub


#End Region


        ''' <summary>
        ''' Builds the single schema for this collection's items. It adds one value property per
        ''' table column, then three list properties for child collections, and registers the
        ''' finished schema in Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim mySchema As CALNENIX.API.Core.ISchema
            mySchema = New CALNENIX.API.Core.Schema
            ' Reads _ListInterface, so InitializeClass must have run first; if it were still
            ' Nothing, FullName would raise NullReferenceException.
            mySchema.Name = _ListInterface.FullName

            mySchema.ItemCaption = "Metadata Query View"
            ' Items map to rows of this table, and each property below names its column through
            ' ColumnName.
            mySchema.TableName = "META_QUERY_VIEW"
            mySchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' VIEW_NAME 
            Dim myViewNameProperty As CALNENIX.API.Core.StringValuePropertyInfo
            myViewNameProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With myViewNameProperty
                .Name = "ViewName"
                .ColumnName = "VIEW_NAME"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "View Name"
                .Description = "This value property displays the name of the view."
                ' Every scalar property in this schema sets IsValueType True, while the three list
                ' properties at the end set it False.
                .IsValueType = True
                .IsRequired = True
                ' ViewName is the only property in this schema given a KeyPosition, which makes it
                ' the single key part. The three child relationships below join on this same
                ' property.
                .KeyPosition = 1
                ' View names are capped at 30 characters, the same limit that ViewCaption uses
                ' below.
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            mySchema.Add(myViewNameProperty)

            ' VIEW_CAPTION 
            Dim myViewCaptionProperty As CALNENIX.API.Core.StringValuePropertyInfo
            myViewCaptionProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With myViewCaptionProperty
                .Name = "ViewCaption"
                .ColumnName = "VIEW_CAPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "View Caption"
                .Description = "This value property displays a caption for the view."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COLUMN_CAPTION"
            End With
            mySchema.Add(myViewCaptionProperty)

            ' SYSTEM_FLAG
            Dim mySystemFlagProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
            mySystemFlagProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With mySystemFlagProperty
                .Name = "SystemFlag"
                .ColumnName = "SYSTEM_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "System Level"
                .Description = "This value property allows for the setting of the System Level flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            mySchema.Add(mySystemFlagProperty)

            ' DESCRIPTION 
            Dim myDescriptionProperty As CALNENIX.API.Core.StringValuePropertyInfo
            myDescriptionProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With myDescriptionProperty
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This value property displays a description of the view."
                .IsValueType = True
                ' Description allows up to 255 characters and, unlike the name and caption, is not
                ' marked required.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            mySchema.Add(myDescriptionProperty)

            ' QUERY_ERROR_LEVEL 
            Dim myQueryErrorLevelProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            myQueryErrorLevelProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With myQueryErrorLevelProperty
                .Name = "QueryErrorLevel"
                .ColumnName = "QUERY_ERROR_LEVEL"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Query Error Level"
                .Description = "This value property displays the query's error level."
                .IsValueType = True
                ' Error and warning levels for both queries and searches share the range -999999
                ' to 999999, six digits on either side of zero. All four of them reuse the
                ' CONTROL_SIZE_POSITION type reference.
                .MinValue = -999999
                .MaxValue = 999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONTROL_SIZE_POSITION"
            End With
            mySchema.Add(myQueryErrorLevelProperty)

            ' QUERY_WARNING_LEVEL 
            Dim myQueryWarningLevelProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            myQueryWarningLevelProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With myQueryWarningLevelProperty
                .Name = "QueryWarningLevel"
                .ColumnName = "QUERY_WARNING_LEVEL"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Query Warning Level"
                .Description = "This value property displays the query's warning level."
                .IsValueType = True
                .MinValue = -999999
                .MaxValue = 999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONTROL_SIZE_POSITION"
            End With
            mySchema.Add(myQueryWarningLevelProperty)

            ' SEARCH_ERROR_LEVEL 
            Dim mySearchErrorLevelProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            mySearchErrorLevelProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With mySearchErrorLevelProperty
                .Name = "SearchErrorLevel"
                .ColumnName = "SEARCH_ERROR_LEVEL"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Search Error Level"
                .Description = "This value property displays the search's error level."
                .IsValueType = True
                .MinValue = -999999
                .MaxValue = 999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONTROL_SIZE_POSITION"
            End With
            mySchema.Add(mySearchErrorLevelProperty)

            ' SEARCH_WARNING_LEVEL 
            Dim mySearchWarningLevelProperty As CALNENIX.API.Core.IntegerValuePropertyInfo
            mySearchWarningLevelProperty = New CALNENIX.API.Core.IntegerValuePropertyInfo
            With mySearchWarningLevelProperty
                .Name = "SearchWarningLevel"
                .ColumnName = "SEARCH_WARNING_LEVEL"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Search Warning Level"
                .Description = "This value property displays the search's warning level."
                .IsValueType = True
                .MinValue = -999999
                .MaxValue = 999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONTROL_SIZE_POSITION"
            End With
            mySchema.Add(mySearchWarningLevelProperty)

            ' AVAILABLE_FOR_QUERY_FLAG 
            Dim myAvailableForQueryFlagProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
            myAvailableForQueryFlagProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With myAvailableForQueryFlagProperty
                .Name = "AvailableForQueryFlag"
                .ColumnName = "AVAILABLE_FOR_QUERY_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Available for Query"
                .Description = "This value property allows for the setting of the Available For Query flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            mySchema.Add(myAvailableForQueryFlagProperty)

            ' ADDOPER 
            Dim myAddedByProperty As CALNENIX.API.Core.StringValuePropertyInfo
            myAddedByProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With myAddedByProperty
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required while ChangedBy below is not, although both are limited to
                ' 20 characters and declare uppercase capitalization with the USER_ID type
                ' reference.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            mySchema.Add(myAddedByProperty)

            ' ADDDATE 
            Dim myAddedOnProperty As CALNENIX.API.Core.DateValuePropertyInfo
            ' AddedOn and ChangedOn both use DateValuePropertyInfo over System.DateTime and
            ' declare no range or required flag.
            myAddedOnProperty = New CALNENIX.API.Core.DateValuePropertyInfo
            With myAddedOnProperty
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mySchema.Add(myAddedOnProperty)

            ' MODOPER 
            Dim myModifiedByProperty As CALNENIX.API.Core.StringValuePropertyInfo
            myModifiedByProperty = New CALNENIX.API.Core.StringValuePropertyInfo
            With myModifiedByProperty
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            mySchema.Add(myModifiedByProperty)

            ' MODDATE 
            Dim myModifiedOnProperty As CALNENIX.API.Core.DateValuePropertyInfo
            myModifiedOnProperty = New CALNENIX.API.Core.DateValuePropertyInfo
            With myModifiedOnProperty
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            mySchema.Add(myModifiedOnProperty)

            ' CONCURRENCY_ID
            Dim myConcurrencyIdProperty As CALNENIX.API.Core.LongValuePropertyInfo
            myConcurrencyIdProperty = New CALNENIX.API.Core.LongValuePropertyInfo
            With myConcurrencyIdProperty
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The maximum of 999999999999 (twelve digits) is far above the Int32 limit of
                ' 2147483647, which is why this property uses the Int64-based
                ' LongValuePropertyInfo. The range starts at 0, so negative identifiers fall
                ' outside it.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            mySchema.Add(myConcurrencyIdProperty)

            ' PUBLIC_FLAG
            Dim myPublicFlagProperty As CALNENIX.API.Core.BooleanValuePropertyInfo
            myPublicFlagProperty = New CALNENIX.API.Core.BooleanValuePropertyInfo
            With myPublicFlagProperty
                .Name = "PublicFlag"
                .ColumnName = "PUBLIC_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Public"
                .Description = "This value property allows for the setting of the Public flag."
                .IsValueType = True
                ' PublicFlag is the only property in this schema that declares a DefaultValue, and
                ' that default is True.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            mySchema.Add(myPublicFlagProperty)

            ' Relationship: Vothers -> Columns
            Dim myColumnsProperty As CALNENIX.API.Core.ListPropertyInfo
            ' Columns, SavedQuerys and Securities are built the same way: each is a composite list
            ' property whose Type and TargetCollectionInterface are the same child-collection
            ' interface.
            myColumnsProperty = New CALNENIX.API.Core.ListPropertyInfo
            With myColumnsProperty
                .Name = "Columns"
                .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays all the columns."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataQueryViewColumns)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The pair joins ViewName on this item to ViewName on each child, so children are
                ' matched to their view by the key declared above. The same pair, flag and
                ' occurrence bounds are repeated for the other two lists.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ViewName", "ViewName", True, CALNENIX.Enumerations.ValuePropogationFlags.AddInitiallyFromParentToChildWhenModified))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.Public
            End With
            mySchema.Add(myColumnsProperty)

            ' Relationship: Vothers -> Saved Querys
            Dim mySavedQuerysProperty As CALNENIX.API.Core.ListPropertyInfo
            mySavedQuerysProperty = New CALNENIX.API.Core.ListPropertyInfo
            With mySavedQuerysProperty
                .Name = "SavedQuerys"
                .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the saved querys."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataSavedQuerys)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ViewName", "ViewName", True, CALNENIX.Enumerations.ValuePropogationFlags.AddInitiallyFromParentToChildWhenModified))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.Public
            End With
            mySchema.Add(mySavedQuerysProperty)

            ' Relationship: Vothers -> Securities
            Dim mySecuritiesProperty As CALNENIX.API.Core.ListPropertyInfo
            mySecuritiesProperty = New CALNENIX.API.Core.ListPropertyInfo
            With mySecuritiesProperty
                .Name = "Securities"
                .Type = GetType(CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities)
                .PropertyType = PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the different securities assigned."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurities)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ViewName", "ViewName", True, CALNENIX.Enumerations.ValuePropogationFlags.AddInitiallyFromParentToChildWhenModified))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composite
                .AccessModifier = AccessModifiers.Public
            End With
            mySchema.Add(mySecuritiesProperty)

            ' The schema is registered only after every property has been added, so it is complete
            ' when it enters Schemas.
            Schemas.Add(mySchema)

        End Sub

        ''' <summary>
        ''' This returns a PropertyDecriptorCollection for the class/object. It uses reflection
        ''' to retrieve a shared/static metod on the class to create/return a new collection of
        ''' properties. This is how Windows. Web and Custom controls can dynamically bind to using 
        ''' the TypeDescriptionProvider's built in support.
        ''' </summary>
        ''' <returns>A PropertyDescriptorCollection instance/object</returns>
        ''' <remarks>Original method, instance level, defined in 'BusinessObject', defined as shared/static here.</remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim targetInterfaceType As System.Type
            ' The descriptors describe the item interface rather than this list, because bound
            ' controls display the properties of each element.
            targetInterfaceType = GetType(CALNENIX.API.MetaDataInfo.IMetadataQueryView)
            Dim props As System.Reflection.MethodInfo
            Dim classType As Type
            classType = [Global].App.GetAPITypeForInterface(targetInterfaceType)
            ' Looks for a public shared PropertyDescriptors method on the concrete item class,
            ' including one inherited from a base class through FlattenHierarchy. Instance methods
            ' are not matched because BindingFlags.Instance is absent.
            props = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If props Is Nothing Then
                ' When the item class has no such method, the standard TypeDescriptor reflection
                ' over the concrete class supplies the properties instead.
                Return System.ComponentModel.TypeDescriptor.GetProperties(classType)
            End If
            ' Invokes the static method with no target and no arguments and casts its result. A
            ' matching method that declared parameters would make Invoke throw
            ' TargetParameterCountException.
            Return CType(props.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

    End Class
End Namespace
