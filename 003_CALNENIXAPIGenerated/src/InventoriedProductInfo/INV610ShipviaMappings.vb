Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Enumerations
Imports System.Reflection

Namespace InventoriedProductInfo
  <Bindable(true),Serializable(), ListBindable(true), Description("A collection of INV610 Shipvia Mapping objects")>
  Public Class INV610ShipviaMappings : Inherits BusinessObjectCollection : Implements IINV610ShipviaMappings

#Region "Constructors"
    Public Sub New()
      MyBase.New
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    'Serialization support
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Configures the list type of this class, usually in concrete
    ''' classes outside the generation cycle.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Name.Length = 0 Then Name = "INV610ShipviaMappings"
      CALNENIXNamespace = NamespaceEnum.InventoriedProductInfo
      _ListInterface = GetType(IINV610ShipviaMappings)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IINV610ShipviaMapping)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property Item(ByVal nIndex As Integer) As IINV610ShipviaMapping _
            Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IINV610ShipviaMapping)
        End If
        Return Nothing
      End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>Fetch data into the collection given the values of the contained filter properties.</summary>
    ''' <remarks>Generated, but may be extended.</remarks>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal WarehouseId As String, ByVal VendorShipViaCode As String) _
               Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.Fill
      Filter.Reset() ' Reset the filter.
      Filter.Add("WarehouseId", WarehouseId)
      Filter.Add("VendorShipViaCode", VendorShipViaCode)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Fill()  ' call the base Fill method
    End Sub

    ''' <summary>Add an existing IINV610ShipviaMapping object to the collection</summary>
    ''' <param name="Item">The object to add to the collection.</param>
    ''' <returns>The integer index of the newly added item.</returns>
    Public Shadows Function Add(ByVal Item As IINV610ShipviaMapping) As Integer _
            Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>Shadowed AddNew method that returns a properly typed business object from the collection.</summary>
    ''' <returns>Newly-added IINV610ShipviaMapping object</returns>
    Public Shadows Function AddNew() As IINV610ShipviaMapping _
            Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.AddNew
      Return DirectCast(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew, IINV610ShipviaMapping)
    End Function
    ''' <summary>
    ''' Creates a new IINV610ShipviaMapping object and appends it to the collection, but does NOT call AddNew.
    ''' CreateNew, therefore, requires that the object being created is initialized in the Factory method.
    ''' </summary>
    ''' <returns>Newly-added IINV610ShipviaMapping object</returns>
    Public Function CreateNew() As IINV610ShipviaMapping _
            Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.CreateNew
      Dim bo As IBusinessObject = MyBase.BaseCreateNew
      bo.IsNewObjectFlag = True
      Return DirectCast(bo, IINV610ShipviaMapping)
    End Function


    Public Shadows Sub Remove(ByVal Item As IINV610ShipviaMapping) _
               Implements CALNENIX.API.InventoriedProductInfo.IINV610ShipviaMappings.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema Initialization"
    ''' <summary>
    ''' Initializes the class schema table.
    ''' </summary>
    ''' <remarks>GENERATED, DO NOT EDIT!</remarks>
    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema = New Schema
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "INV610 Shipvia Mapping"
      schema.TableName = "INV610_SHIPVIA_MAPPING"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim pi1 As New StringValuePropertyInfo With
                {
                    .Name = "AddedBy",
                    .ColumnName = "ADDOPER",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Added By",
                    .Description = "This value property displays the name of the person who created the record.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .DefaultValue = "user_name",
                    .MaxLength = 20,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "USER_ID"
                }
      schema.Add(pi1)
      Dim pi2 As New DateValuePropertyInfo With
                {
                    .Name = "AddedOn",
                    .ColumnName = "ADDDATE",
                    .Type = GetType(Date),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Added On",
                    .Description = "This value property displays the date the record was created.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .DefaultValue = Date.Today.Date,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"
                }
      schema.Add(pi2)
      Dim pi3 As New StringValuePropertyInfo With
                {
                    .Name = "ChangedBy",
                    .ColumnName = "MODOPER",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Changed By",
                    .Description = "This value property displays the name of the person who last modified the record.",
                    .IsValueType = True,
                    .MaxLength = 20,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "USER_ID"
                }
      schema.Add(pi3)
      Dim pi4 As New DateValuePropertyInfo With
                {
                    .Name = "ChangedOn",
                    .ColumnName = "MODDATE",
                    .Type = GetType(Date),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Changed On",
                    .Description = "This value property displays the date the record was last modified.",
                    .IsValueType = True,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "datetime"
                }
      schema.Add(pi4)
      Dim pi5 As New LongValuePropertyInfo With
                {
                    .Name = "ConcurrencyId",
                    .ColumnName = "CONCURRENCY_ID",
                    .Type = GetType(Long),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Concurrency Id",
                    .Description = "This value property displays the concurrency ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .DefaultValue = 0,
                    .MinValue = -999999999999,
                    .MaxValue = 999999999999,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CONCURRENCY_ID"
                }
      schema.Add(pi5)
      Dim pi6 As New StringValuePropertyInfo With
                {
                    .Name = "WarehouseId",
                    .ColumnName = "WAREHOUSE_ID",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Warehouse Id",
                    .Description = "This value property displays the warehouse ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 3,
                    .MinLength = 1,
                    .MaxLength = 24,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CODE_CODE"
                }
      pi6.IsReadOnly.OnUpdate = True
      schema.Add(pi6)
      Dim pi7 As New StringValuePropertyInfo With
                {
                    .Name = "VendorShipViaCode",
                    .ColumnName = "VENDOR_SHIP_VIA_CODE",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Vendor Ship Via Code",
                    .Description = "This value property displays the Vendor Ship Via code.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 4,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "CODE_CODE"
                }
      schema.Add(pi7)
      Dim pi8 As New StringValuePropertyInfo With
                {
                    .Name = "OrganizationId",
                    .ColumnName = "ORG_ID",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Organization",
                    .Description = "This value property displays the organization ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 1,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "ORG"
                }
      pi8.IsReadOnly.OnUpdate = True
      schema.Add(pi8)
      Dim pi9 As New StringValuePropertyInfo With
                {
                    .Name = "OrganizationUnitId",
                    .ColumnName = "ORG_UNIT_ID",
                    .Type = GetType(String),
                    .PropertyType = PropertyTypeEnum.ValueType,
                    .Caption = "Organization Unit",
                    .Description = "This value property displays the organization unit ID.",
                    .IsValueType = True,
                    .IsRequired = True,
                    .KeyPosition = 2,
                    .Capitalization = CapitalizationRuleEnum.ToUpper,
                    .AccessModifier = AccessModifiers.Public,
                    .TypeRef = "ORG"
                }
      pi9.IsReadOnly.OnUpdate = True
      schema.Add(pi9)
      Dim pi10 As New CodePropertyInfo With
                {
                    .Name = "PersonifyShipviaCode",
                    .ColumnName = "PERSONIFY_SHIPVIA_CODE",
                    .IsValueType = True,
                    .PropertyType = PropertyTypeEnum.CodeType,
                    .Type = GetType(AppCode),
                    .Caption = "Orbisoft Shipvia Code",
                    .Description = "This code property displays the Orbisoft Ship-Via code.",
                    .IsRequired = True,
                    .AccessModifier = AccessModifiers.Public
                }
      pi10.Parameters.Add(New CodeParameter("Type", "SHIP_VIA", False))
      pi10.Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
      schema.Add(pi10)
      Schemas.Add(schema)
    End Sub
#End Region

#Region "Factory Default Properties"
    ''' <summary>
    ''' Returns the property descriptors of the item type, or the result of the
    ''' ComponentModel.TypeDescriptor.GetProperties() method.
    ''' </summary>
    ''' <remarks>
    ''' This provides assistance to factory classes that are constructing <see cref="INV610ShipviaMapping">INV610ShipviaMapping</see>
    ''' </remarks>
    ''' <returns>PropertyDescriptor collection describing interface to be implemented</returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim mi As MethodInfo
      Dim ItemType As Type = App.GetAPITypeForInterface(GetType(IINV610ShipviaMapping))
      mi = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Return DirectCast(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
#End Region

  End Class

End Namespace
