' Wraps one warehouse record as a business object whose values are read and written by name
' through the inherited Getter and Setter, so each typed property is only a view over storage that
' the base class keeps. The constructors hand a container collection, a data row, a schema or
' serialization data straight to the base class, which does all setup. A country code can be set
' as an ICode object or as text that is looked up and turned into one, and both routes store under
' the same key. Four order collections sit in Friend fields that only code in the same assembly
' can fill, because this class never assigns them. PropertyDescriptors returns the bindable
' properties in a fixed order for display and binding.
#If CONFIG <> "Base" Then
Namespace ProductInfo

  <Serializable()> _
  <ComponentModel.Description("Product Warehouse")> _
  Public Class ProductWarehouse
    Inherits API.Core.BusinessObject
    Implements API.ProductInfo.IProductWarehouse

#Region "Constructors"

    ''' <summary>
    ''' Empty body, so any setup comes from the base class's parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
      ' Passes Nothing for the row, so the object starts with no data row, unlike the overload
      ' below that supplies one.
      MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)

    End Sub


    Public Sub New(ByVal Schema As API.Core.ISchema)
      ' Builds the object from a schema rather than from a container and row, leaving the rest to
      ' the base class.
      MyBase.New(Schema)

    End Sub


#If TARGET_DB <> "INFORMIX" Then
    ''' <summary>
    ''' Serialization constructor for the Serializable attribute above; it exists only when
    ''' TARGET_DB is not INFORMIX, so deserializing this type on an INFORMIX build cannot use it.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)

    End Sub
#End If

#End Region

#Region "BusinessObject Implementation"

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names ProductWarehouses as the collection type for this object, and it should agree with
        ' the containers the constructors accept.
        Return GetType(ProductWarehouses)
      End Get
    End Property


#Region " Properties "

    Public Overridable Property OrganizationId() As String Implements API.ProductInfo.IProductWarehouse.OrganizationId
      Get
        ' The key string must match the name used in the Setter call below and in the sort list in
        ' PropertyDescriptors, because nothing ties the three together at compile time.
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property


    Public Overridable Property OrganizationUnitId() As String Implements API.ProductInfo.IProductWarehouse.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property


    Public Overridable Property WarehouseName() As String Implements API.ProductInfo.IProductWarehouse.WarehouseName
      Get
        Return CType(Getter("WarehouseName"), String)
      End Get
      Set(ByVal Value As String)
        Setter("WarehouseName", Value)
      End Set
    End Property


    Public Overridable Property PostalCode() As String Implements API.ProductInfo.IProductWarehouse.PostalCode
      Get
        Return CType(Getter("PostalCode"), String)
      End Get
      Set(ByVal Value As String)
        Setter("PostalCode", Value)
      End Set
    End Property


    Public Overridable Property WarehouseDescription() As String Implements API.ProductInfo.IProductWarehouse.WarehouseDescription
      Get
        Return CType(Getter("WarehouseDescription"), String)
      End Get
      Set(ByVal Value As String)
        Setter("WarehouseDescription", Value)
      End Set
    End Property


    Public Overridable Property PosFlag() As Boolean Implements API.ProductInfo.IProductWarehouse.PosFlag
      Get
        ' CType turns Nothing into False for a Boolean, so a flag that was never set reads as
        ' False rather than failing.
        Return CType(Getter("PosFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("PosFlag", Value)
      End Set
    End Property


    Public Overridable Property ValidateBinsFlag() As Boolean Implements API.ProductInfo.IProductWarehouse.ValidateBinsFlag
      Get
        Return CType(Getter("ValidateBinsFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ValidateBinsFlag", Value)
      End Set
    End Property


    ''' <summary>
    ''' No setter is declared, so callers of this type cannot change the audit fields AddedBy
    ''' through ChangedOn.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.ProductInfo.IProductWarehouse.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property


    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements API.ProductInfo.IProductWarehouse.AddedOn
      Get
        ' CType turns Nothing into Date's default value, so a missing timestamp reads as that
        ' minimum date rather than Nothing.
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedBy() As String Implements API.ProductInfo.IProductWarehouse.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property


    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements API.ProductInfo.IProductWarehouse.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property


    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ProductInfo.IProductWarehouse.ConcurrencyId
      Get
        ' Read-only like the audit fields, and an unset value reads as 0 through CType.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property


    Public Overridable Property ActiveFlag() As Boolean Implements API.ProductInfo.IProductWarehouse.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property


    ''' <summary>
    ''' Gets Bins
    ''' </summary>
    Public Overridable ReadOnly Property Bins() As API.ProductInfo.IProductWarehouseBins Implements API.ProductInfo.IProductWarehouse.Bins
      Get
        ' Whatever is stored under "Bins" must implement IProductWarehouseBins, or CType throws
        ' InvalidCastException on read.
        Return CType(Getter("Bins"), API.ProductInfo.IProductWarehouseBins)
      End Get
    End Property


#End Region

#End Region

#Region "Unique Schema Properties"

    ''' <summary>
    ''' Unique Identifier
    ''' </summary>
    Public Overridable Property WarehouseId() As String Implements API.ProductInfo.IProductWarehouse.WarehouseId
      Get
        Return CType(Getter("WarehouseId"), String)
      End Get
      Set(ByVal Value As String)
        ' The unique identifier stays settable, unlike the audit and concurrency fields.
        Setter("WarehouseId", Value)
      End Set
    End Property

#End Region

