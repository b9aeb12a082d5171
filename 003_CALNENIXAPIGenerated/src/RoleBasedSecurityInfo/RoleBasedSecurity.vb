' Defines a collection class and an item class for rows of the RBS_OBJECT_PERMISSION table. Each
' row links a namespace, object, group and permission to active, allow and deny flags, audit
' stamps and a concurrency number. The collection's InitializeClass names the list and item
' interfaces and asks App for their concrete types. InitializeSchema then builds the single schema
' that maps every property to its column, with the four ids as a composite key. Items read and
' write their values through Getter and Setter by property name, so those names must match the
' schema entries exactly. Both classes expose a shared PropertyDescriptors for data binding, and
' the collection's version defers to the item type's.
Option Strict On
Option Explicit On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.RoleBasedSecurityInfo

Namespace RoleBasedSecurityInfo

#Region "RoleBasedSecurityObjectPermission"
    ''' <summary>
    ''' Typed collection over the base BusinessObjectCollection: each member narrows base results to
    ''' IRoleBasedSecurityObjectPermission and leaves storage and loading to the base class.
    ''' </summary>
    <Serializable(), ListBindable(True), Bindable(True), Description("A collection of Role Based Security Object Permission objects")>
    Public Class RoleBasedSecurityObjectPermissions
        Inherits BusinessObjectCollection
        Implements IRoleBasedSecurityObjectPermissions

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organisation and organisational-unit ids are passed unchanged to the base
        ''' constructor, which decides how they are used.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named collection owned by ParentObject. InitializeClass keeps a non-empty Name,
        ''' so a name given here survives initialisation.
        ''' </summary>
        Public Sub New(Name As String, ByRef ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialisation constructor for the Serializable attribute; all restoring work is done
        ''' by the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                       context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' The default name is applied only when Name is empty, so a caller-supplied name is never
        ''' overwritten. The concrete list and item types come from App.GetAPITypeForInterface, so a
        ''' different mapped class changes what this collection creates and returns.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then Me.Name = "RoleBasedSecurityObjectPermissions"
            Me.CALNENIXNamespace = NamespaceEnum.RoleBasedSecurityInfo
            _listInterface = GetType(IRoleBasedSecurityObjectPermissions)
            _listType = App.GetAPITypeForInterface(_listInterface)
            _itemInterface = GetType(IRoleBasedSecurityObjectPermission)
            _itemType = App.GetAPITypeForInterface(_itemInterface)
        End Sub
#Region "Item - A strongly typed Element"
        ''' <summary>
        ''' Returns Nothing for an out-of-range index instead of throwing. For example, with three
        ''' items, indexes 0 to 2 return items while -1 or 3 return Nothing. Because And does not
        ''' short-circuit, both bounds are always evaluated.
        ''' </summary>
        Default Public ReadOnly Property Item(nIndex As Integer) As IRoleBasedSecurityObjectPermission Implements IRoleBasedSecurityObjectPermissions.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IRoleBasedSecurityObjectPermission)
                End If
                Return Nothing
            End Get
        End Property
#End Region
#Region "Fill"
        ''' <summary>
        ''' Loads rows matching all four key ids. Resetting Filter first stops criteria from an
        ''' earlier Fill call from being combined with these four. The parameterless Fill then runs
        ''' with the filter just built.
        ''' </summary>
        Public Overridable Overloads Sub Fill(NamespaceId As String, ObjectId As String, GroupId As String, PermissionId As String)
            Filter.Reset()
            Filter.Add("NamespaceId", NamespaceId)
            Filter.Add("ObjectId", ObjectId)
            Filter.Add("GroupId", GroupId)
            Filter.Add("PermissionId", PermissionId)
            Me.Fill()
        End Sub
#End Region

