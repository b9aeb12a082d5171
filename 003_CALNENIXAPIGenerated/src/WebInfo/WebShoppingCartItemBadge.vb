' Represents one badge record attached to a web shopping cart item, holding a person's name,
' company, address and rate description along with audit and concurrency fields. Each property
' reads its value by field name through the base class Getter, and the writable ones store through
' Setter, so each name string must match the underlying field exactly. The constructors hand a
' container, row, schema or serialization data to the base class. ContainerType ties instances to
' the WebShoppingCartItemBadges collection. PropertyDescriptors gives data-binding code the
' bindable properties in a fixed column order.
Option Strict Off

Imports System.Runtime.Serialization

Namespace WebInfo
  <Serializable, System.ComponentModel.Description("Web Shopping Cart Item Badge")> _
  Public Class WebShoppingCartItemBadge
    Inherits Global.CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge

#Region "(generated)  Constructors"

    ''' <summary>
    ''' Implicitly calls the parameterless base constructor, so no container, row or schema is
    ''' attached.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passing Nothing for the row attaches the object to its collection without any existing
      ' data.
      MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' Wraps an existing DataRow, so the getters read the values already held in that row.
      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
      ' Builds the object from a schema alone, with no owning collection.
      MyBase.New(Schema)
    End Sub

    '--- Serialization ---

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Deserialization constructor used with the Serializable attribute above; restoring state is
      ' left entirely to the base class.
      MyBase.New(info, context)
    End Sub

#End Region '(generated) Constructors

    ''' <summary>
    ''' Names the collection type that holds these objects, so generic base code can work out the
    ''' matching container.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(WebShoppingCartItemBadges)
      End Get
    End Property