#Region "Implementation of child classes"

    ''' <summary>
    ''' CountryCode
    ''' </summary>
    Public Overridable Property CountryCode() As API.Core.ICode Implements API.ProductInfo.IProductWarehouse.CountryCode
      Get
        Return CType(Getter("CountryCode"), API.Core.ICode)
      End Get
      Set(ByVal Value As API.Core.ICode)
        Setter("CountryCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' CountryCode VALUE STRING
    ''' </summary>
    Public Property CountryCodeString() As String Implements API.ProductInfo.IProductWarehouse.CountryCodeString
      Get
        ' Reads the same "CountryCode" key as the property above, but passes True as a second
        ' argument and casts the result to String instead of ICode.
        Return CType(Getter("CountryCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' Resolves the text through CountryCode.List(Value).ToCodeObject and then assigns through
        ' the CountryCode property, so the text route also ends in Setter("CountryCode").
        CountryCode = CountryCode.List(Value).ToCodeObject
      End Set
    End Property


#End Region

#Region "Implementation of collections"
    ''' <summary>
    ''' This Friend field is the only storage for the property below, and it stays Nothing until
    ''' code in the same assembly assigns it, as do the other three order fields.
    ''' </summary>
    Friend _OrdersWithNoPackingSlip As API.Core.IShippingMaintenanceOrders
    Public Overridable ReadOnly Property OrdersWithNoPackingSlip As API.Core.IShippingMaintenanceOrders Implements API.ProductInfo.IProductWarehouse.OrdersWithNoPackingSlip
      Get
        Return _OrdersWithNoPackingSlip
      End Get
    End Property
    Friend _OrdersWithPackingSlipButNotInvoiced As API.Core.IShippingMaintenanceOrders
    Public Overridable ReadOnly Property OrdersWithPackingSlipButNotInvoiced As API.Core.IShippingMaintenanceOrders Implements API.ProductInfo.IProductWarehouse.OrdersWithPackingSlipButNotInvoiced
      Get
        Return _OrdersWithPackingSlipButNotInvoiced
      End Get
    End Property
    Friend _OrdersReadyForShipping As API.Core.IShippingMaintenanceOrders
    Public Overridable ReadOnly Property OrdersReadyForShipping As API.Core.IShippingMaintenanceOrders Implements API.ProductInfo.IProductWarehouse.OrdersReadyForShipping
      Get
        Return _OrdersReadyForShipping
      End Get
    End Property
    Friend _OrdersShipped As API.Core.IShippingMaintenanceOrders
    Public Overridable ReadOnly Property OrdersShipped As API.Core.IShippingMaintenanceOrders Implements API.ProductInfo.IProductWarehouse.OrdersShipped
      Get
        Return _OrdersShipped
      End Get
    End Property
#End Region

#Region " Relations "

    ''' <summary>
    ''' Gets Mapping_Master
    ''' </summary>
    Public Overridable ReadOnly Property MappingMaster() As API.InventoriedProductInfo.IINV610MappingMaster Implements API.ProductInfo.IProductWarehouse.MappingMaster
      Get
        Return CType(Getter("MappingMaster"), API.InventoriedProductInfo.IINV610MappingMaster)
      End Get
    End Property

    ''' <summary>
    ''' Gets Mappings
    ''' </summary>
    Public Overridable ReadOnly Property ShipViaMappings() As API.InventoriedProductInfo.IINV610ShipviaMappings Implements API.ProductInfo.IProductWarehouse.ShipViaMappings
      Get
        Return CType(Getter("ShipViaMappings"), API.InventoriedProductInfo.IINV610ShipviaMappings)
      End Get
    End Property
#End Region

    Public Overridable Function CreateNewMapping() As Boolean Implements API.ProductInfo.IProductWarehouse.CreateNewMapping
      ' Always throws, and because the function is Overridable a derived class can replace it.
      Throw New NotImplementedException(" CreateNewMapping is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function DeleteMapping() As Boolean Implements API.ProductInfo.IProductWarehouse.DeleteMapping
      ' Always throws, exactly as CreateNewMapping does.
      Throw New NotImplementedException(" DeleteMapping is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#Region " Property Descriptors "

    ''' <summary>
    ''' Return PropertyDescriptors in user defined order
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

      ' Only properties marked Bindable(True) pass this filter, so a property without that
      ' attribute is left out of the result whatever the sort list says.
      Dim filter As Attribute() = { _
       New ComponentModel.BindableAttribute(True)}

      ' New String(14) makes 15 slots, indexes 0 to 14, so adding a name here means raising that
      ' bound as well.
      Dim sorts As String() = New String(14) {}
      sorts(0) = "OrganizationId"
      sorts(1) = "OrganizationUnitId"
      sorts(2) = "WarehouseName"
      sorts(3) = "PostalCode"
      sorts(4) = "WarehouseDescription"
      sorts(5) = "PosFlag"
      sorts(6) = "ValidateBinsFlag"
      sorts(7) = "AddedBy"
      sorts(8) = "AddedOn"
      sorts(9) = "ChangedBy"
      sorts(10) = "ChangedOn"
      sorts(11) = "ConcurrencyId"
      sorts(12) = "ActiveFlag"
      sorts(13) = "WarehouseId"
      ' CountryCode is listed but CountryCodeString, Bins and the relation and order properties
      ' are not, so their place in the result depends on how Sort handles names missing from the
      ' list.
      sorts(14) = "CountryCode"

      ' Maps the interface to its concrete API type, fetches that type's bindable properties from
      ' App.TypeCache, and orders them by the sorts array.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductWarehouse)), filter).Sort(sorts)

    End Function

#End Region

  End Class

End Namespace
#End If
