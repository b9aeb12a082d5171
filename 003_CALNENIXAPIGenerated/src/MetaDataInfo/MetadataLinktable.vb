' Defines a collection and an item business object for metadata link-table records, keyed by a
' subsystem code and a table name. The collection's InitializeClass resolves the concrete list and
' item types from their interfaces, and InitializeSchema then describes the META_LINKTABLE
' columns, audit fields, concurrency id and two list relationships. Items read and write values
' through the base Getter and Setter, using the same names the schema gives its properties. Fill
' narrows loading by setting Filter before calling the base Fill. Each class has a shared
' PropertyDescriptors, and the collection's version reaches the item type's version through
' reflection.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.MetaDataInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MetaDataInfo
Imports CALNENIX.Enumerations

Namespace MetaDataInfo

#Region "Metadata Linktable Collection"

  '''<Summary>This collection maintains a set of MetadataLinktable objects.</Summary>
  <Serializable()>
  <ListBindable(True)>
  <Bindable(True)>
  <Description("A collection of MetadataLinktable objects.")>
  Public Class MetadataLinktables
    Inherits BusinessObjectCollection
    Implements IMetadataLinktables

    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute; it forwards to the base so a
    ''' collection can be rebuilt from a serialization stream.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' A name that is already set is kept; only an empty one gets the default.
      If Name.Length = 0 Then
        Name = "MetadataLinktables"
      End If
      CALNENIXNamespace = NamespaceEnum.MetaDataInfo
      ' Concrete types are looked up from the interfaces rather than fixed here, so the types the
      ' application maps to these interfaces are the ones used.
      _ListInterface = GetType(IMetadataLinktables)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IMetadataLinktable)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns the indexed 'MetadataLinktable' item.
    ''' </summary>
    ''' <param name="nIndex">An integer index value.</param>
    ''' <value>The default property that returns an IMetadataLinktable object, given an index value.</value>
    ''' <returns>An IMetadataLinktable object.</returns>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IMetadataLinktable Implements API.MetaDataInfo.IMetadataLinktables.Item
      Get
        ' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three items,
        ' index 3 or -1 gives Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), IMetadataLinktable)
        End If

        Return Nothing
      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal TableName As String) Implements IMetadataLinktables.Fill
      ' Resetting first keeps criteria from an earlier Fill from being combined with these two.
      Filter.Reset()
      Filter.Add("Subsystem", Subsystem)
      Filter.Add("TableName", TableName)
      ' The parameterless Fill runs with the subsystem and table-name filter already in place.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IMetadataLinktable) As Integer Implements IMetadataLinktables.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' The returned index is the last position after the base Add. With two items before the
      ' call, it returns 2.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Goes through BindingList.AddNew, so the new item is created and added to the list in one
    ''' step. The result is cast to the item interface.
    ''' </summary>
    Public Shadows Function AddNew() As IMetadataLinktable Implements IMetadataLinktables.AddNew
      Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IMetadataLinktable)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this method does not call Add itself; it only builds the object through
    ''' BaseCreateNew and flags it as new.
    ''' </summary>
    Public Function CreateNew() As IMetadataLinktable Implements IMetadataLinktables.CreateNew
      Dim newObject As IBusinessObject = MyBase.BaseCreateNew()
      newObject.IsNewObjectFlag = True
      Return CType(newObject, IMetadataLinktable)
    End Function

    Public Overloads Sub Remove(ByVal Item As IMetadataLinktable) Implements IMetadataLinktables.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim addedByInfo As StringValuePropertyInfo
      Dim addedOnInfo As DateValuePropertyInfo
      Dim changedByInfo As StringValuePropertyInfo
      Dim changedOnInfo As DateValuePropertyInfo
      Dim concurrencyIdInfo As LongValuePropertyInfo
      Dim keysInfo As ListPropertyInfo
      Dim newSchema As ISchema = New Schema()
      ' The schema is named after _ListInterface, so InitializeClass must have set that field
      ' before this method runs.
      newSchema.Name = _ListInterface.FullName
      newSchema.ItemCaption = "Metadata Linktable"
      newSchema.TableName = "META_LINKTABLE"
      newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      ' Subsystem and TableName carry KeyPositions 1 and 2, which makes them a two-part key in
      ' that order. Subsystem is upper-cased and limited to 4 characters.
      Dim subsystemInfo As New StringValuePropertyInfo()
      Dim tableNameInfo As StringValuePropertyInfo
      Dim tablesInfo As ListPropertyInfo

      With subsystemInfo
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem name."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 4
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      newSchema.Add(subsystemInfo)

      tableNameInfo = New StringValuePropertyInfo()
      With tableNameInfo
        .Name = "TableName"
        .ColumnName = "TABLE_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Table Name"
        .Description = "This value property displays the name of the table."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "TABLE_VIEW_NAME"
      End With
      newSchema.Add(tableNameInfo)

      ' AddedBy is marked required but ChangedBy is not. The item class exposes all four audit
      ' fields as read-only properties.
      addedByInfo = New StringValuePropertyInfo()
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(addedByInfo)

      addedOnInfo = New DateValuePropertyInfo()
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(addedOnInfo)

      changedByInfo = New StringValuePropertyInfo()
      With changedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      newSchema.Add(changedByInfo)

      changedOnInfo = New DateValuePropertyInfo()
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      newSchema.Add(changedOnInfo)

      concurrencyIdInfo = New LongValuePropertyInfo()
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0L
        ' The allowed concurrency id range runs from 0 up to twelve nines.
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      newSchema.Add(concurrencyIdInfo)

      ' Keys is a child list. Its relationship pairs copy the parent's Subsystem and TableName
      ' into the child's properties of the same names.
      keysInfo = New ListPropertyInfo()
      With keysInfo
        .Name = "Keys"
        .Type = GetType(IMetadataLinktableKeys)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the keys."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IMetadataLinktableKeys)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.PropogateToChild))
        .Relationship.Add(New RelationshipPair("TableName", "TableName", True, ValuePropogationFlags.PropogateToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Child
        .AccessModifier = AccessModifiers.Public
      End With
      newSchema.Add(keysInfo)

      ' Tables is a reference rather than a child. The parent's Subsystem and TableName map to the
      ' target's LinkSubsystem and LinkTableName, so the property names differ on the two sides of
      ' each pair.
      tablesInfo = New ListPropertyInfo()
      With tablesInfo
        .Name = "Tables"
        .Type = GetType(IMetadataTables)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = ""
        .Description = "This list property displays the tables' names."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(IMetadataTables)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        .Relationship.Add(New RelationshipPair("Subsystem", "LinkSubsystem", True, ValuePropogationFlags.PropogateToChild))
        .Relationship.Add(New RelationshipPair("TableName", "LinkTableName", True, ValuePropogationFlags.PropogateToChild))
        .Relationship.RelationshipType = RelationshipTypeEnum.Reference
        .AccessModifier = AccessModifiers.Public
      End With
      newSchema.Add(tablesInfo)

      ' The schema is registered only after all of its properties have been added.
      Schemas.Add(newSchema)
    End Sub

    ''' <summary>
    ''' Resolves the concrete item type and looks for a public static PropertyDescriptors on it,
    ''' including inherited ones through FlattenHierarchy. If none is found, it falls back to
    ''' TypeDescriptor.GetProperties for that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim descriptorMethod As MethodInfo
      Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(IMetadataLinktable))
      descriptorMethod = apiType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If descriptorMethod Is Nothing Then
        Return TypeDescriptor.GetProperties(apiType)
      End If
      ' The method is static, so it is invoked with no instance and no arguments.
      Return CType(descriptorMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

  End Class

#End Region

#Region "Metadata Linktable"

  ''' <summary>
  ''' Types of metadata linktables.
  ''' </summary>
  ''' <remarks> </remarks>
  <Serializable()>
  <Description("Metadata Linktable")>
  Public Class MetadataLinktable
    Inherits BusinessObject
    Implements IMetadataLinktable

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Nothing is typed as DataRow so the call binds to the base constructor that takes a row,
      ' without supplying one.
      MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Ties this item to MetadataLinktables as its collection type.
        Return GetType(MetadataLinktables)
      End Get
    End Property

    Public Overridable Property Subsystem() As String Implements IMetadataLinktable.Subsystem
      Get
        ' The string key must match the schema property name "Subsystem" defined in the
        ' collection's InitializeSchema.
        Return CStr(Getter("Subsystem"))
      End Get
      Set(ByVal Value As String)
        Setter("Subsystem", Value)
      End Set
    End Property

    Public Overridable Property TableName() As String Implements IMetadataLinktable.TableName
      Get
        Return CStr(Getter("TableName"))
      End Get
      Set(ByVal Value As String)
        Setter("TableName", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit properties have no setter here, so callers cannot change them through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMetadataLinktable.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IMetadataLinktable.AddedOn
      Get
        ' If Getter returns Nothing, CDate yields the default DateTime rather than throwing.
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IMetadataLinktable.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IMetadataLinktable.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMetadataLinktable.ConcurrencyId
      Get
        ' If Getter returns Nothing, CLng yields 0.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable ReadOnly Property Keys() As IMetadataLinktableKeys Implements IMetadataLinktable.Keys
      Get
        ' Keys and Tables return the list properties that the schema defines with
        ' ListPropertyInfo, cast to their collection interfaces.
        Return CType(Getter("Keys"), IMetadataLinktableKeys)
      End Get
    End Property

    Public Overridable ReadOnly Property Tables() As IMetadataTables Implements IMetadataLinktable.Tables
      Get
        Return CType(Getter("Tables"), IMetadataTables)
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim filterAttributes As Attribute()
      Dim descriptors As PropertyDescriptorCollection
      ' An upper bound of 6 gives seven slots, one for each value property listed below.
      Dim propertyNames(6) As String
      filterAttributes = New Attribute(0) {}
      propertyNames(0) = "Subsystem"
      propertyNames(1) = "TableName"
      propertyNames(2) = "AddedBy"
      propertyNames(3) = "AddedOn"
      propertyNames(4) = "ChangedBy"
      propertyNames(5) = "ChangedOn"
      propertyNames(6) = "ConcurrencyId"
      ' Only properties marked Bindable(True) on the concrete item type pass the filter.
      filterAttributes(0) = New BindableAttribute(True)
      descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMetadataLinktable)), filterAttributes)
      ' Sort places the seven listed names first, in this order. Any other matching properties
      ' follow in the collection's default order.
      Return descriptors.Sort(propertyNames)
    End Function

  End Class

#End Region

End Namespace
