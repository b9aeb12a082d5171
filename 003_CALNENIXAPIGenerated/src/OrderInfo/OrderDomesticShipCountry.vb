Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX

Namespace OrderInfo
''' <summary>
''' Order Domestic Ship Country
''' </summary>
''' <remarks></remarks>
<Serializable()> _
<System.ComponentModel.Description("Order Domestic Ship Country")> _
Public Class OrderDomesticShipCountry
  Inherits Core.BusinessObject
  Implements API.OrderInfo.IOrderDomesticShipCountry

  #Region "Constructors and Create"
  Public Sub New()
    MyBase.New()
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal Schema As API.Core.ISchema)
    MyBase.New(Schema)
    ' Do not write any code here. Use InitializeClass() to add your own initialization code.
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Ties this item to its collection class, so a container created for the item is an
      ' OrderDomesticShipCountries.
      Return GetType(OrderDomesticShipCountries)
    End Get
  End Property
  #End Region

  #Region "Public Functions and Properties"
  ''' <summary>
  ''' Organization
  ''' </summary>
  ''' <remarks>This value property displays the organization ID.</remarks>
  Public Overridable Property OrganizationId() As System.String Implements API.OrderInfo.IOrderDomesticShipCountry.OrganizationId
    Get
      Return CStr(Getter("OrganizationId"))
    End Get
    Set(ByVal Value As System.String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Org Unit
  ''' </summary>
  ''' <remarks>This value property displays the Org Unit ID.</remarks>
  Public Overridable Property OrganizationUnitId() As System.String Implements API.OrderInfo.IOrderDomesticShipCountry.OrganizationUnitId
    Get
      Return CStr(Getter("OrganizationUnitId"))
    End Get
    Set(ByVal Value As System.String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Country
  ''' </summary>
  ''' <remarks>This value property displays the country code.</remarks>
  Public Overridable Property CountryCode() As System.String Implements API.OrderInfo.IOrderDomesticShipCountry.CountryCode
    Get
      Return CStr(Getter("CountryCode"))
    End Get
    Set(ByVal Value As System.String)
      Setter("CountryCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' Added by
  ''' </summary>
  ''' <remarks>This value property displays the name of the person who created the record.</remarks>
  Public Overridable ReadOnly Property AddedBy() As System.String Implements API.OrderInfo.IOrderDomesticShipCountry.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  ''' <summary>
  ''' Added on
  ''' </summary>
  ''' <remarks>This value property displays the date the record was added.</remarks>
  Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements API.OrderInfo.IOrderDomesticShipCountry.AddedOn
    Get
      ' If Getter returns Nothing, CDate yields the default Date (DateTime.MinValue) instead of
      ' failing. ChangedOn behaves the same way.
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  ''' <summary>
  ''' Modified by
  ''' </summary>
  ''' <remarks>This value property displays the name of the last person to modify the record.</remarks>
  Public Overridable ReadOnly Property ChangedBy() As System.String Implements API.OrderInfo.IOrderDomesticShipCountry.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  ''' <summary>
  ''' Modified on
  ''' </summary>
  ''' <remarks>This value property displays the date the record was last modified.</remarks>
  Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements API.OrderInfo.IOrderDomesticShipCountry.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  ''' <summary>
  ''' Concurrency ID
  ''' </summary>
  ''' <remarks>This value property displays the concurrency ID.</remarks>
  Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements API.OrderInfo.IOrderDomesticShipCountry.ConcurrencyId
    Get
      ' If Getter returns Nothing, CLng yields 0.
      Return CLng(Getter("ConcurrencyId"))
    End Get
  End Property

  ''' <summary>
  ''' Country Code Info
  ''' </summary>
  ''' <remarks>This list property displays the country code information.</remarks>
  Public Overridable ReadOnly Property CountryCodeInfo() As API.ApplicationInfo.IApplicationCountry Implements API.OrderInfo.IOrderDomesticShipCountry.CountryCodeInfo
    Get
      ' This can be Nothing when no country matches, because the relationship allows zero rows.
      Return DirectCast(Getter("CountryCodeInfo"), API.ApplicationInfo.IApplicationCountry)
    End Get
  End Property
#End Region

#Region "Shared Functions"
Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim SortedProperties As PropertyDescriptorCollection
    ' Dim (7) creates 8 slots, indexes 0 to 7. Adding a name to this list needs the bound raised
    ' as well.
    Dim SortedPropertyNames(7) As String
    Dim ListOfAttributes(0) As Attribute
    SortedPropertyNames(0) = "OrganizationId"
    SortedPropertyNames(1) = "OrganizationUnitId"
    SortedPropertyNames(2) = "CountryCode"
    SortedPropertyNames(3) = "AddedBy"
    SortedPropertyNames(4) = "AddedOn"
    SortedPropertyNames(5) = "ChangedBy"
    SortedPropertyNames(6) = "ChangedOn"
    ' CountryCodeInfo is not named, so Sort places it after these eight, with any other unnamed
    ' properties ordered by name.
    SortedPropertyNames(7) = "ConcurrencyId"
    ' Only properties carrying Bindable(True) are requested, so this list is the set shown for
    ' data binding.
    ListOfAttributes(0) = New BindableAttribute(True)
    Dim ObjType As Type = [Global].App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDomesticShipCountry))

    'Do not pass Me.GetType above as it will not return the values in the Shared portion of our class, it will return the base class instead.

    SortedProperties = [Global].App.TypeCache.GetProperties(ObjType, ListOfAttributes)
    ' Sort returns a new collection and does not reorder the one it is called on, so the result
    ' must be reassigned.
    SortedProperties = SortedProperties.Sort(SortedPropertyNames)

    Return SortedProperties
  End Function
#End Region
End Class
End Namespace
