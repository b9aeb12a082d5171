' Represents one digital content delivery product as a business object, with each property reading
' or writing a named field through the inherited Getter and Setter. The field names match the
' entries that DigitalContentDeliveryProducts builds in InitializeSchema, which map them to
' columns of ECD_PRODUCT, and ContainerType points back at that collection. The shared
' PropertyDescriptors here is the method that the collection's own PropertyDescriptors finds and
' invokes by reflection.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace DigitalContentDeliveryInfo
<Serializable()> _
<Description("Digital Content Delivery Product")> _
Public Class DigitalContentDeliveryProduct
  Inherits BusinessObject
  Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct

#Region " Constructors "
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Used when the item belongs to a collection but has no DataRow yet.
  ''' </summary>
  Public Sub New(ByVal Container As global.CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As global.CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      Return GetType(DigitalContentDeliveryProducts)
    End Get
  End Property

  ''' <summary>
  ''' In the collection's schema ProductId is key position 1, is required, and is limited to 0
  ''' through 999999999999.
  ''' </summary>
  Public Overridable Property ProductId As Long Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.ProductId
    Get
      Return Getter("ProductId")
    End Get
    Set(value As Long)
      Setter("ProductId", value)
    End Set
  End Property

  ''' <summary>
  ''' The schema caps ISBN at 20 characters.
  ''' </summary>
  Public Overridable Property ISBN As String Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.ISBN
    Get
      Return Getter("ISBN")
    End Get
    Set(value As String)
      Setter("ISBN", value)
    End Set
  End Property

  ''' <summary>
  ''' These audit and concurrency fields are read-only here, and the schema marks their entries with
  ''' the Read access modifier.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.AddedBy
    Get
      Return Getter("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.AddedOn
    Get
      Return Getter("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.ChangedBy
    Get
      Return Getter("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.ChangedOn
    Get
      Return Getter("ChangedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As Long Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.ConcurrencyId
    Get
      Return Getter("ConcurrencyId")
    End Get
  End Property

  ''' <summary>
  ''' PreorderAvailableDate comes last both in the schema and in PropertyList below, after the audit
  ''' fields, so bound views that use PropertyDescriptors show it last.
  ''' </summary>
  Public Overridable Property PreorderAvailableDate As Date Implements global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct.PreorderAvailableDate
    Get
      Return Getter("PreorderAvailableDate")
    End Get
    Set(value As Date)
      Setter("PreorderAvailableDate", value)
    End Set
  End Property

  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' Resolves the concrete class for the interface and keeps only properties that pass the
    ' BindableAttribute(True) filter.
    Dim Result As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliveryProduct)), New System.Attribute() {New BindableAttribute(True)})
    ' Names here must match the property names exactly, because Sort places only the descriptors
    ' it can find by these names.
    Dim PropertyList As String() = {"ProductId", "ISBN", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "PreorderAvailableDate"}

    'order of the property collection
    Return Result.Sort(PropertyList)
  End Function
End Class
End Namespace
