Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.Core

Namespace MetaDataInfo

    ''' <summary>
    ''' Typed collection of MetadataLinktableKey items, one per key column of a link table, stored
    ''' in META_LINKTABLE_KEY.
    ''' </summary>
    <Serializable(), Description("A collection of MetadataLinktableKey objects."), ListBindable(True), Bindable(True)> _
    Public Class MetadataLinktableKeys
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys

#Region " Implementation "

#Region " Construction "

        Public Sub New()

        End Sub

        ' Use this constructor to create collection for a local org unit that is NOT the current assigned org unit.
        ' Such a collection would not be able to participate in the current database transaction and cannot be
        ' saved unless BeginSave is called explicitly to start a transaction specifically for this collection.
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ' Use this constructor to create either:
        '  a) a top level collection that is registered with another object
        '  b) a contained collection for an object but not registered with the object
        '  c) a top level collection that is NOT registered with another object
        ' Note: 
        '  If you don't pass a ParentObject, then the collection will not be registered with an object. It will 
        '  participate in the current database transaction if there is one.  This can be used as a top level
        '  collection but you must remember to Dispose() it to unregister with the system (see Dispose for details).
        '  If you pass a ParentObject and Name, then if ParentObject is provided, then it will try to find the 
        '  collection name as one of its child collections and return a reference for it. If the collection doesn't
        '  exist but ParentObject isn't nothing then it will attach this name to the object and register it. If you
        '  pass in both name and object and the collection of that name already exists on the object then it checks
        '  to see if it was registered with the object. If it was, then you get back a reference to the registered
        '  collection. If you get back a collection the collection is NOT attached to the object. That is up to you
        '  to perform yourself. A top level collection should be set using the AttachTopLevelCollection method and
        '  the AttachChildCollection method should be called to attach a child collection it. 

        ''' <summary>
        ''' Create a new collection of the given name. If ParentObject is specified then the search for the collection
        ''' is started with the parent and its children before giving a new object to the caller. If ParentObject is
        ''' provided, then to register this collection with the parent object call either AddTopLevelCollection
        ''' if a top level collections or call ParentObject.RegisterChild if a child collection.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

#Region " Overrides "

        ''' <summary>
        ''' Deserialization constructor; it forwards to the base class as the item class does.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the collection's name, namespace, and list and item types. InitializeSchema reads
        ''' _ListInterface.FullName, so it depends on _ListInterface being set here first.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Only an empty name is replaced, so a name given through the Name and ParentObject
            ' constructor is kept. Name must not be Nothing, or Length throws.
            If Name.Length = 0 Then Name = "MetadataLinktableKeys"
            CALNENIXNamespace = Enumerations.NamespaceEnum.MetaDataInfo

            _ListInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys)
            ' The concrete types come from App's mapping of each interface, so at run time they
            ' may be classes other than the ones in this file.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#End Region

        Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey _
            Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.Item
            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of throwing. With 3
                ' items, both -1 and 3 give Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then _
                        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal Subsystem As String, _
                                    ByVal TableName As String, _
                                    ByVal KeyColumnName As String) Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.Fill
            ' Reset runs first so conditions from an earlier call do not combine with these three.
            Filter.Reset()
            ' Subsystem, TableName and KeyColumnName are key positions 1, 2 and 3 in the schema,
            ' so this filters on the whole key.
            Filter.Add("Subsystem", Subsystem)
            Filter.Add("TableName", TableName)
            Filter.Add("KeyColumnName", KeyColumnName)
            Fill()
        End Sub ' Fill

        Public Function Add(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey) As Integer _
            Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.Add
            ' The base Add takes IBusinessObject, so the item is cast up. An object that is not an
            ' IBusinessObject throws InvalidCastException here.
            Call MyBase.Add(CType(Item, IBusinessObject))
            ' The index reported is the last position: adding to an empty collection returns 0,
            ' and adding to one of 4 returns 4.
            Return Count - 1
        End Function ' Add

        Public Overloads Function AddNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey _
            Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)
        End Function ' AddNew

        Public Function CreateNew() As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey _
            Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and then sets the new-object flag
            ' itself, so the item is marked as a new record rather than one loaded from a row.
            Dim Item As IBusinessObject = BaseCreateNew()
            Item.IsNewObjectFlag = True
            Return CType(Item, CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)
        End Function ' CreateNew

        Public Sub Remove(ByVal Item As CALNENIX.API.MetaDataInfo.IMetadataLinktableKey) _
            Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKeys.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub ' Remove

        ''' <summary>
        ''' Builds the single table schema for META_LINKTABLE_KEY. Each property Name must match the
        ''' string the item class passes to Getter and Setter, and the name in its
        ''' PropertyDescriptors list. Otherwise the item's property and this column definition no
        ''' longer refer to the same field.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New CALNENIX.API.Core.Schema()
            ' The schema is named after the list interface's full name, not after the table.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Metadata Linktable Key"
            Schema.TableName = "META_LINKTABLE_KEY"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim SubsystemInfo As New StringValuePropertyInfo
            With SubsystemInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem name."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition sets the order of the composite key: Subsystem, then TableName, then
                ' KeyColumnName, the same order Fill uses.
                .KeyPosition = 1
                ' Subsystem holds at most 4 characters, while table and column names allow 30.
                .MaxLength = 4
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(SubsystemInfo)

            Dim TableNameInfo As New StringValuePropertyInfo
            With TableNameInfo
                .Name = "TableName"
                .ColumnName = "TABLE_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Table Name"
                .Description = "This value property displays the name of the table."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 30
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(TableNameInfo)

            Dim KeyColumnNameInfo As New StringValuePropertyInfo
            With KeyColumnNameInfo
                .Name = "KeyColumnName"
                .ColumnName = "KEY_COLUMN_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Key Column Name"
                .Description = "This value property displays the name of the Key column."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 30
                .AccessModifier = Enumerations.AccessModifiers.Null
                ' KeyColumnName reuses the TABLE_VIEW_NAME type reference and the 30-character
                ' limit of TableName.
                .TypeRef = "TABLE_VIEW_NAME"
            End With
            Schema.Add(KeyColumnNameInfo)

            Dim KeyColumnOrderInfo As New IntegerValuePropertyInfo
            With KeyColumnOrderInfo
                ' KeyColumnOrder has no KeyPosition and is not marked required, so it is not part
                ' of the key.
                .Name = "KeyColumnOrder"
                .ColumnName = "KEY_COLUMN_ORDER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Key Column Order"
                .Description = "This value property displays the order of the items in the Key column."
                .IsValueType = True
                ' The allowed range is -99 to 99, so the schema accepts negative orders.
                .MinValue = -99
                .MaxValue = 99
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "PRIORITY_SEQUENCE"
            End With
            Schema.Add(KeyColumnOrderInfo)

            Dim AddedByInfo As New StringValuePropertyInfo
            With AddedByInfo
                .Name = "AddedBy"
                ' Audit fields map to differently named columns: AddedBy to ADDOPER, AddedOn to
                ' ADDDATE, ChangedBy to MODOPER, ChangedOn to MODDATE.
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is marked required while ChangedBy is not, even though the item class
                ' exposes both as read-only.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "USER_ID"
            End With
            Schema.Add(AddedByInfo)

            Dim AddedOnInfo As New DateValuePropertyInfo
            With AddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "datetime"
            End With
            Schema.Add(AddedOnInfo)

            Dim ChangedByInfo As New StringValuePropertyInfo
            With ChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.None
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "USER_ID"
            End With
            Schema.Add(ChangedByInfo)

            Dim ChangedOnInfo As New DateValuePropertyInfo
            With ChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "datetime"
            End With
            Schema.Add(ChangedOnInfo)

            Dim ConcurrencyIdInfo As New LongValuePropertyInfo
            With ConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId ranges from 0 to 999999999999, twelve digits, well inside the
                ' range of Long.
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.Null
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(ConcurrencyIdInfo)

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(Schema)

        End Sub ' InitializeSchema


        ''' <summary>
        ''' Asks the concrete item type for its own sorted, bindable descriptors, so the collection
        ''' and the item report properties the same way.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim apiType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktableKey))
            ' FlattenHierarchy also finds a public shared PropertyDescriptors declared on a base
            ' class of the mapped type. If the type had more than one such method, GetMethod would
            ' throw AmbiguousMatchException.
            Dim method As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)

            If method Is Nothing Then
                ' Without that method, every property of the type comes back, neither filtered to
                ' Bindable(True) nor put in the listed order.
                Return TypeDescriptor.GetProperties(apiType)
            Else
                ' The method is invoked with no instance and no arguments. One that takes
                ' parameters would throw TargetParameterCountException.
                Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

    End Class ' MetadataLinktableKeys

    ''' <summary>
    ''' One key column of a link table, identified by Subsystem, TableName and KeyColumnName; its
    ''' collection is MetadataLinktableKeys.
    ''' </summary>
    <Serializable(), Description("Metadata Linktable Key")> _
    Public Class MetadataLinktableKey
        Inherits BusinessObject
        Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey

