Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports CALNENIX.Shared

Namespace ProductInfo
''' <summary>
''' A collection of ProductWarehouseBin objects.
''' </summary>
<Serializable()> _
<ListBindable(True)> _
<Bindable(True)> _
<Description("A collection of ProductWarehouseBin objects.")> _
Public Class ProductWarehouseBins
    Inherits BusinessObjectCollection
    Implements IProductWarehouseBins

#Region " Framework "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Overloaded constructor.
    ''' </summary>
    ''' <param name="OrgId">Organization context.</param>
    ''' <param name="OrgUnitId">Organization Unit context.</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

        MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Overloaded constructor.
    ''' </summary>
    ''' <param name="Name">Name of the list.</param>
    ''' <param name="ParentObject">Parent Object</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

        MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' Deserialization constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)

    End Sub
    
    ''' <summary>
    ''' Initializes collection level properties to default.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        '  Set list level properties.
        If Me.Name.Length = 0 Then
            ' A name already set by the Name and ParentObject constructor is kept; only an empty
            ' name gets the default.
            Me.Name = "ProductWarehouseBins"
        End If
        Me.CALNENIXNamespace = NamespaceEnum.ProductInfo
        Me._ListInterface = GetType(IProductWarehouseBins)
        ' The list and item types are looked up from the interfaces at run time rather than fixed
        ' to these classes, so the created type may differ from ProductWarehouseBin.
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(IProductWarehouseBin)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

#End Region

#Region " Reqd. Method Overrides "

#Region " Properties "

    ''' <summary>Gets a IProductWarehouseBin at the specified index</summary>
    ''' <remarks>Use the Add method to append items to the list.</remarks>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IProductWarehouseBin Implements IProductWarehouseBins.Item
        Get
            ' Out-of-range indexes, negative ones included, return Nothing rather than throwing,
            ' so callers must check the result for Nothing.
            If nIndex >= 0 And nIndex < MyBase.Items.Count Then
                Return CType(MyBase.Item(nIndex), IProductWarehouseBin)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region " Fill "

    ''' <summary>
    ''' Fill list with IProductWarehouseBin objects.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                                        ByVal OrganizationUnitId As String,
                                        ByVal WarehouseId As String,
                                        ByVal BinLocation As String)

        '  Set filter to each path.
        Me.Filter.Reset()
        ' Reset comes first so that filters from an earlier Fill do not narrow this one. The four
        ' fields are the four key columns, KeyPosition 1 to 4.
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Me.Filter.Add("WarehouseId", WarehouseId)
        ' An entry is added even for an empty bin location; how an empty value filters depends on
        ' the Filter class.
        Me.Filter.Add("BinLocation", BinLocation)

        '  Fill the list.
        Me.Fill()

    End Sub

#End Region

#Region " Add/Remove "

    ''' <summary>
    ''' Appends an item to the list.
    ''' </summary>
    ''' <param name="Item">The item to add to the list.</param>
    ''' <returns>The index of the newly added item.</returns>
    ''' <remarks>Upon successful completion, the index of the newly added item is returned.</remarks>
    Public Function Add(ByVal Item As IProductWarehouseBin) As Integer Implements IProductWarehouseBins.Add

        ' DirectCast throws InvalidCastException if the item does not also implement
        ' IBusinessObject. Nothing passes through unchanged.
        MyBase.Add(DirectCast(Item, IBusinessObject))
        ' The result is the count after the add minus one; a list that held 3 items returns 3.
        ' This is the new item's index only when the base Add appends at the end.
        Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Adds a new item to the list.
    ''' </summary>
    ''' <returns>The ProductWarehouseBin object that was created and added to the collection.</returns>
    Public Shadows Function AddNew() As IProductWarehouseBin Implements IProductWarehouseBins.AddNew

        Return CType(MyBase.AddNew(), IProductWarehouseBin)

    End Function

    ''' <summary>
    ''' Creates a New ProductWarehouseBin without adding it to the list.
    ''' </summary>
    ''' <returns>The ProductWarehouseBin object that was created.</returns>
    Public Shadows Function CreateNew() As IProductWarehouseBin Implements IProductWarehouseBins.CreateNew

        Dim oItem As IBusinessObject
        ' The created object is marked as new but is not placed in this list. The caller must add
        ' it or keep its own reference.
        oItem = MyBase.BaseCreateNew()
        oItem.IsNewObjectFlag = True
        Return CType(oItem, IProductWarehouseBin)

    End Function

    ''' <summary>
    ''' Removes the specified object from the list.
    ''' </summary>
    ''' <param name="Item">The item to remove from the list.</param>
    Public Shadows Sub Remove(ByVal Item As IProductWarehouseBin) Implements IProductWarehouseBins.Remove

        MyBase.Remove(DirectCast(Item, IBusinessObject))

    End Sub

#End Region

#Region " Add Schema "

    ''' <summary>
    ''' Add Schema to the list in order to fill properties of the list items.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oSchema As ISchema
        Dim oPIL As IPropertyInfoList
        Dim oPI As StringValuePropertyInfo
        Dim oBoolPI As BooleanValuePropertyInfo
        Dim oDatePI As DateValuePropertyInfo
        Dim oLongPI As LongValuePropertyInfo

        oSchema = New Schema()
        ' The schema takes the full name of the list interface, so renaming or moving the
        ' interface changes the schema name.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Product Warehouse Bin"
        oSchema.TableName = "PRODUCT_WAREHOUSE_BIN"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
        ' The schema is its own property list; everything added through oPIL goes into oSchema.
        oPIL = CType(oSchema, IPropertyInfoList)

        '  *********** BEGIN PROPERTY BINDING *************

        'BEGIN_KEY
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition, not the order in which properties are added, sets the key order:
            ' OrganizationId, OrganizationUnitId, WarehouseId, BinLocation.
            .KeyPosition = 1
            ' Organization keys are limited to 8 characters and stored in upper case. The
            ' warehouse and bin keys below have neither rule.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        oPIL.Add(oPI)
        
        'BEGIN_KEY
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End With
        oPIL.Add(oPI)
        
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        oPIL.Add(oPI)
        
        oDatePI = New DateValuePropertyInfo
        With oDatePI
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        oPIL.Add(oDatePI)
        
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        oPIL.Add(oPI)
        
        oDatePI = New DateValuePropertyInfo
        With oDatePI
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        oPIL.Add(oDatePI)
        
        oLongPI = New LongValuePropertyInfo
        With oLongPI
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .MinValue = 0
            ' The allowed range is 0 to 999,999,999,999, twelve digits, which fits in a Long.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        oPIL.Add(oLongPI)
        
        'BEGIN_KEY
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "WarehouseId"
            .ColumnName = "WAREHOUSE_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Warehouse"
            .Description = "This value property displays the warehouse ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            .AccessModifier = AccessModifiers.ReadWrite
            ' WarehouseId and BinLocation have no MaxLength or Capitalization, so their case and
            ' length are kept as entered.
            .TypeRef = "varchar"
        End With
        oPIL.Add(oPI)
        
        'BEGIN_KEY
        oPI = New StringValuePropertyInfo
        With oPI
            .Name = "BinLocation"
            .ColumnName = "BIN_LOCATION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Bin Location"
            .Description = "This value property displays the bin's location."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        oPIL.Add(oPI)
        
        oBoolPI = New BooleanValuePropertyInfo
        With oBoolPI
            ' This property has no ColumnName, unlike every other property here, and defaults to
            ' True in the schema.
            .Name = "CanBeDeleted"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Persistent
            .Caption = "Can this bin be deleted?"
            ' The property is built with the same pattern as the persistent ones but has no column
            ' to read from or write to.
            .Description = "This transient property specifies whether this Bin can be deleted. This returns True if this bin is used in InventoryProductDetail."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .DefaultValue = True
        End With
        oPIL.Add(oBoolPI)
        '  *********** END PROPERTY BINDING   *************

        Me.Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' Get Metadata properties for ProductWarehouseBins list.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim APType As Type = App.GetApiTypeForInterface(GetType(IProductWarehouseBin))
        ' FlattenHierarchy with Static and Public also finds a shared PropertyDescriptors declared
        ' on a base class of the resolved type.
        Dim PInfo As System.Reflection.MethodInfo = APType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If (PInfo Is Nothing) Then
            ' If the resolved type has no such method, every property comes back in the default
            ' order.
            Return TypeDescriptor.GetProperties(APType)
        End If
        ' The method is shared and takes no arguments, so both the target and the argument list
        ' are Nothing.
        Return DirectCast(PInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
#End Region

#End Region

End Class

''' <summary>
''' ProductWarehouseBin Class.
''' </summary>
<Serializable()> _
<Description("Product Warehouse Bin")> _
Public Class ProductWarehouseBin
    Inherits BusinessObject
    Implements IProductWarehouseBin

    ''' <summary>
    ''' Specifies whether this Bin can be deleted. This returns True if this bin is used in InventoryProductDetail.
    ''' </summary>
    Friend _CanBeDeleted As Boolean

#Region " Framework "

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Overloaded constructor.
    ''' </summary>
    ''' <param name="Container">The ProductWarehouseBins collection to which this object belongs.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

        ' Casting Nothing to DataRow selects the base constructor that takes a container and a
        ' row, with no row given.
        MyBase.New(Container, CType(Nothing, System.Data.DataRow))

    End Sub


    ''' <summary>
    ''' Overloaded constructor.
    ''' </summary>
    ''' <param name="Container">The ProductWarehouseBins collection to which this object belongs.</param>
    ''' <param name="Row">A DataRow of values used to initialize properties of this domain object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

        MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Overloaded constructor.
    ''' </summary>
    ''' <param name="Schema">The schema defining this domain object.</param>
    Public Sub New(ByVal Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Returns the type of the container object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' This links each item to the ProductWarehouseBins collection type.
            Return GetType(ProductWarehouseBins)
        End Get
    End Property

#End Region

#Region " Properties "

    ''' <summary>
    ''' Organization ID
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements IProductWarehouseBin.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(value As String)
            Setter("OrganizationId", value)
        End Set
    End Property

    ''' <summary>
    ''' Organization Unit ID
    ''' </summary>
    Public Overridable Property OrganizationUnitId As String Implements IProductWarehouseBin.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(value As String)
            Setter("OrganizationUnitId", value)
        End Set
    End Property

    ''' <summary>
    ''' Name of the Person who created the record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IProductWarehouseBin.AddedBy
        Get
            ' The audit properties have no setter on this class even though the schema marks them
            ' ReadWrite, so they change only through the base object.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' Date the record was created
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IProductWarehouseBin.AddedOn
        Get
            ' If Getter returns Nothing, CType gives DateTime.MinValue here rather than throwing.
            ' The same holds for ChangedOn, and ConcurrencyId gives 0.
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Person who last modified the record
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements IProductWarehouseBin.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' Date the record was last modified
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IProductWarehouseBin.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    ''' <summary>
    ''' Concurrency Control Flag
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductWarehouseBin.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Warehouse Id
    ''' </summary>
    Public Overridable Property WarehouseId As String Implements IProductWarehouseBin.WarehouseId
        Get
            Return CType(Getter("WarehouseId"), String)
        End Get
        Set(value As String)
            Setter("WarehouseId", value)
        End Set
    End Property

    ''' <summary>
    ''' Bin Location
    ''' </summary>
    Public Overridable Property BinLocation As String Implements IProductWarehouseBin.BinLocation
        Get
            Return CType(Getter("BinLocation"), String)
        End Get
        Set(value As String)
            Setter("BinLocation", value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies whether this Bin can be deleted. This returns True if this bin is used in InventoryProductDetail.
    ''' </summary>
    Public Overridable ReadOnly Property CanBeDeleted As Boolean Implements IProductWarehouseBin.CanBeDeleted
        Get
            ' This reads the Friend field, not Getter, so the schema default does not reach it.
            ' The field starts as False until code in this assembly sets it.
            Return Me._CanBeDeleted
        End Get
    End Property

#End Region

#Region " Metadata Methods "

    ''' <summary>
    ''' Get Metadata properties for ProductWarehouseBin object.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so String(8) holds nine names, indexes 0 to 8, and
        ' Attribute(0) holds one.
        Dim saPropertiesToShow As String() = New String(8) {}
        Dim aoAttributes() As Attribute = New Attribute(0) {}

        '  Set Property Metadata in order listed.
        saPropertiesToShow(0) = "OrganizationId"
        saPropertiesToShow(1) = "OrganizationUnitId"
        saPropertiesToShow(2) = "AddedBy"
        saPropertiesToShow(3) = "AddedOn"
        saPropertiesToShow(4) = "ChangedBy"
        saPropertiesToShow(5) = "ChangedOn"
        saPropertiesToShow(6) = "ConcurrencyId"
        saPropertiesToShow(7) = "WarehouseId"
        saPropertiesToShow(8) = "BinLocation"

        aoAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Only properties marked Bindable(True) are returned. Sort puts the nine names above first
        ' in that order and any other bindable property after them alphabetically.
        Dim propertyDescriptorCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductWarehouseBin)), aoAttributes)
        Return propertyDescriptorCollection.Sort(saPropertiesToShow)
    End Function

#End Region

End Class

End Namespace
