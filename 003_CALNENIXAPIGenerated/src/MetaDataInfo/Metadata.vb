' Defines two business-object types for metadata: a saved-query record and a collection of
' metadata table records. Every saved-query property reads through the base class's Getter, and
' each writable one also writes through its Setter, with a string key equal to the property's own
' name. The collection resolves its list and item types from interfaces through App in
' InitializeClass. InitializeSchema builds a single schema that maps properties to META_TABLE
' columns and adds two link properties and two child lists. Both child lists are joined on
' TableName and SubmittedFlag, the same two keys that Fill puts into the filter before loading.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations
Imports System.Reflection

#Disable Warning

Namespace MetaDataInfo

    ''' <summary>
    ''' Saved-query business object; it holds no fields of its own, and all property values pass
    ''' through the base class's Getter and Setter by name.
    ''' </summary>
    <Serializable()>
    <Description("Metadata Saved Query")>
    Public Class MetadataSavedQuery
        Inherits BusinessObject
        Implements IMetadataSavedQuery


        ''' <summary>
        ''' The constructors only forward to the matching BusinessObject constructor; the
        ''' single-container overload passes Nothing as the row.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Serialization constructor, needed alongside the Serializable attribute so the object can
        ''' be rebuilt from SerializationInfo.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Reports the collection type that holds these objects, MetadataSavedQuerys, rather than
        ''' the item type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CALNENIX.API.Generated.MetaDataInfo.MetadataSavedQuerys)
            End Get
        End Property

        ''' <summary>
        ''' Each property passes a key string identical to its own name; renaming a property without
        ''' changing its key string would make it read and write a different value.
        ''' </summary>
        Public Overloads Overridable Property QueryName() As String Implements IMetadataSavedQuery.QueryName
            Get
                Return CType(Getter("QueryName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("QueryName", Value)
            End Set
        End Property

        Public Overloads Overridable Property ViewName() As String Implements IMetadataSavedQuery.ViewName
            Get
                Return CType(Getter("ViewName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ViewName", Value)
            End Set
        End Property

        Public Overloads Overridable Property Description() As String Implements IMetadataSavedQuery.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overloads Overridable Property GeneratedSql() As String Implements IMetadataSavedQuery.GeneratedSql
            Get
                Return CType(Getter("GeneratedSql"), String)
            End Get
            Set(ByVal Value As String)
                Setter("GeneratedSql", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no
        ''' setter here, so this class exposes them read-only.
        ''' </summary>
        Public Overloads Overridable ReadOnly Property AddedBy() As String Implements IMetadataSavedQuery.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property AddedOn() As Date Implements IMetadataSavedQuery.AddedOn
            Get
                ' If Getter returns Nothing, CType to Date yields the default Date value rather
                ' than throwing; the Long in ConcurrencyId likewise becomes 0.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ChangedBy() As String Implements IMetadataSavedQuery.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ChangedOn() As Date Implements IMetadataSavedQuery.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overloads Overridable ReadOnly Property ConcurrencyId() As Long Implements IMetadataSavedQuery.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Details is read-only and is not among the names sorted in PropertyDescriptors.
        ''' </summary>
        Public Overloads Overridable ReadOnly Property Details() As IMetadataSavedQueryDetails Implements IMetadataSavedQuery.Details
            Get
                ' DirectCast passes Nothing through unchanged but throws InvalidCastException if
                ' the returned object does not implement IMetadataSavedQueryDetails.
                Return DirectCast(Getter("Details"), IMetadataSavedQueryDetails)
            End Get
        End Property

        Public Overloads Overridable Property QueryCategoryCode() As String Implements IMetadataSavedQuery.QueryCategoryCode
            Get
                Return CType(Getter("QueryCategoryCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("QueryCategoryCode", Value)
            End Set
        End Property

        Public Overloads Overridable Property BOQueryName() As String Implements IMetadataSavedQuery.BOQueryName
            Get
                Return CType(Getter("BOQueryName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("BOQueryName", Value)
            End Set
        End Property

        Public Overloads Overridable Property BOParentFolder() As String Implements IMetadataSavedQuery.BOParentFolder
            Get
                Return CType(Getter("BOParentFolder"), String)
            End Get
            Set(ByVal Value As String)
                Setter("BOParentFolder", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the bindable properties of whatever API type App maps to IMetadataSavedQuery,
        ''' put in a fixed display order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' VB array bounds are inclusive, so NameList(11) holds the twelve names at indices 0
            ' through 11.
            Dim NameList(11) As String
            Dim AttrList(0) As Attribute
            NameList(0) = "QueryName"
            NameList(1) = "ViewName"
            NameList(2) = "Description"
            NameList(3) = "GeneratedSql"
            NameList(4) = "AddedBy"
            NameList(5) = "AddedOn"
            NameList(6) = "ChangedBy"
            NameList(7) = "ChangedOn"
            NameList(8) = "ConcurrencyId"
            NameList(9) = "QueryCategoryCode"
            NameList(10) = "BOQueryName"
            NameList(11) = "BOParentFolder"
            ' The single attribute acts as the filter, so only properties marked Bindable(True)
            ' are returned.
            AttrList(0) = New BindableAttribute(True)
            ' The result is assigned to the function name twice; the sorted collection from the
            ' second assignment is what the caller receives.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataSavedQuery)), AttrList)
            PropertyDescriptors = PropertyDescriptors.Sort(NameList)

        End Function

    End Class

    ''' <summary>
    ''' Collection of metadata table records; its schema below defines the item properties, key
    ''' columns and child lists.
    ''' </summary>
    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of MetadataTable objects.")>
    Public Class MetadataTables
        Inherits BusinessObjectCollection
        Implements IMetadataTables

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organisation and organisation unit identifiers straight to the base
        ''' collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection's identity and its list and item types; the schema built in
        ''' InitializeSchema reads _ListInterface for its name.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A Name that is already non-empty is kept; only an empty one falls back to
            ' "MetadataTables".
            If Name.Length = 0 Then Name = "MetadataTables"
            CALNENIXNamespace = NamespaceEnum.MetaDataInfo

            _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataTables)
            ' The concrete list and item types come from App's interface mapping rather than from
            ' class names written here, so the item class created is whatever App maps to
            ' IMetadataTable.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataTable)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing; with three items, indexes 3 and
        ''' -1 both give Nothing. And evaluates both comparisons, which is harmless here because
        ''' neither can fail.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataTable Implements CALNENIX.API.MetaDataInfo.IMetadataTables.Item
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataTable)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the one table identified by the schema's two key properties, TableName (key
        ''' position 1) and SubmittedFlag (key position 2).
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal TableName As String, ByVal SubmittedFlag As Boolean) Implements CALNENIX.API.MetaDataInfo.IMetadataTables.Fill
            ' The filter is reset first, so criteria from an earlier call are not combined with
            ' these two entries.
            Filter.Reset()
            Filter.Add("TableName", TableName)
            ' CType of a Boolean to String gives "True" or "False", so the filter value is that
            ' text rather than a number.
            Filter.Add("SubmittedFlag", CType(SubmittedFlag, String))
            Fill()
        End Sub


        ''' <summary>
        ''' After the base Add, Count - 1 is returned as the index of the last position in the
        ''' collection.
        ''' </summary>
        Public Overloads Function Add(Item As CALNENIX.API.MetaDataInfo.IMetadataTable) As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataTables.Add
            Call MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataTable Implements CALNENIX.API.MetaDataInfo.IMetadataTables.AddNew
            Return CType(MyBase.AddNew, CALNENIX.API.MetaDataInfo.IMetadataTable)
        End Function

        ''' <summary>
        ''' Differs from AddNew in that it goes through BaseCreateNew and then sets IsNewObjectFlag
        ''' to True on the created item before returning it typed as IMetadataTable.
        ''' </summary>
        Public Function CreateNew() As IMetadataTable Implements IMetadataTables.CreateNew
            Dim Item As IBusinessObject
            Item = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True
            CreateNew = CType(Item, IMetadataTable)
        End Function

        Public Overloads Sub Remove(Item As CALNENIX.API.MetaDataInfo.IMetadataTable) Implements CALNENIX.API.MetaDataInfo.IMetadataTables.Remove
            Call MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one Schema for the META_TABLE table, named after the list interface's full name.
        ''' Each property info maps a property name to a column, and the schema is registered with
        ''' Schemas only after every property has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim pi As ISchema
            Dim p As StringValuePropertyInfo
            Dim i As LongValuePropertyInfo
            Dim d As DateValuePropertyInfo
            Dim l As ListPropertyInfo
            Dim bo As BooleanValuePropertyInfo
            Dim co As CodePropertyInfo


            pi = New Schema
            pi.Name = _ListInterface.FullName
            pi.ItemCaption = "Metadata Table"
            pi.TableName = "META_TABLE"
            pi.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' TableName is required, is the first key part, is capped at 30 characters and is
            ' forced to upper case.
            p = New StringValuePropertyInfo
            With p
                .Name = "TableName"
                .ColumnName = "TABLE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Table Name"
                .Description = "This value property displays the name of the table."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 30
                .Capitalization = CapitalizationRuleEnum.ForceUpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            pi.Add(p)


            p = New StringValuePropertyInfo
            With p
                .Name = "TableDescription"
                .ColumnName = "TABLE_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "This value property displays a description of the table."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            pi.Add(p)

            ' SystemFlag and SubmittedFlag use AccessModifiers.None, while every other property in
            ' this schema is set to Read.
            bo = New BooleanValuePropertyInfo
            With bo
                .Name = "SystemFlag"
                .ColumnName = "SYSTEM_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "System Level"
                .Description = "This value property allows for the setting of the System Level flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.None
                .TypeRef = "YES_NO"
            End With
            pi.Add(bo)

            bo = New BooleanValuePropertyInfo
            With bo
                .Name = "OneToManyFlag"
                .ColumnName = "ONE_TO_MANY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "One to Many"
                .Description = "This value property allows for the setting of the One To Many flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            pi.Add(bo)

            p = New StringValuePropertyInfo
            With p
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ForceUpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            pi.Add(p)

            d = New DateValuePropertyInfo
            With d
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            pi.Add(d)

            p = New StringValuePropertyInfo
            With p
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ForceUpperCase
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            pi.Add(p)

            d = New DateValuePropertyInfo
            With d
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            pi.Add(d)

            ' The bounds 0 to 999999999999 (twelve digits) fit in a Long, which matches the
            ' declared type.
            i = New LongValuePropertyInfo
            With i
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            pi.Add(i)

            ' SubmittedFlag is the second key part, so the same TableName can exist once per flag
            ' value, for example once as submitted and once not.
            bo = New BooleanValuePropertyInfo
            With bo
                .Name = "SubmittedFlag"
                .ColumnName = "SUBMITTED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Submitted"
                .Description = "This value property allows for the setting of the Submitted flag."
                .IsValueType = True
                .KeyPosition = 2
                .DefaultValue = False
                .AccessModifier = AccessModifiers.None
                .TypeRef = "YES_NO"
            End With
            pi.Add(bo)

            ' Adding link properties to the table so they can be accessed in the schema
            co = New CodePropertyInfo
            ' Link properties use PropertyTypeEnum.LinkData, and their Type names the related
            ' business type: AppSubsystem here and DatabaseTables for the table link.
            With co
                .Name = "LinkSubsystem"
                .ColumnName = "LINK_SUBSYSTEM"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LinkData
                .Type = GetType(AppSubsystem)
                .Caption = "Linked Subsystem"
                .Description = "Linked Subsystem"
                .AccessModifier = AccessModifiers.Read
            End With
            pi.Add(co)

            co = New CodePropertyInfo
            With co
                .Name = "LinkTableName"
                .ColumnName = "LINK_TABLE_NAME"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.LinkData
                .Type = GetType(DatabaseTables)
                .Caption = "Linked Table Name"
                .Description = "Linked Table Name"
                .AccessModifier = AccessModifiers.Read
            End With
            pi.Add(co)

            ' Columns is joined to this table by copying TableName and SubmittedFlag to the
            ' same-named properties of each column, with InsertAllowed propagation on both pairs.
            l = New ListPropertyInfo
            With l
                .Name = "Columns"
                .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataColumns)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays all columns."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataColumns)
                .Relationship.MinOccurs = 0
                ' MinOccurs and MaxOccurs are both 0 for this list and for Forms.
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("TableName", "TableName", True, ValuePropogationFlags.InsertAllowed))
                .Relationship.Add(New RelationshipPair("SubmittedFlag", "SubmittedFlag", True, ValuePropogationFlags.InsertAllowed))
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
                .AccessModifier = AccessModifiers.Read
            End With
            pi.Add(l)

            ' Forms uses the same two join pairs as Columns; the only differences are the target
            ' collection and RelationshipTypeEnum.Child in place of OneToMany.
            l = New ListPropertyInfo
            With l
                .Name = "Forms"
                .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataForms)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the forms."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataForms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("TableName", "TableName", True, ValuePropogationFlags.InsertAllowed))
                .Relationship.Add(New RelationshipPair("SubmittedFlag", "SubmittedFlag", True, ValuePropogationFlags.InsertAllowed))
                .Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.Read
            End With
            pi.Add(l)


            Schemas.Add(pi)

        End Sub

        ''' <summary>
        ''' Lets callers get item property descriptors from the collection type. It uses the item
        ''' type's own static PropertyDescriptors when one exists and otherwise falls back to plain
        ''' TypeDescriptor.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim t As Type
            t = App.GetAPITypeForInterface(GetType(IMetadataTable))
            Dim m As MethodInfo
            ' FlattenHierarchy also finds a public static PropertyDescriptors declared on a base
            ' class of the item type.
            m = t.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' With no such method, all properties of the item type are returned, unfiltered
                ' and unsorted.
                Return TypeDescriptor.GetProperties(t)
            Else
                ' Invoked with no instance and no arguments because the method is static and
                ' parameterless; DirectCast throws if it returns any other type.
                Return DirectCast(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function
    End Class

End Namespace
#Enable Warning
