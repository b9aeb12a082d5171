' Defines the typed collection and the single item for role-based security namespace records,
' which map to the table RBS_NAMESPACE. The collection's InitializeClass resolves the concrete
' list and item types from their interfaces through [Global].App. InitializeSchema then builds the
' column map and a composition list, "Objects", that is joined on NamespaceId. The item class
' reads and writes each field through Getter and Setter, keyed by the same names the schema
' declares, so a renamed property must change in the schema, the accessor and the sort list
' together. Fill(NamespaceId) replaces any earlier filter with a single NamespaceId condition
' before loading.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace RoleBasedSecurityInfo

    ''' <summary>
    ''' Typed wrapper over BusinessObjectCollection: each member here narrows the base's untyped
    ''' items to IRoleBasedSecurityNamespace, so callers never cast.
    ''' </summary>
    <Serializable> _
    <Description("A collection of Role Based Security Namespace objects")> _
    <ListBindable(True)> _
    <Bindable(True)> _
    Public Class RoleBasedSecurityNamespaces
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Serialization constructor; it forwards to the base so the base can restore its own state
        ''' from info.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept; only an empty name is replaced with the default.
            If Me.Name.Length = 0 Then Me.Name = "RoleBasedSecurityNamespaces"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.RoleBasedSecurityInfo
            ' InitializeSchema reads _ListInterface.FullName, so this assignment must happen
            ' before the schema is built or that read fails on Nothing.
            _ListInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces)
            ' Concrete types are looked up at run time from the interface, so the class that
            ' actually backs a list or item is whatever [Global].App maps the interface to.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        <System.ComponentModel.Browsable(False)> _
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace
            Get
                ' An out-of-range index yields Nothing instead of an exception; with three items,
                ' both -1 and 3 return Nothing, while 0 to 2 return the cast item.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal NamespaceId As String)
            ' Resetting first clears conditions left by an earlier fill, so the load matches only
            ' rows whose NamespaceId equals the argument.
            Filter.Reset()
            Filter.Add("NamespaceId", NamespaceId)
            Fill()
        End Sub

        Public Shadows Function Add(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace) As Integer Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces.Add
            ' This method adds an existing business object to the collection.  It does not
            ' create a new one.
            MyBase.Add(Item)
            ' The returned index is right only while MyBase.Add appends at the end; with four
            ' items already present, the new item's index is 4.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Creates the object and places it in the collection in one call, while Add only inserts
        ''' an object the caller already holds.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces.AddNew
            ' This method creates a new business object and adds it to the collection.
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)
        End Function

        ''' <summary>
        ''' Builds the object through BaseCreateNew rather than AddNew, then marks it as new before
        ''' returning it typed.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces.CreateNew
            Dim oBusObj As IBusinessObject
            oBusObj = MyBase.BaseCreateNew()
            oBusObj.IsNewObjectFlag = True
            Return DirectCast(oBusObj, CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)
        End Function

        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace) Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespaces.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Describes the business object for the base class: each property's Name must equal the
        ''' string the item class passes to Getter and Setter, and ColumnName gives the
        ''' RBS_NAMESPACE column it is read from and written to.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oBusObSchema As ISchema
            Dim oBaseProp As CALNENIX.API.Core.ValuePropertyInfo
            Dim oDateProp As CALNENIX.API.Core.DateValuePropertyInfo
            Dim oDecProp As DecimalValuePropertyInfo

            oBusObSchema = New Schema
            oBusObSchema.Name = _ListInterface.FullName
            oBusObSchema.ItemCaption = "Role Based Security Namespace"
            oBusObSchema.TableName = "RBS_NAMESPACE"
            oBusObSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            '****************** Define Value Properties *****************
            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "NamespaceId"
                .ColumnName = "NAMESPACE_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Namespace Id"
                .Description = "This value property displays the namespace ID."
                .IsValueType = True
                .IsRequired = True
                ' NamespaceId is the only property in this schema that gets a KeyPosition, so it
                ' is the whole key.
                .KeyPosition = 1
                ' Caps the stored NamespaceId at four characters.
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 4
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "int"
            End With
            oBusObSchema.Add(oBaseProp)

            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "NamespaceName"
                .ColumnName = "NAMESPACE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Namespace Name"
                .Description = "This value property displays the namespace's name."
                .IsValueType = True
                .IsRequired = True
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "varchar"
            End With
            oBusObSchema.Add(oBaseProp)

            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "NamespaceDescription"
                .ColumnName = "NAMESPACE_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Namespace Description"
                .Description = "This value property displays the definition of the namespace."
                .IsValueType = True
                .IsRequired = True
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "varchar"
            End With
            oBusObSchema.Add(oBaseProp)

            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Active Flag"
                .Description = "This value property displays whether the namespace is active."
                .IsValueType = True
                .IsRequired = True
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "varchar"
            End With
            oBusObSchema.Add(oBaseProp)

            ' System properties
            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "varchar"
            End With
            oBusObSchema.Add(oBaseProp)

            oDateProp = New DateValuePropertyInfo()
            With oDateProp
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.String
                .Caption = "Added On"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .IsRequired = True
                ' This default is computed once, when the schema is built, and keeps only the date
                ' part. A schema built at 14:30 on some day gives midnight of that day to every
                ' record that takes the default afterwards.
                .DefaultValue = [Global].App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "datetime"
            End With
            oBusObSchema.Add(oDateProp)

            oBaseProp = New StringValuePropertyInfo()
            With oBaseProp
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                CType(oBaseProp, StringValuePropertyInfo).MaxLength = 8000
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "varchar"
            End With
            oBusObSchema.Add(oBaseProp)

            oDateProp = New DateValuePropertyInfo()
            With oDateProp
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.String
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "datetime"
            End With
            oBusObSchema.Add(oDateProp)

            oDecProp = New DecimalValuePropertyInfo()
            With oDecProp
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.String
                .Caption = "Concurrency Id"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' The concurrency value is limited to the range -99999 through 99999.
                CType(oDecProp, DecimalValuePropertyInfo).MinValue = -99999
                CType(oDecProp, DecimalValuePropertyInfo).MaxValue = 99999
                .AccessModifier = AccessModifiers.AssemblyAccess
                .TypeRef = "numeric"
            End With
            oBusObSchema.Add(oDecProp)

            '****************** Define List Properties *****************
            Dim oListProp As New ListPropertyInfo()
            With oListProp
                .Name = "Objects"
                .Type = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
                .PropertyType = PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the different objects."
                .IsValueType = False
                ' Declares the child collection exposed as Objects on each item; its type is the
                ' objects collection interface, so the base creates that collection for each
                ' namespace.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Pairs this item's NamespaceId with the child's NamespaceId, so the Objects list
                ' for a namespace holds the objects that carry the same NamespaceId.
                .Relationship.Add(New RelationshipPair("NamespaceId", "NamespaceId", True, ValuePropogationFlags.bothActive))
                ' A composition relationship: the child objects belong to their namespace.
                .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                .AccessModifier = AccessModifiers.AssemblyAccess
            End With
            oBusObSchema.Add(oListProp)

            ' Add schema to the collection
            Schemas.Add(oBusObSchema)
        End Sub


        ''' <summary>
        ''' Shared, so binding code can get the item's descriptors without an instance. It resolves
        ''' the concrete item type and searches for a public static PropertyDescriptors, including
        ''' one inherited through FlattenHierarchy. It then invokes that method with no target and
        ''' no arguments.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oMethod As System.Reflection.MethodInfo
            Dim oType As System.Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace))
            oMethod = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' If the item type has no such method, this falls back to the plain reflected
                ' property set, which has neither the custom ordering nor the bindable filter.
                Return TypeDescriptor.GetProperties(oType)
            End If
            Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function


    End Class


    ''' <summary>
    ''' One namespace record; it keeps no fields of its own, and every value lives in the base
    ''' object's storage, reached by property name.
    ''' </summary>
    <Serializable> _
    <Description("Role Based Security Namespace")> _
    Public Class RoleBasedSecurityNamespace
        Inherits BusinessObject
        Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Tells the base which collection type holds this item, linking it back to
        ''' RoleBasedSecurityNamespaces.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(RoleBasedSecurityNamespaces)
            End Get
        End Property

        ' ****************** Properties for value objects *****************
        Public Overridable Property NamespaceId() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.NamespaceId
            Get
                ' CType converts whatever Getter returns; a Nothing value stays Nothing for a
                ' String property.
                Return CType(Getter("NamespaceId"), String)
            End Get
            Set(ByVal Value As String)
                ' Writes through the base by the schema name "NamespaceId"; a misspelled name here
                ' would not match the schema entry.
                Setter("NamespaceId", Value)
            End Set
        End Property

        Public Overridable Property NamespaceName() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.NamespaceName
            Get
                Return CType(Getter("NamespaceName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("NamespaceName", Value)
            End Set
        End Property

        Public Overridable Property NamespaceDescription() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.NamespaceDescription
            Get
                Return CType(Getter("NamespaceDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("NamespaceDescription", Value)
            End Set
        End Property

        Public Overridable Property ActiveFlag() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.ActiveFlag
            Get
                Return CType(Getter("ActiveFlag"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        ' ****************** Properties for system fields *****************
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.AddedOn
            Get
                ' If the stored value is Nothing, CType gives the default Date rather than
                ' raising.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.ConcurrencyId
            Get
                ' A Nothing value converts to zero here, so a zero ConcurrencyId cannot be told
                ' apart from a missing one.
                Return CType(Getter("ConcurrencyId"), Decimal)
            End Get
        End Property

        ' ****************** Properties for list objects *****************
        Public Overridable ReadOnly Property Objects() As CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects Implements CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace.Objects
            Get
                ' Returns the child collection that the schema's Objects list property describes,
                ' typed as the objects collection interface.
                Return CType(Getter("Objects"), CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityObjects)
            End Get
        End Property

        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' The order they get entered here is what gets displayed on the designer/property page
            ' Properties without column bindings (ComponentModel browsable attribute is False) never get 
            ' included in this list, regardless of their placement here.
            Dim sProperties As String()
            Dim oBrowse As System.Attribute()
            ' ReDim with an upper bound of 8 gives nine slots, 0 through 8; adding a property to
            ' this list means raising the bound.
            ReDim sProperties(8)
            ReDim oBrowse(0)
            sProperties(0) = "NamespaceId" ' - always required 
            sProperties(1) = "NamespaceName"
            sProperties(2) = "NamespaceDescription"
            sProperties(3) = "ActiveFlag"
            sProperties(4) = "AddedBy"
            sProperties(5) = "AddedOn"
            sProperties(6) = "ChangedBy"
            sProperties(7) = "ChangedOn"
            sProperties(8) = "ConcurrencyId"
            ' Only properties that carry BindableAttribute(True) pass this filter.
            oBrowse(0) = New System.ComponentModel.BindableAttribute(True)
            ' The filtered descriptors from the type cache are ordered by sProperties. Objects is
            ' not in the array, so where it lands depends on the cache's Sort, not on this list.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.RoleBasedSecurityInfo.IRoleBasedSecurityNamespace)), oBrowse).Sort(sProperties)
        End Function

    End Class

End Namespace
