' Wraps one row of current meeting registration data as a business object, where almost every
' property reads a named column through the inherited Getter and converts it to the type the
' interface declares. The constructors pass straight to BusinessObject, binding the object to a
' containing collection, a DataRow, a schema or serialized state. Location name, web-enabled flag
' and the two web descriptions come instead from Friend fields that code in the same assembly must
' fill; until then they stay empty strings or False. PropertyDescriptors gives binding code a
' fixed column order for these properties.
Imports CALNENIX.API.Core

Namespace WebInfo
  <Global.System.Serializable(),
  System.ComponentModel.Description("Calmedor Web Curr Meeting Registrations View")>
  Public Class CalmedorWebCurrMeetingRegistrationsView
    Inherits BusinessObject
    Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView

    ''' <summary>
    ''' Creates an object bound to no container or row; the base class's parameterless constructor
    ''' runs implicitly.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Casting Nothing to DataRow selects the base constructor that takes a container and a row,
      ' so the object joins the collection with no row attached yet.
      MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute above; the base class restores
    ''' the stored state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Overrides ReadOnly Property ContainerType As Global.System.Type
      Get
        ' Names the list type that holds these objects, so the base class can relate the item to
        ' its collection type.
        Return GetType(CalmedorWebCurrMeetingRegistrationsViewList)
      End Get
    End Property