#Region "Add"
        ''' <summary>
        ''' The returned index is Count - 1 read after the base Add. It points at the new item only
        ''' when the base appends at the end; for example, a count of 2 becomes 3 and 2 is returned.
        ''' </summary>
        Public Function Add(Item As IRoleBasedSecurityObjectPermission) As Integer Implements IRoleBasedSecurityObjectPermissions.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows the base AddNew only to cast its result to the item interface. The item is
        ''' created and added by the base.
        ''' </summary>
        Public Shadows Function AddNew() As IRoleBasedSecurityObjectPermission Implements IRoleBasedSecurityObjectPermissions.AddNew
            Return CType(MyBase.AddNew, IRoleBasedSecurityObjectPermission)
        End Function

        ''' <summary>
        ''' Assigning to CreateNew sets the return value, and the next line then changes that same
        ''' object. The object comes from BaseCreateNew and is marked as new through IsNewObjectFlag
        ''' before it is returned. Nothing in this method adds it to the collection.
        ''' </summary>
        Public Function CreateNew() As IRoleBasedSecurityObjectPermission Implements IRoleBasedSecurityObjectPermissions.CreateNew
            CreateNew = CType(MyBase.BaseCreateNew, IRoleBasedSecurityObjectPermission)
            CreateNew.IsNewObjectFlag = True
        End Function
#End Region

#Region "Remove"
        Public Shadows Sub Remove(Item As IRoleBasedSecurityObjectPermission) Implements IRoleBasedSecurityObjectPermissions.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema and Properties"
        ''' <summary>
        ''' Runs the schema build once per collection setup and registers a single schema, named
        ''' after the list interface's full name. tsi, tdi and tni are reused for properties that
        ''' need no named variable.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim tsi As StringValuePropertyInfo
            Dim tdi As DateValuePropertyInfo
            Dim tni As DecimalValuePropertyInfo
            Dim objectSchema As ISchema = New Schema()
            objectSchema.Name = Me._listInterface.FullName
            objectSchema.ItemCaption = "Role Based Security Object Permission"
            objectSchema.TableName = "RBS_OBJECT_PERMISSION"
            objectSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Define Schema Elements

            'NamespaceId property information object (Value Property)
            Dim namespaceIdProperty As StringValuePropertyInfo
            ' KeyPositions 1 to 4 on NamespaceId, ObjectId, GroupId and PermissionId form the
            ' composite key, in the same order as the parameters of Fill. All four are held as
            ' strings of at most 4 characters.
            namespaceIdProperty = New StringValuePropertyInfo()
            With namespaceIdProperty
                .Name = "NamespaceId"
                .ColumnName = "NAMESPACE_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Namespace Id"
                .Description = "This value property displays the namespace ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MaxLength = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            objectSchema.Add(namespaceIdProperty)
            'ObjectId property information object (Value Property)
            Dim objectIdProperty As StringValuePropertyInfo
            ' Second part of the composite key.
            objectIdProperty = New StringValuePropertyInfo()
            With objectIdProperty
                .Name = "ObjectId"
                .ColumnName = "OBJECT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Object Id"
                .Description = "This value property displays the object ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            objectSchema.Add(objectIdProperty)
            'GroupId property information object (Value Property)
            Dim groupIdProperty As StringValuePropertyInfo
            ' Third part of the composite key.
            groupIdProperty = New StringValuePropertyInfo()
            With groupIdProperty
                .Name = "GroupId"
                .ColumnName = "GROUP_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Group Id"
                .Description = "This value property displays the group ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            objectSchema.Add(groupIdProperty)
            'PermissionId property information object (Value Property)
            Dim permissionIdProperty As StringValuePropertyInfo
            ' Fourth and last part of the composite key.
            permissionIdProperty = New StringValuePropertyInfo()
            With permissionIdProperty
                .Name = "PermissionId"
                .ColumnName = "PERMISSION_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Permission Id"
                .Description = "This value property displays the permission ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 4
                .MaxLength = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "int"
            End With
            objectSchema.Add(permissionIdProperty)
            'ActiveFlag property information object (Value Property)
            tsi = New StringValuePropertyInfo()
            ' ActiveFlag is the only flag with a default, "Y". AllowFlag and DenyFlag are required
            ' but have no default, so a new item must have them set.
            With tsi
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Active Flag"
                .Description = "This value property displays whether the permission is active."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = "Y"
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objectSchema.Add(tsi)
            'AllowFlag property information object (Value Property)
            Dim allowFlagProperty As StringValuePropertyInfo
            allowFlagProperty = New StringValuePropertyInfo()
            ' AllowFlag and DenyFlag are separate columns, so a row can carry either value or
            ' both. This schema does not define how they combine.
            With allowFlagProperty
                .Name = "AllowFlag"
                .ColumnName = "ALLOW_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Allow Flag"
                .Description = "This value property displays whether the permission is allowed."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objectSchema.Add(allowFlagProperty)
            'DenyFlag property information object (Value Property)
            Dim denyFlagProperty As StringValuePropertyInfo
            denyFlagProperty = New StringValuePropertyInfo()
            With denyFlagProperty
                .Name = "DenyFlag"
                .ColumnName = "DENY_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Deny Flag"
                .Description = "This value property displays whether to deny the permission."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objectSchema.Add(denyFlagProperty)
            'AddedBy property information object (Audit Property)
            tsi = New StringValuePropertyInfo()
            ' Audit properties start here. The item class exposes them read-only, so code outside
            ' it cannot set AddedBy, AddedOn, ChangedBy or ChangedOn through those properties.
            With tsi
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objectSchema.Add(tsi)
            'AddedOn property information object (Audit Property)
            tdi = New DateValuePropertyInfo()
            ' The AddedOn default is App.ServerDateTime().Date, with the time part removed. It is
            ' evaluated once, while this schema is built, so every new item gets the date on which
            ' the schema was built.
            With tdi
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = App.ServerDateTime().Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objectSchema.Add(tdi)
            'ChangedBy property information object (Audit Property)
            tsi = New StringValuePropertyInfo()
            ' ChangedBy and ChangedOn are the only audit properties not marked required, which
            ' lets a row that has never been changed leave them empty.
            With tsi
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            objectSchema.Add(tsi)
            'ChangedOn property information object (Audit Property)
            tdi = New DateValuePropertyInfo()
            With tdi
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            objectSchema.Add(tdi)
            'ConcurrencyId property information object (Value Property)
            tni = New DecimalValuePropertyInfo()
            ' ConcurrencyId is required and defaults to 0. Its bounds are plus and minus eighteen
            ' nines, about ±10^18, so the value fits eighteen decimal digits.
            With tni
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Property
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999999999D
                .MaxValue = 999999999999999999D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            objectSchema.Add(tni)

            ' Registers the finished schema. All schema entries must be added before this line.
            Schemas.Add(objectSchema)

        End Sub

#End Region

#Region "Display Helper Properties"
        ''' <summary>
        ''' Shared, so binding code can get columns without an instance. It resolves the item type
        ''' through App and looks for a public static PropertyDescriptors, including inherited ones.
        ''' It calls that method with no target and no arguments, and otherwise falls back to
        ''' TypeDescriptor.GetProperties. When the mapped type is RoleBasedSecurityObjectPermission,
        ''' the result is the ordered list defined further down.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim descriptorsMethod As System.Reflection.MethodInfo
            Dim itemType As Type = App.GetAPITypeForInterface(GetType(IRoleBasedSecurityObjectPermission))
            descriptorsMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If descriptorsMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            Return CType(descriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region
    End Class

    ''' <summary>
    ''' Single row of RBS_OBJECT_PERMISSION. Each property reads and writes through Getter and
    ''' Setter using its schema name, so a renamed property needs its schema Name changed to match.
    ''' </summary>
    <Serializable(), Description("Role Based Security Object Permission")>
    Public Class RoleBasedSecurityObjectPermission
        Inherits BusinessObject
        Implements IRoleBasedSecurityObjectPermission

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, giving an item tied to Container but not backed by an
        ''' existing DataRow.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow that belongs to Container.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds an item from a schema alone, with no container.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                       context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Names the collection class that holds this item type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(RoleBasedSecurityObjectPermissions)
            End Get
        End Property

