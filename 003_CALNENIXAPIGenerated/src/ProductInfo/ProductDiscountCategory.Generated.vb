' Represents one product discount category row. Every property reads or writes through the base
' Getter and Setter, keyed by a string that matches a property Name in the schema built by
' ProductDiscountCategories. ContainerType ties each item back to that collection type. Only the
' key fields and ActiveFlag can be set here; the audit and concurrency values are read-only.
' PropertyDescriptors supplies the bindable properties in a fixed display order.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo

  <Global.System.Serializable(), _
   System.ComponentModel.Description("Product Discount Category")> _
  Public Class ProductDiscountCategory
    Inherits BusinessObject
    Implements IProductDiscountCategory

#Region " Constructors "
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' The item is tied to its container with no DataRow, whereas the next overload passes an
      ' existing row.
      MyBase.New(Container, Nothing)
    End Sub
    Public Sub New( _
      ByVal Container As IBusinessObjectCollection, _
      ByVal Row As DataRow _
   )
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Settings "
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This links the item to the collection class whose InitializeSchema defines the fields
        ' read by Getter and written by Setter.
        Return GetType(ProductDiscountCategories)
      End Get
    End Property

#End Region

#Region " IProductDiscountCategory Implementation "
    Public Overridable Property OrganizationId As String Implements IProductDiscountCategory.OrganizationId
      Get
        ' The key passed to Getter and Setter must equal a schema property Name exactly.
        ' "OrganizationId" matches the Name set in the collection's schema.
        Return Getter("OrganizationId")
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
    Public Overridable Property OrganizationUnitId As String Implements IProductDiscountCategory.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    Public Overridable Property ProductId As Long Implements IProductDiscountCategory.ProductId
      Get
        Return Getter("ProductId")
      End Get
      Set(Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property
    Public Overridable Property DiscountCategoryCode As String Implements IProductDiscountCategory.DiscountCategoryCode
      Get
        Return Getter("DiscountCategoryCode")
      End Get
      Set(Value As String)
        Setter("DiscountCategoryCode", Value)
      End Set
    End Property
    Public Overridable Property ActiveFlag As Boolean Implements IProductDiscountCategory.ActiveFlag
      Get
        Return Getter("ActiveFlag")
      End Get
      Set(Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' This class has no setter for AddedBy, AddedOn, ChangedBy, ChangedOn or ConcurrencyId. These
    ''' values are only read here.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IProductDiscountCategory.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property
    Public Overridable ReadOnly Property AddedOn As DateTime Implements IProductDiscountCategory.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String Implements IProductDiscountCategory.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As DateTime Implements IProductDiscountCategory.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IProductDiscountCategory.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' The method returns the bindable properties of the item type, sorted into the order given by
    ''' aSort.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
      ' Dim oAttributes(0) makes an array with one slot, which holds the Bindable(True) attribute
      ' used to choose the properties.
      Dim oAttributes(0) As System.Attribute
      Dim oProps As ComponentModel.PropertyDescriptorCollection
      ' An upper bound of 9 gives ten slots, one for each of the ten properties, listed in schema
      ' order.
      Dim aSort(9) As String
      aSort(0) = "OrganizationId"
      aSort(1) = "OrganizationUnitId"
      aSort(2) = "ProductId"
      aSort(3) = "DiscountCategoryCode"
      aSort(4) = "ActiveFlag"
      aSort(5) = "AddedBy"
      aSort(6) = "AddedOn"
      aSort(7) = "ChangedBy"
      aSort(8) = "ChangedOn"
      aSort(9) = "ConcurrencyId"
      oAttributes(0) = New System.ComponentModel.BindableAttribute(True)
      oProps = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductDiscountCategory)), oAttributes)
      ' PropertyDescriptorCollection.Sort puts the properties named in aSort first, in array
      ' order. Reordering the entries changes the order seen by bound controls.
      Return oProps.Sort(aSort)
    End Function
#End Region

  End Class

End Namespace