#Region " Implementation "

#Region " Construction "

        Public Sub New()

        End Sub

        ' Use this constructor if creating a stand-alone object (not in a collection)
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ' Used internally only();
        ' Also used to create a non-original object (one that holds the values of an original object)
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ' Use this constructor for a new object that has not been assigned a container yet and will be added to a 
        ' collection at a later point in time. If you add a new object to a collection using this constructor and
        ' you still need to populate it then you should call the BeginEdit on the object and the EndEdit when you
        ' are done.  If a collection can't hold an object because of security or for any other reason then the argument
        ' can also be Nothing;  In this case however, you can not edit the object.  Eventually when this object is 
        ' assigned to a collection you will need to do this manually by calling cCollectionName.Add(ObjectName) and
        ' you will still need to BeginEdit and EndEdit if you want to persist the values to the database.

#End Region

#Region " Overrides "

        ''' <summary>
        ''' This constructor is used by serialization
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the collection class directly, so moving or renaming
                ' MetadataLinktableKeys must update this line.
                Return GetType(MetadataLinktableKeys)
            End Get
        End Property

#End Region

#End Region

        ''' <summary>
        ''' This value property displays the subsystem name.
        ''' </summary>
        Public Overridable Property Subsystem As String Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.Subsystem
            Get
                Return CStr(Getter("Subsystem"))
            End Get
            Set(ByVal Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name of the table.
        ''' </summary>
        Public Overridable Property TableName As String Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.TableName
            Get
                Return CStr(Getter("TableName"))
            End Get
            Set(ByVal Value As String)
                Setter("TableName", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name of the Key column.
        ''' </summary>
        Public Overridable Property KeyColumnName As String Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.KeyColumnName
            Get
                Return CStr(Getter("KeyColumnName"))
            End Get
            Set(ByVal Value As String)
                Setter("KeyColumnName", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the order of the items in the Key column.
        ''' </summary>
        Public Overridable Property KeyColumnOrder As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.KeyColumnOrder
            Get
                ' CInt turns Nothing into 0, which lies inside the schema's -99 to 99 range;
                ' DBNull makes it throw.
                Return CInt(Getter("KeyColumnOrder"))
            End Get
            Set(ByVal Value As Integer)
                Setter("KeyColumnOrder", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name of the person who created the record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the date the record was created.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the name of the person who last modified the record.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the date the record was last modified.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the concurrency ID.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MetaDataInfo.IMetadataLinktableKey.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The sort list follows the schema's field order. A new bindable property not named
            ' here sorts after these, alphabetically.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktableKey)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"Subsystem", "TableName", "KeyColumnName", "KeyColumnOrder", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})
        End Function

    End Class ' MetadataLinktableKey

End Namespace ' CALNENIX.API.Generated.MetaDataInfo
