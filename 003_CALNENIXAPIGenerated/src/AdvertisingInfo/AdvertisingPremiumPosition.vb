' Represents one premium position record as a business object whose typed properties read and
' write named fields through the base class's Getter and Setter. The constructors only forward to
' BusinessObject: empty, inside a collection with or without a DataRow, from a schema, or during
' deserialization. ContainerType links each instance to the AdvertisingPremiumPositions collection
' type. PropertyDescriptors returns the interface's bindable properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.BusinessProcesses
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared

Namespace AdvertisingInfo

  ''' <summary>
  ''' Serializable, together with the SerializationInfo constructor below, lets instances pass
  ''' through runtime serialization.
  ''' </summary>
  <Serializable, _
  Description("Advertising Premium Position")> _
  Public Class AdvertisingPremiumPosition : Inherits BusinessObject : Implements IAdvertisingPremiumPosition

#Region " Constructors "

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)

      ' Same as the two-argument overload, with Nothing passed as the row.
      MyBase.New(Container, Nothing)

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

#End Region

    ''' <summary>
    ''' Names the collection class that holds instances of this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(AdvertisingPremiumPositions)
      End Get
    End Property

#Region " Properties "

    Public Overridable Property PremiumPositionCode() As String Implements IAdvertisingPremiumPosition.PremiumPositionCode
      Get
        ' Getter returns Object, so each property converts with CStr, CBool, CDec, CDate or CLng,
        ' and a stored value that cannot convert raises InvalidCastException here.
        Return CStr(Getter("PremiumPositionCode"))
      End Get
      Set(ByVal Value As String)
        Setter("PremiumPositionCode", Value)
      End Set
    End Property

    Public Overridable Property Description() As String Implements IAdvertisingPremiumPosition.Description
      Get
        Return CStr(Getter("Description"))
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    Public Overridable Property EnableForPrintProductFlag() As Boolean Implements IAdvertisingPremiumPosition.EnableForPrintProductFlag
      Get
        ' The print, web and all-products flags are stored independently, and nothing here keeps
        ' them consistent with each other.
        Return CBool(Getter("EnableForPrintProductFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("EnableForPrintProductFlag", Value)
      End Set
    End Property

    Public Overridable Property EnableForWebProductFlag() As Boolean Implements IAdvertisingPremiumPosition.EnableForWebProductFlag
      Get
        Return CBool(Getter("EnableForWebProductFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("EnableForWebProductFlag", Value)
      End Set
    End Property

    Public Overridable Property EnableForAllProductsFlag() As Boolean Implements IAdvertisingPremiumPosition.EnableForAllProductsFlag
      Get
        Return CBool(Getter("EnableForAllProductsFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("EnableForAllProductsFlag", Value)
      End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements IAdvertisingPremiumPosition.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    Public Overridable Property MaxAvailablePagePercent() As Decimal Implements IAdvertisingPremiumPosition.MaxAvailablePagePercent
      Get
        ' The value is stored as given; this setter checks no percent range.
        Return CDec(Getter("MaxAvailablePagePercent"))
      End Get
      Set(ByVal Value As Decimal)
        Setter("MaxAvailablePagePercent", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have getters only, so callers of this class cannot assign
    ''' them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisingPremiumPosition.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IAdvertisingPremiumPosition.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisingPremiumPosition.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IAdvertisingPremiumPosition.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisingPremiumPosition.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable ReadOnly Property Products() As IAdvertisingProducts Implements IAdvertisingPremiumPosition.Products
      Get
        ' CType fails if the stored value is not an IAdvertisingProducts.
        Return CType(Getter("Products"), IAdvertisingProducts)
      End Get
    End Property

#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim attributes As Attribute()
      Dim properties As PropertyDescriptorCollection
      ' names(11) declares twelve slots, indexes 0 to 11, one for each entry assigned below.
      Dim names(11) As String

      attributes = New Attribute(0) {}

      names(0) = "PremiumPositionCode"
      names(1) = "Description"
      names(2) = "EnableForPrintProductFlag"
      names(3) = "EnableForWebProductFlag"
      names(4) = "EnableForAllProductsFlag"
      names(5) = "ActiveFlag"
      names(6) = "MaxAvailablePagePercent"
      names(7) = "AddedBy"
      names(8) = "AddedOn"
      names(9) = "ChangedBy"
      names(10) = "ChangedOn"
      names(11) = "ConcurrencyId"

      ' With BindableAttribute(True) as the only filter, only properties marked bindable are
      ' returned.
      attributes(0) = New BindableAttribute(True)

      ' The interface is first mapped to its concrete API type, whose properties are then read
      ' through the shared type cache.
      properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IAdvertisingPremiumPosition)), attributes)

      ' Sort puts the listed names first, in the order above, and sorts any other returned
      ' properties, such as Products, alphabetically after them.
      Return properties.Sort(names)

    End Function

  End Class

End Namespace