#Region "Properties"

    Public Overridable ReadOnly Property OrganizationId As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.OrganizationId
      Get
        ' Column names passed to Getter must match the schema exactly, including odd casing such
        ' as Meetingdesc and Meetingstartdate below.
        Return CStr(Getter("OrganizationId"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.OrderNumber
      Get
        Return CStr(Getter("OrderNumber"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.OrderLineNumber
      Get
        ' The line number is Decimal here, while RelatedLineNumber and LineLevel are Integer; if
        ' Getter yields Nothing, CDec returns 0 rather than failing.
        Return CDec(Getter("OrderLineNumber"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrderDate As Date Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.OrderDate
      Get
        ' CDate turns a Nothing from Getter into Date.MinValue, so a missing date cannot be told
        ' apart from that value.
        Return CDate(Getter("OrderDate"))
      End Get
    End Property

    Public Overridable ReadOnly Property ProductId As Long Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ProductId
      Get
        Return CLng(Getter("ProductId"))
      End Get
    End Property

    Public Overridable ReadOnly Property ParentProduct As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ParentProduct
      Get
        Return CStr(Getter("ParentProduct"))
      End Get
    End Property

    Public Overridable ReadOnly Property ProductCode As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ProductCode
      Get
        Return CStr(Getter("ProductCode"))
      End Get
    End Property

    Public Overridable ReadOnly Property Meetingdesc As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.Meetingdesc
      Get
        Return CStr(Getter("Meetingdesc"))
      End Get
    End Property

    Public Overridable ReadOnly Property LineStatusCode As ICode Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.LineStatusCode
      Get
        ' Returns the column as an ICode object; the cast passes Nothing through but throws
        ' InvalidCastException for an object that does not implement ICode.
        Return CType(Getter("LineStatusCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property LineStatusCodeString As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.LineStatusCodeString
      Get
        ' Reads the same LineStatusCode column but passes True to Getter and converts the result
        ' to String; unlike most properties, this one is not Overridable.
        Return CStr(Getter("LineStatusCode", True))
      End Get
    End Property

    Public Overridable ReadOnly Property Meetingstartdate As Date Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.Meetingstartdate
      Get
        Return CDate(Getter("Meetingstartdate"))
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingEndDate As Date Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.MeetingEndDate
      Get
        Return CDate(Getter("MeetingEndDate"))
      End Get
    End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ShipMasterCustomerId
      Get
        Return CStr(Getter("ShipMasterCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ShipSubCustomerId
      Get
        Return CInt(Getter("ShipSubCustomerId"))
      End Get
    End Property

    ''' <summary>
    ''' RelatedLineNumber, LineLevel and LineTypeCode are the only writable properties, and each
    ''' writes back through Setter under the same column name it reads.
    ''' </summary>
    Public Overridable Property RelatedLineNumber As Integer Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.RelatedLineNumber
      Get
        Return CInt(Getter("RelatedLineNumber"))
      End Get
      Set(ByVal Value As Integer)
        Setter("RelatedLineNumber", Value)
      End Set
    End Property

    Public Overridable Property LineLevel As Integer Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.LineLevel
      Get
        Return CInt(Getter("LineLevel"))
      End Get
      Set(ByVal Value As Integer)
        Setter("LineLevel", Value)
      End Set
    End Property

    Public Overridable Property LineTypeCode As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.LineTypeCode
      Get
        Return CStr(Getter("LineTypeCode"))
      End Get
      Set(ByVal Value As String)
        Setter("LineTypeCode", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property ProductTypeCode As ICode Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ProductTypeCode
      Get
        Return CType(Getter("ProductTypeCode"), ICode)
      End Get
    End Property

    Public ReadOnly Property ProductTypeCodeString As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.ProductTypeCodeString
      Get
        ' String form of ProductTypeCode, obtained the same way as LineStatusCodeString.
        Return CStr(Getter("ProductTypeCode", True))
      End Get
    End Property


  
    Public Overridable ReadOnly Property CalmedorWebProductView As Global.CALNENIX.API.WebInfo.ICalmedorWebProductView Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.CalmedorWebProductView
      Get
        ' Related objects are read through Getter by property name and cast to their API
        ' interfaces, so a wrong object type fails at the cast here.
        Return CType(Getter("CalmedorWebProductView"), Global.CALNENIX.API.WebInfo.ICalmedorWebProductView)
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingProduct As Global.CALNENIX.API.MeetingInfo.IMeetingProduct Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.MeetingProduct
      Get
        Return CType(Getter("MeetingProduct"), Global.CALNENIX.API.MeetingInfo.IMeetingProduct)
      End Get
    End Property

    Public Overridable ReadOnly Property MeetingLocationName As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.MeetingLocationName
      Get
        ' This value and the three after it come from the Friend fields below rather than from
        ' Getter, so they stay at their defaults until other code in the assembly assigns them.
        Return _MeetingLocationName
      End Get
    End Property

    Public Overridable ReadOnly Property IsWebEnabled As Boolean Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.IsWebEnabled
      Get
        Return _IsWebEnabled
      End Get
    End Property

    Public Overridable ReadOnly Property WebLongDescription As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.WebLongDescription
      Get
        Return _WebLongDescription
      End Get
    End Property

    Public Overridable ReadOnly Property WebShortDescription As String Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.WebShortDescription
      Get
        Return _WebShortDescription
      End Get
    End Property

    Public Overridable ReadOnly Property Product As Global.CALNENIX.API.ProductInfo.IProduct Implements Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView.Product
      Get
        ' Product is cast to IProduct, in the same way as the other related-object properties.
        Return CType(Getter("Product"), Global.CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property
#End Region

#Region "Fields"
    ''' <summary>
    ''' Initialised to String.Empty so the string properties return an empty string, not Nothing,
    ''' while unassigned; the Boolean defaults to False.
    ''' </summary>
    Friend _MeetingLocationName As String = String.Empty
    Friend _IsWebEnabled As Boolean
    Friend _WebLongDescription As String = String.Empty
    Friend _WebShortDescription As String = String.Empty
#End Region

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' A Bindable(True) attribute is passed along with the type when the property descriptors
        ' are requested.
        Dim Atts() As Global.System.Attribute = New Global.System.Attribute() {New Global.System.ComponentModel.BindableAttribute(True)}
        ' Fixed display order of the 18 row-backed scalar properties; the String variants, related
        ' objects and field-backed properties are not listed.
        Dim props() As String = {"OrganizationId", "OrganizationUnitId", "OrderNumber", "OrderLineNumber", "OrderDate", "ProductId", "ParentProduct", "ProductCode", "Meetingdesc", "LineStatusCode", "Meetingstartdate", "MeetingEndDate", "ShipMasterCustomerId", "ShipSubCustomerId", "RelatedLineNumber", "LineLevel", "LineTypeCode", "ProductTypeCode"}
        ' The descriptors come from the API type that App maps to the interface, not necessarily
        ' from this class itself.
        Dim col As ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.WebInfo.ICalmedorWebCurrMeetingRegistrationsView)), Atts)
        ' PropertyDescriptorCollection.Sort places the named descriptors first in array order, for
        ' example OrganizationId first and ProductTypeCode eighteenth, and puts any others after
        ' them in the collection's default order.
        Return col.Sort(props)
    End Function
  End Class
End Namespace