#Region "(generated)  Public Properties"
    Public Overridable Property WebShoppingCartItemBadgeId() As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.WebShoppingCartItemBadgeId
      Get
        Return Getter(Of Long)("WebShoppingCartItemBadgeId")
      End Get
      Set(value As Long)
        Setter("WebShoppingCartItemBadgeId", value)
      End Set
    End Property
    Public Overridable Property WebShoppingCartItemId() As Long Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.WebShoppingCartItemId
      Get
        Return Getter(Of Long)("WebShoppingCartItemId")
      End Get
      Set(value As Long)
        Setter("WebShoppingCartItemId", value)
      End Set
    End Property
    Public Overridable Property BadgeTypeCode() As Global.CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.BadgeTypeCode
      Get
        ' The one-argument Getter returns an untyped value, which is cast here to ICode.
        Return CType(Getter("BadgeTypeCode"), Global.CALNENIX.API.Core.ICode)
      End Get
      Set(value As Global.CALNENIX.API.Core.ICode)
        Setter("BadgeTypeCode", value)
      End Set
    End Property
    Public Overloads Property BadgeTypeCodeString() As String
      Get
        ' Passing True to Getter gives a value that is cast to String, the text form of the same
        ' field the BadgeTypeCode getter returns as ICode.
        Return CType(Getter("BadgeTypeCode", True), String)
      End Get
      Set(value As String)
        ' Looks the string up in the list of the code currently held and stores the resulting code
        ' object, so BadgeTypeCode must already hold a code before this setter is used.
        BadgeTypeCode = BadgeTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property
    Public Overridable Property FullName() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.FullName
      Get
        Return Getter(Of String)("FullName")
      End Get
      Set(value As String)
        Setter("FullName", value)
      End Set
    End Property
    Public Overridable Property FirstName() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.FirstName
      Get
        Return Getter(Of String)("FirstName")
      End Get
      Set(value As String)
        Setter("FirstName", value)
      End Set
    End Property
    Public Overridable Property CompanyName() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.CompanyName
      Get
        Return Getter(Of String)("CompanyName")
      End Get
      Set(value As String)
        Setter("CompanyName", value)
      End Set
    End Property
    Public Overridable Property City() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.City
      Get
        Return Getter(Of String)("City")
      End Get
      Set(value As String)
        Setter("City", value)
      End Set
    End Property
    Public Overridable Property State() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.State
      Get
        Return Getter(Of String)("State")
      End Get
      Set(value As String)
        Setter("State", value)
      End Set
    End Property
    Public Overridable Property PostalCode() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.PostalCode
      Get
        Return Getter(Of String)("PostalCode")
      End Get
      Set(value As String)
        Setter("PostalCode", value)
      End Set
    End Property
    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter here, so callers
    ''' can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.AddedBy
      Get
        Return Getter(Of String)("AddedBy")
      End Get
    End Property
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.AddedOn
      Get
        Return Getter(Of DateTime)("AddedOn")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.ChangedBy
      Get
        Return Getter(Of String)("ChangedBy")
      End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.ChangedOn
      Get
        Return Getter(Of DateTime)("ChangedOn")
      End Get
    End Property
    ''' <summary>
    ''' Read-only, so a caller cannot change the concurrency value through this object.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.ConcurrencyId
      Get
        Return Getter(Of String)("ConcurrencyId")
      End Get
    End Property
    Public Overridable Property LastName() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.LastName
      Get
        Return Getter(Of String)("LastName")
      End Get
      Set(value As String)
        Setter("LastName", value)
      End Set
    End Property
    Public Overridable Property NickName() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.NickName
      Get
        Return Getter(Of String)("NickName")
      End Get
      Set(value As String)
        Setter("NickName", value)
      End Set
    End Property
    Public Overridable Property JobTitle() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.JobTitle
      Get
        Return Getter(Of String)("JobTitle")
      End Get
      Set(value As String)
        Setter("JobTitle", value)
      End Set
    End Property
    Public Overridable Property CountryCode() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.CountryCode
      Get
        Return Getter(Of String)("CountryCode")
      End Get
      Set(value As String)
        Setter("CountryCode", value)
      End Set
    End Property
    Public Overridable Property RateCodeDescription() As String Implements CALNENIX.API.WebInfo.IWebShoppingCartItemBadge.RateCodeDescription
      Get
        Return Getter(Of String)("RateCodeDescription")
      End Get
      Set(value As String)
        Setter("RateCodeDescription", value)
      End Set
    End Property

#End Region '(generated) Public Properties

#Region "(generated)  PropertyDescriptors Method"

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' VB array bounds are inclusive, so OrderBy(18) holds 19 names, indexes 0 through 18, one
      ' per interface property.
      Dim OrderBy(18) As String
      ' A single-element array holding the one attribute used to filter properties.
      Dim Attributes(0) As Attribute
      OrderBy(0) = "WebShoppingCartItemBadgeId"
      OrderBy(1) = "WebShoppingCartItemId"
      OrderBy(2) = "BadgeTypeCode"
      OrderBy(3) = "FullName"
      OrderBy(4) = "FirstName"
      OrderBy(5) = "CompanyName"
      OrderBy(6) = "City"
      OrderBy(7) = "State"
      OrderBy(8) = "PostalCode"
      OrderBy(9) = "AddedBy"
      OrderBy(10) = "AddedOn"
      OrderBy(11) = "ChangedBy"
      OrderBy(12) = "ChangedOn"
      OrderBy(13) = "ConcurrencyId"
      OrderBy(14) = "LastName"
      OrderBy(15) = "NickName"
      OrderBy(16) = "JobTitle"
      OrderBy(17) = "CountryCode"
      OrderBy(18) = "RateCodeDescription"
      ' Passed as the attribute filter to GetProperties, so only properties marked Bindable(True)
      ' are meant to be returned.
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type is resolved from the IWebShoppingCartItemBadge interface through
      ' App.GetAPITypeForInterface, rather than taken directly as this class.
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebShoppingCartItemBadge)), Attributes)
      ' Sort puts the named properties first in array order, so WebShoppingCartItemBadgeId comes
      ' first and RateCodeDescription nineteenth. Any other returned property follows in
      ' alphabetical order.
      Return pdc.Sort(OrderBy)
    End Function


#End Region


  End Class

End Namespace