#End Region

#Region "Properties"
#Region "NamespaceId"
        ''' <summary>
        ''' Key part 1. CStr converts whatever Getter returns for "NamespaceId".
        ''' </summary>
        Public Overridable Property NamespaceId As String Implements IRoleBasedSecurityObjectPermission.NamespaceId
            Get
                Return CStr(Getter("NamespaceId"))
            End Get
            Set(value As String)
                Setter("NamespaceId", value)
            End Set
        End Property
#End Region
#Region "ObjectId"
        ''' <summary>
        ''' Key part 2, stored under "ObjectId".
        ''' </summary>
        Public Overridable Property ObjectId As String Implements IRoleBasedSecurityObjectPermission.ObjectId
            Get
                Return CStr(Getter("ObjectId"))
            End Get
            Set(value As String)
                Setter("ObjectId", value)
            End Set
        End Property
#End Region
#Region "GroupId"
        ''' <summary>
        ''' Key part 3, stored under "GroupId".
        ''' </summary>
        Public Overridable Property GroupId As String Implements IRoleBasedSecurityObjectPermission.GroupId
            Get
                Return CStr(Getter("GroupId"))
            End Get
            Set(value As String)
                Setter("GroupId", value)
            End Set
        End Property
#End Region
#Region "PermissionId"
        ''' <summary>
        ''' Key part 4, stored under "PermissionId".
        ''' </summary>
        Public Overridable Property PermissionId As String Implements IRoleBasedSecurityObjectPermission.PermissionId
            Get
                Return CStr(Getter("PermissionId"))
            End Get
            Set(value As String)
                Setter("PermissionId", value)
            End Set
        End Property
