' Exposes one free-shipping text record, holding web and mobile text lines, display dates,
' organization keys and audit fields, as a business object built on BusinessObject. Every property
' reads or writes its value by passing its own name as the key to the inherited Getter and Setter,
' and casts what Getter returns to the declared type. The constructors only forward to the base
' constructor with the same shape. ContainerType ties the object to OrderFreeShippingTextList.
' PropertyDescriptors builds bindable property descriptors for the interface in a fixed column
' order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
  ''' <summary>
  ''' Serializable goes with the constructor taking SerializationInfo and StreamingContext, which
  ''' hands the serialized state straight to the base.
  ''' </summary>
  <Serializable()>
  <System.ComponentModel.Description("Order Free Shipping Text")>
  Public Class OrderFreeShippingText
    Inherits BusinessObject
    Implements IOrderFreeShippingText

    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' The typed Nothing makes overload resolution pick the base constructor that takes a
      ' container and a DataRow, and passes no row to it.
      MyBase.new(Container, CType(Nothing, DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Reports OrderFreeShippingTextList as the collection type that holds this object.
        Return GetType(OrderFreeShippingTextList)
      End Get
    End Property


    ''' <summary>
    ''' Each key string must match the property name exactly, and must match the matching entry in
    ''' the sort array in PropertyDescriptors, or reads, writes and column ordering drift apart.
    ''' </summary>
    Public Overridable Property FreeShippingTextId() As Int64 Implements IOrderFreeShippingText.FreeShippingTextId
      Get
        ' If Getter returns Nothing, CType gives the type's default here, so 0 for Int64, False
        ' for Boolean and the zero Date for Date properties, rather than failing.
        Return CType(Getter("FreeShippingTextId"), Int64)
      End Get
      Set(Value As Int64)
        Setter("FreeShippingTextId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements IOrderFreeShippingText.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IOrderFreeShippingText.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' ActiveFlag has no Set in this class, so callers of the class or the interface cannot assign
    ''' it through this property.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements IOrderFreeShippingText.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
    End Property

    ''' <summary>
    ''' The begin and end dates are stored independently; nothing here checks that the begin date
    ''' falls before the end date.
    ''' </summary>
    Public Overridable Property WebDisplayBeginDate() As Date Implements IOrderFreeShippingText.WebDisplayBeginDate
      Get
        Return CType(Getter("WebDisplayBeginDate"), Date)
      End Get
      Set(Value As Date)
        Setter("WebDisplayBeginDate", Value)
      End Set
    End Property

    Public Overridable Property WebDisplayEndDate() As Date Implements IOrderFreeShippingText.WebDisplayEndDate
      Get
        Return CType(Getter("WebDisplayEndDate"), Date)
      End Get
      Set(Value As Date)
        Setter("WebDisplayEndDate", Value)
      End Set
    End Property

    Public Overridable Property WebLine1Text() As String Implements IOrderFreeShippingText.WebLine1Text
      Get
        Return CType(Getter("WebLine1Text"), String)
      End Get
      Set(Value As String)
        Setter("WebLine1Text", Value)
      End Set
    End Property

    Public Overridable Property WebLine2Text() As String Implements IOrderFreeShippingText.WebLine2Text
      Get
        Return CType(Getter("WebLine2Text"), String)
      End Get
      Set(Value As String)
        Setter("WebLine2Text", Value)
      End Set
    End Property

    Public Overridable Property WebShippingDetailUrl() As String Implements IOrderFreeShippingText.WebShippingDetailUrl
      Get
        Return CType(Getter("WebShippingDetailUrl"), String)
      End Get
      Set(Value As String)
        Setter("WebShippingDetailUrl", Value)
      End Set
    End Property

    Public Overridable Property MobileLine1Text() As String Implements IOrderFreeShippingText.MobileLine1Text
      Get
        Return CType(Getter("MobileLine1Text"), String)
      End Get
      Set(Value As String)
        Setter("MobileLine1Text", Value)
      End Set
    End Property

    Public Overridable Property MobileLine2Text() As String Implements IOrderFreeShippingText.MobileLine2Text
      Get
        Return CType(Getter("MobileLine2Text"), String)
      End Get
      Set(Value As String)
        Setter("MobileLine2Text", Value)
      End Set
    End Property

    Public Overridable Property MobileShippingDetailUrl() As String Implements IOrderFreeShippingText.MobileShippingDetailUrl
      Get
        Return CType(Getter("MobileShippingDetailUrl"), String)
      End Get
      Set(Value As String)
        Setter("MobileShippingDetailUrl", Value)
      End Set
    End Property

    Public Overridable Property AddedBy() As String Implements IOrderFreeShippingText.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
      Set(Value As String)
        Setter("AddedBy", Value)
      End Set
    End Property

    Public Overridable Property AddedOn() As Date Implements IOrderFreeShippingText.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
      Set(Value As Date)
        Setter("AddedOn", Value)
      End Set
    End Property

    Public Overridable Property ChangedBy() As String Implements IOrderFreeShippingText.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
      Set(Value As String)
        Setter("ChangedBy", Value)
      End Set
    End Property

    Public Overridable Property ChangedOn() As Date Implements IOrderFreeShippingText.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
      Set(Value As Date)
        Setter("ChangedOn", Value)
      End Set
    End Property

    ''' <summary>
    ''' Stored and read like every other field; this class does not compare or increment the value
    ''' itself.
    ''' </summary>
    Public Overridable Property ConcurrencyId() As Int64 Implements IOrderFreeShippingText.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Int64)
      End Get
      Set(Value As Int64)
        Setter("ConcurrencyId", Value)
      End Set
    End Property

    ''' <summary>
    ''' OrgUnitInfo is read-only and fetched by key like the columns, but it is absent from the sort
    ''' array in PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property OrgUnitInfo() As IApplicationOrganizationUnit Implements IOrderFreeShippingText.OrgUnitInfo
      Get
        Return CType(Getter("OrgUnitInfo"), IApplicationOrganizationUnit)
      End Get
    End Property

    ''' <summary>
    ''' Builds descriptors from the API type that App maps to IOrderFreeShippingText, not from this
    ''' class directly, so a different registered type changes what is returned.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The names give the display order of the columns; a property added to the class also needs
      ' adding here to get a fixed position.
      Dim sort As String() = {"FreeShippingTextId",
                              "OrganizationId",
                              "OrganizationUnitId",
                              "ActiveFlag",
                              "WebDisplayBeginDate",
                              "WebDisplayEndDate",
                              "WebLine1Text",
                              "WebLine2Text",
                              "WebShippingDetailUrl",
                              "MobileLine1Text",
                              "MobileLine2Text",
                              "MobileShippingDetailUrl",
                              "AddedBy",
                              "AddedOn",
                              "ChangedBy",
                              "ChangedOn",
                              "ConcurrencyId"}
      ' A one-element array holding BindableAttribute(True) is passed to GetProperties together
      ' with the mapped type.
      Dim atts(0) As Attribute
      atts(0) = New System.ComponentModel.BindableAttribute(True)
      Dim Props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderFreeShippingText)), atts)
      ' Sort returns a new collection with the named descriptors first, in array order, and any
      ' unnamed ones after them, such as OrgUnitInfo if it is present; Props itself is left
      ' unchanged.
      Return Props.Sort(sort)
    End Function

  End Class
End Namespace
