Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace FundRaisingInfo

  <Serializable(), System.ComponentModel.Description("FundRaising Generic Product Map")>
  Public Class FundRaisingGenericProductMap
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap

    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Builds the object over an existing data row held by the given collection.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization uses this constructor, which hands the stored state to the base class.
    ''' Removing it would stop saved instances from loading.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Reports this concrete class, not the interface, as the container type.
        Return GetType(FundRaisingGenericProductMap)
      End Get
    End Property

    ''' <summary>
    ''' This is the system generated primary key for FundRaisingGenericProductMap table 
    '''  Data Type: Long
    ''' </summary>
    Public Overridable Property FundRaisingGenericProductMapId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.FundRaisingGenericProductMapId
      Get
        ' Each accessor reaches its stored field by this string key. Renaming the property without
        ' the key leaves it reading the old field.
        Return Getter("FundRaisingGenericProductMapId")
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingGenericProductMapId", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is the code of the organization under which the fund raising are created. 
    '''  Data Type: String
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is the code of the chapter/unit, thro' which the fund raising is belongs to. 
    '''  Data Type: String
    ''' </summary>
    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is  the web donation page type code that will get associated with the web donation pages of FundRaising event. 
    '''  Data Type: Code
    ''' </summary>
    Public Overridable Property WebDonationTypeCode As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.WebDonationTypeCode
      Get
        Return Getter("WebDonationTypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("WebDonationTypeCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' This property is not Overridable and not part of the interface, so callers holding the
    ''' interface type cannot reach it.
    ''' </summary>
    Public Property WebDonationTypeCodeString As String
      Get
        ' Reads the same stored field, "WebDonationTypeCode", as the typed property, so the text
        ' and the code object always reflect one value.
        Return Getter("WebDonationTypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' Precondition: WebDonationTypeCode must already hold a code object. Its List is used to
        ' resolve the text into a code, so if the property is Nothing this line throws.
        Me.WebDonationTypeCode = Me.WebDonationTypeCode.List(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' This will be used as the primary search group for the web donation page. 
    '''  Data Type: String
    ''' </summary>
    Public Overridable Property PrimarySearchGroup As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.PrimarySearchGroup
      Get
        Return Getter("PrimarySearchGroup")
      End Get
      Set(ByVal Value As String)
        Setter("PrimarySearchGroup", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is the foundation key of the Product.The system generated primary key for Product table 
    '''  Data Type: Long
    ''' </summary>
    Public Overridable Property ProductId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.ProductId
      Get
        Return Getter("ProductId")
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property
    ''' <summary>
    ''' The Master Id of the FundRaising Event; the record of which this record maps to. 
    '''  Data Type: Long
    ''' </summary>
    Public Overridable Property FundRaisingEventMasterId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.FundRaisingEventMasterId
      Get
        Return Getter("FundRaisingEventMasterId")
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingEventMasterId", Value)
      End Set
    End Property
    ''' <summary>
    ''' The Detail Id of the fund raising event. This will be the latest detail Id. 
    '''  Data Type: Long
    ''' </summary>
    Public Overridable Property FundRaisingEventDetailId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.FundRaisingEventDetailId
      Get
        Return Getter("FundRaisingEventDetailId")
      End Get
      Set(ByVal Value As Long)
        Setter("FundRaisingEventDetailId", Value)
      End Set
    End Property
    ''' <summary>
    ''' This is flag which indicates the mapping is default or not. If this flag is set to true, web donation page is generated implicitly based on the  mapping details. 
    '''  Data Type: Bool
    ''' </summary>
    Public Overridable Property DefaultFlag As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap.DefaultFlag
      Get
        Return Getter("DefaultFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("DefaultFlag", Value)
      End Set
    End Property
    ''' <summary>
    ''' ADDEDBY 
    '''  Data Type: String
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String
      Get
        ' This class has no setters for the audit fields. AddedBy through ConcurrencyId are only
        ' read back from the stored record.
        Return Getter("AddedBy")
      End Get
    End Property
    ''' <summary>
    ''' ADDEDON 
    '''  Data Type: DateTime
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As DateTime
      Get
        Return Getter("AddedOn")
      End Get
    End Property
    ''' <summary>
    ''' CHANGEDBY 
    '''  Data Type: String
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String
      Get
        Return Getter("ChangedBy")
      End Get
    End Property
    ''' <summary>
    ''' CHANGEDON 
    '''  Data Type: DateTime
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As DateTime
      Get
        Return Getter("ChangedOn")
      End Get
    End Property
    ''' <summary>
    ''' CONCURRENCYID 
    '''  Data Type: Long
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The order of these names sets the display order. Sort places matching descriptors first in
      ' this order and the rest after in default order. Each name must match a property name
      ' exactly or it is ignored.
      Dim strOOProps As String() = New String() {"FundRaisingGenericProductMapId", "OrganizationId", "OrganizationUnitId", "WebDonationTypeCode", "PrimarySearchGroup", "ProductId", "FundRaisingEventMasterId", "FundRaisingEventDetailId", "DefaultFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
      ' Only the Bindable(True) attribute is passed with the lookup, so the result is meant to be
      ' limited to bindable members.
      Dim attrBindable As Attribute() = New Attribute() {New System.ComponentModel.BindableAttribute(True)}
      Dim bindings As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingGenericProductMap)), attrBindable)
      ' Sort returns a new collection, leaving the cached descriptors unchanged.
      Return bindings.Sort(strOOProps)
    End Function
  End Class
End Namespace