#End Region
#Region "ActiveFlag"
        ''' <summary>
        ''' Defaults to "Y" through the schema.
        ''' </summary>
        Public Overridable Property ActiveFlag As String Implements IRoleBasedSecurityObjectPermission.ActiveFlag
            Get
                Return CStr(Getter("ActiveFlag"))
            End Get
            Set(value As String)
                Setter("ActiveFlag", value)
            End Set
        End Property
#End Region
#Region "AllowFlag"
        ''' <summary>
        ''' Required, with no schema default.
        ''' </summary>
        Public Overridable Property AllowFlag As String Implements IRoleBasedSecurityObjectPermission.AllowFlag
            Get
                Return CStr(Getter("AllowFlag"))
            End Get
            Set(value As String)
                Setter("AllowFlag", value)
            End Set
        End Property
#End Region
#Region "DenyFlag"
        ''' <summary>
        ''' Required, with no schema default.
        ''' </summary>
        Public Overridable Property DenyFlag As String Implements IRoleBasedSecurityObjectPermission.DenyFlag
            Get
                Return CStr(Getter("DenyFlag"))
            End Get
            Set(value As String)
                Setter("DenyFlag", value)
            End Set
        End Property
#End Region
#Region "AddedBy"
        ''' <summary>
        ''' Read-only here. The value can change only through code that writes "AddedBy" directly.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IRoleBasedSecurityObjectPermission.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property
#End Region
#Region "AddedOn"
        ''' <summary>
        ''' CDate converts the stored "AddedOn" value.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IRoleBasedSecurityObjectPermission.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property
#End Region
#Region "ChangedBy"
        ''' <summary>
        ''' Optional in the schema, so it can be empty on a row that has never been changed.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements IRoleBasedSecurityObjectPermission.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property
#End Region
#Region "ChangedOn"
        ''' <summary>
        ''' Optional in the schema, like ChangedBy.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IRoleBasedSecurityObjectPermission.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property
#End Region
#Region "ConcurrencyId"
        ''' <summary>
        ''' Read-only. CDec converts the stored value, which defaults to 0.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Decimal Implements IRoleBasedSecurityObjectPermission.ConcurrencyId
            Get
                Return CDec(Getter("ConcurrencyId"))
            End Get
        End Property
#End Region
#End Region
#Region "Display Helper Properties"
        ''' <summary>
        ''' sortOrder(11) declares 12 slots, indexes 0 to 11, one for each property name below.
        ''' Properties are filtered to those marked Bindable(True) and then sorted into this order,
        ''' which follows the schema's property order. A new bindable property needs a new slot and
        ''' a matching name here.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim sortOrder(11) As String
            Dim attributes(0) As System.Attribute
            sortOrder(0) = "NamespaceId"
            sortOrder(1) = "ObjectId"
            sortOrder(2) = "GroupId"
            sortOrder(3) = "PermissionId"
            sortOrder(4) = "ActiveFlag"
            sortOrder(5) = "AllowFlag"
            sortOrder(6) = "DenyFlag"
            sortOrder(7) = "AddedBy"
            sortOrder(8) = "AddedOn"
            sortOrder(9) = "ChangedBy"
            sortOrder(10) = "ChangedOn"
            sortOrder(11) = "ConcurrencyId"

            attributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' App.TypeCache.GetProperties takes the type mapped for the item interface and the
            ' attribute filter. Sort then arranges the resulting descriptors by the names in
            ' sortOrder.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IRoleBasedSecurityObjectPermission)), _
                        attributes). _
                        Sort(sortOrder)
        End Function

#End Region

    End Class


#End Region

End Namespace
