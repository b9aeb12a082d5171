' Represents one contract-to-media link record as a business object whose typed properties all
' read and write named fields through the inherited Getter and Setter. Each constructor forwards
' its arguments unchanged to BusinessObject. ContainerType names the collection type that holds
' these objects. PropertyDescriptors gives a data-binding view of the interface's properties in a
' fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo
Imports System.Runtime.Serialization
Namespace AdvertisingInfo
<Serializable, Description("Advertising Contract Media")>
Public Class AdvertisingContractMedia
Inherits BusinessObject
Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia

#Region "Constructors"

Public Sub New()
End Sub

''' <summary>
''' Creates an object owned by a collection but with no backing DataRow, passing Nothing as the row
''' to the base.
''' </summary>
Public Sub New(ByVal Container As IBusinessObjectCollection)
   MyBase.New(Container, Nothing)
End Sub

''' <summary>
''' Binds the object to an existing DataRow, from which the base supplies field values.
''' </summary>
Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
   MyBase.New(Container, Row)
End Sub

Public Sub New(ByVal Schema As ISchema)
   MyBase.New(Schema)
End Sub

''' <summary>
''' Deserialization constructor used with the Serializable attribute, and the base restores the
''' state from info.
''' </summary>
Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
   MyBase.New(info, context)
End Sub

#End Region

#Region "Properties"

''' <summary>
''' Tells the base which collection type holds these objects.
''' </summary>
Public Overrides ReadOnly Property ContainerType As Type
   Get
      Return GetType(AdvertisingContractMediaList)
   End Get
End Property

#Region "Foreign Collections"

#End Region

#End Region

#Region " Property Definitions "

Public Overridable Property ContractMediaId As Long Implements API.AdvertisingInfo.IAdvertisingContractMedia.ContractMediaId
   Get
      ' Getter returns an Object keyed by field name, so CLng converts it, and a Nothing value
      ' becomes 0.
      Return CLng(Me.Getter("ContractMediaId"))
   End Get
   Set(ByVal Value As Long)
      Me.Setter("ContractMediaId", Value)
   End Set
End Property

Public Overridable Property ContractId As Long Implements API.AdvertisingInfo.IAdvertisingContractMedia.ContractId
   Get
      Return CLng(Me.Getter("ContractId"))
   End Get
   Set(ByVal Value As Long)
      Me.Setter("ContractId", Value)
   End Set
End Property

Public Overridable Property MediaCode As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.MediaCode
   Get
      ' CStr passes a Nothing value through as Nothing rather than an empty string.
      Return CStr(Me.Getter("MediaCode"))
   End Get
   Set(ByVal Value As String)
      Me.Setter("MediaCode", Value)
   End Set
End Property

Public Overridable Property OrganizationId As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.OrganizationId
   Get
      Return CStr(Me.Getter("OrganizationId"))
   End Get
   Set(ByVal Value As String)
      Me.Setter("OrganizationId", Value)
   End Set
End Property

Public Overridable Property OrganizationUnitId As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.OrganizationUnitId
   Get
      Return CStr(Me.Getter("OrganizationUnitId"))
   End Get
   Set(ByVal Value As String)
      Me.Setter("OrganizationUnitId", Value)
   End Set
End Property

Public Overridable Property MediaDescription As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.MediaDescription
   Get
      Return CStr(Me.Getter("MediaDescription"))
   End Get
   Set(ByVal Value As String)
      Me.Setter("MediaDescription", Value)
   End Set
End Property

''' <summary>
''' The audit fields and ConcurrencyId have no setter here, so their values only arrive through the
''' base's Getter.
''' </summary>
Public Overridable ReadOnly Property AddedBy As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.AddedBy
   Get
      Return CStr(Me.Getter("AddedBy"))
   End Get
End Property

Public Overridable ReadOnly Property AddedOn As Date Implements API.AdvertisingInfo.IAdvertisingContractMedia.AddedOn
   Get
      ' CDate of a Nothing value gives the default Date rather than failing.
      Return CDate(Me.Getter("AddedOn"))
   End Get
End Property

Public Overridable ReadOnly Property ChangedBy As String Implements API.AdvertisingInfo.IAdvertisingContractMedia.ChangedBy
   Get
      Return CStr(Me.Getter("ChangedBy"))
   End Get
End Property

Public Overridable ReadOnly Property ChangedOn As Date Implements API.AdvertisingInfo.IAdvertisingContractMedia.ChangedOn
   Get
      Return CDate(Me.Getter("ChangedOn"))
   End Get
End Property

Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.AdvertisingInfo.IAdvertisingContractMedia.ConcurrencyId
   Get
      Return CLng(Me.Getter("ConcurrencyId"))
   End Get
End Property

Public Overridable ReadOnly Property Media As IAdvertisingMedia Implements API.AdvertisingInfo.IAdvertisingContractMedia.Media
   Get
      ' CType of a Nothing value yields Nothing, so callers must handle a missing Media.
      Return CType(Me.Getter("Media"), IAdvertisingMedia)
   End Get
End Property

#End Region

#Region " Property Definitions "

Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
   Dim attributes As Attribute()
   Dim descriptors As PropertyDescriptorCollection
   ' Eleven slots, indexes 0 to 10, one for each scalar property above, and Media is not among
   ' them.
   Dim sortOrder(10) As String
   attributes = New Attribute(0) {}
   sortOrder(0) = "ContractMediaId"
   sortOrder(1) = "ContractId"
   sortOrder(2) = "MediaCode"
   sortOrder(3) = "OrganizationId"
   sortOrder(4) = "OrganizationUnitId"
   sortOrder(5) = "MediaDescription"
   sortOrder(6) = "AddedBy"
   sortOrder(7) = "AddedOn"
   sortOrder(8) = "ChangedBy"
   sortOrder(9) = "ChangedOn"
   sortOrder(10) = "ConcurrencyId"
   ' The single-element filter keeps only properties marked Bindable(True).
   attributes(0) = New BindableAttribute(True)
   ' Resolves the API type registered for the interface, then asks the shared type cache for its
   ' properties matching the filter.
   descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.AdvertisingInfo.IAdvertisingContractMedia)), attributes)
   ' Sort with a name array puts the listed properties first in this order, and any other returned
   ' property follows alphabetically.
   Return descriptors.Sort(sortOrder)
End Function

#End Region

End Class
End Namespace
