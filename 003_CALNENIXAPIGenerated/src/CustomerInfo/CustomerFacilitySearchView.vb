' Exposes one row of the customer facility search view as a business object, with every property
' value read or written by name through the inherited Getter and Setter. Those names match the
' property names that CustomerFacilitySearchViewList registers in its schema. ContainerType links
' each item back to that list type. The shared PropertyDescriptors function fixes the order in
' which the twelve interface properties appear in a property grid.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX

Namespace CustomerInfo
<Serializable()> _
<Description("Customer Facility Search View")> _
Public Class CustomerFacilitySearchView
  Inherits BusinessObject
  Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView
#Region " Constructors "

  ''' <summary>
  ''' Adds no setup of its own; only the implicit base parameterless constructor runs.
  ''' </summary>
  Sub New()

  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing as the row, so the object is tied to its container without values from a
    ' DataRow.
    MyBase.New(Container, Nothing)
  End Sub

  Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    ' The row is handed to the base unchanged, together with the owning collection.
    MyBase.New(Container, Row)
  End Sub

  Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub
  Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ' Deserialization constructor; restoring state is left wholly to the base constructor with the
    ' same signature.
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Metadata "
  Public Overrides ReadOnly Property ContainerType As System.Type
    Get
      ' Returns the list class rather than this class, so code holding an item can reach the
      ' collection type that builds its schema.
      Return GetType(CustomerFacilitySearchViewList)
    End Get
  End Property
#End Region
#Region "Public Properties"

  <Description("Facility Master Customer")>
 Public Overridable ReadOnly Property FacilityMasterCustomer As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.FacilityMasterCustomer
    Get
      ' The key string is matched to the Name given to the schema property in
      ' CustomerFacilitySearchViewList.InitializeSchema, so both sides have to change together.
      Return Getter(Of String)("FacilityMasterCustomer")
    End Get

  End Property

  <Description("Facility Sub Customer")>
 Public Overridable ReadOnly Property FacilitySubCustomer As Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.FacilitySubCustomer
    Get
      ' Typed as Integer, and the schema bounds this key to -999 through 999.
      Return Getter(Of Integer)("FacilitySubCustomer")
    End Get

  End Property

  <Description("Facility Search Name")>
 Public Overridable ReadOnly Property FacilitySearchName As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.FacilitySearchName
    Get
      Return Getter(Of String)("FacilitySearchName")
    End Get

  End Property

  <Description("City")>
 Public Overridable ReadOnly Property City As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.City
    Get
      Return Getter(Of String)("City")
    End Get

  End Property

  <Description("Status")>
 Public Overridable ReadOnly Property Status As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.Status
    Get
      ' Boolean here; the list's schema registers this column with TypeRef YES_NO.
      Return Getter(Of Boolean)("Status")
    End Get

  End Property

  <Description("Contact Search Name")>
 Public Overridable ReadOnly Property ContactSearchName As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.ContactSearchName
    Get
      Return Getter(Of String)("ContactSearchName")
    End Get

  End Property

  <Description("Contact Master Customer")>
 Public Overridable ReadOnly Property ContactMasterCustomer As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.ContactMasterCustomer
    Get
      Return Getter(Of String)("ContactMasterCustomer")
    End Get

  End Property

  <Description("Contact Sub Customer")>
 Public Overridable ReadOnly Property ContactSubCustomer As Integer Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.ContactSubCustomer
    Get
      Return Getter(Of Integer)("ContactSubCustomer")
    End Get

  End Property


  Public Overridable Property Country As ICode Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.Country
    Get
      ' The schema registers Country as a CodeProperty of type CountryCode, so the value comes
      ' back as an ICode object rather than text.
      Return Getter(Of ICode)("Country")
    End Get

    Set(ByVal Value As ICode)
      Setter("Country", Value)
    End Set

  End Property

  ''' <summary>
  ''' Marked Bindable(False), unlike the interface properties, and left out of the names
  ''' PropertyDescriptors orders.
  ''' </summary>
  <Bindable(False)> _
 Public Property CountryString() As String
    Get
      Return Getter(Of String)("Country", True)
    End Get
    Set(ByVal Value As String)
      ' Looks the text up through the List reachable from the current Country value, then converts
      ' the match with ToCodeObject. Me.Country is dereferenced without a check, so it must
      ' already hold a code object before this setter is used.
      Me.Country = Me.Country.List(Value).ToCodeObject
    End Set
  End Property


  <Description("Facility Label Name")>
 Public Overridable Property FacilityLabelName As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.FacilityLabelName
    Get
      Return Getter(Of String)("FacilityLabelName")
    End Get

    Set(ByVal Value As String)
      Setter("FacilityLabelName", Value)
    End Set
  End Property

  <Description("Contact Last First Name")>
 Public Overridable Property ContactLastFirstName As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.ContactLastFirstName
    Get
      Return Getter(Of String)("ContactLastFirstName")
    End Get

    Set(ByVal Value As String)
      Setter("ContactLastFirstName", Value)
    End Set
  End Property

  <Description("State")>
 Public Overridable Property State As String Implements CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView.State
    Get
      Return Getter(Of String)("State")
    End Get

    Set(ByVal Value As String)
      Setter("State", Value)
    End Set
  End Property

#End Region

#Region "Reflection"

  ''' <summary>
  ''' Use custom property descriptors to control sort order of the properties in the property grid.
  ''' </summary>
  ''' <returns>PropertyDescriptorCollection</returns>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim R() As String
    Dim ReadOnlyAttribute() As Attribute
    Dim p As System.ComponentModel.PropertyDescriptorCollection
    ' ReDim R(11) gives indices 0 to 11, one slot for each of the twelve names below, so adding a
    ' property means raising this bound as well.
    ReDim R(11)
    ReDim ReadOnlyAttribute(0)

    R(0) = "FacilityMasterCustomer"
    R(1) = "FacilitySubCustomer"
    R(2) = "FacilitySearchName"
    R(3) = "City"
    R(4) = "Status"
    R(5) = "ContactSearchName"
    R(6) = "ContactMasterCustomer"
    R(7) = "ContactSubCustomer"
    R(8) = "Country"
    R(9) = "FacilityLabelName"
    R(10) = "ContactLastFirstName"
    R(11) = "State"

    ' Despite the variable name, the single filter attribute is BindableAttribute(True), passed as
    ' the attribute filter to App.TypeCache.GetProperties.
    ReadOnlyAttribute(0) = New System.ComponentModel.BindableAttribute(True)
    ' Sort(R) puts the named descriptors first, in the order of R, followed by any others. For
    ' example, FacilityMasterCustomer comes first and State twelfth.
    p = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerFacilitySearchView)), ReadOnlyAttribute).Sort(R)
    Return p
  End Function

#End Region

End Class

End Namespace
