' Exposes one row of customer meeting data as a typed, bindable object. Each column property reads
' its value through the inherited Getter by column name and casts it to the property's declared
' type. The constructors hand an empty start, a containing collection with or without a DataRow, a
' schema, or serialization data straight to BusinessObject. EndDate is the only column with a
' setter, and it writes through the inherited Setter. PropertyDescriptors gives data binding a
' fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Shared
Imports CALNENIX.API.CustomerInfo
Namespace CustomerInfo
''' <summary>
'''CustomerMeetingInfoView Generated Business Object
''' </summary>
<Serializable()> <DescriptionAttribute("Customer Meeting Info View")> Public Class CustomerMeetingInfoView
    Inherits BusinessObject
    Implements ICustomerMeetingInfoView

    ''' <summary>
    ''' Parameterless constructor that leaves all setup to BusinessObject.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing for the row, so the object joins the container without any DataRow; the
        ' two-argument constructor below supplies one instead.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' Binds the object to an existing DataRow inside a collection. The column getters read
        ' values by the names used below, so the row must carry those column names.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        ' Builds the object from a schema instead of from a container or row.
        MyBase.New(Schema)
    End Sub


    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' Matches the signature that runtime serialization calls on ISerializable types, so a
        ' deserialized instance is restored through the base class.
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Reports the collection type that holds these objects; every construction path relies
            ' on BusinessObject, which receives this type through the override.
            Return GetType(CustomerMeetingInfoViewList)
        End Get
    End Property
#Region "Columns"

#Region "OrderNumber"
    ''' <summary>
    ''' Order Number
    ''' </summary>	
    <DescriptionAttribute("Order Number")>
    Public Overridable ReadOnly Property OrderNumber As String Implements ICustomerMeetingInfoView.OrderNumber
        Get
            ' The column name string must match the entry in props within PropertyDescriptors and
            ' the name in the data source; a mismatch is not caught at compile time.
            Return CType(Getter("OrderNumber"), String)
        End Get
    End Property
#End Region

#Region "OrderLineNumber"
    ''' <summary>
    ''' Line Number
    ''' </summary>	
    <DescriptionAttribute("Line Number")>
    Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements ICustomerMeetingInfoView.OrderLineNumber
        Get
            ' CType converts the untyped Getter result to Decimal; a value that cannot be
            ' converted raises an InvalidCastException when the property is read, not when the row
            ' is loaded.
            Return CType(Getter("OrderLineNumber"), Decimal)
        End Get
    End Property
#End Region

#Region "ProductId"
    ''' <summary>
    ''' Product Id
    ''' </summary>	
    <DescriptionAttribute("Product Id")>
    Public Overridable ReadOnly Property ProductId As Long Implements ICustomerMeetingInfoView.ProductId
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
    End Property
#End Region

#Region "ShipMasterCustomerId"
    ''' <summary>
    ''' Ship Master Customer Id
    ''' </summary>	
    <DescriptionAttribute("Ship Master Customer Id")>
    Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements ICustomerMeetingInfoView.ShipMasterCustomerId
        Get
            Return CType(Getter("ShipMasterCustomerId"), String)
        End Get
    End Property
#End Region

#Region "ShipSubCustomerId"
    ''' <summary>
    ''' Ship Sub Customer Id
    ''' </summary>	
    <DescriptionAttribute("Ship Sub Customer Id")>
    Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements ICustomerMeetingInfoView.ShipSubCustomerId
        Get
            Return CType(Getter("ShipSubCustomerId"), Integer)
        End Get
    End Property
#End Region

#Region "ShortName"
    ''' <summary>
    ''' Short Name
    ''' </summary>	
    <DescriptionAttribute("Short Name")>
    Public Overridable ReadOnly Property ShortName As String Implements ICustomerMeetingInfoView.ShortName
        Get
            Return CType(Getter("ShortName"), String)
        End Get
    End Property
#End Region

#Region "ProductUrl"
    ''' <summary>
    ''' Meeting Url
    ''' </summary>	
    <DescriptionAttribute("Meeting Url")>
    Public Overridable ReadOnly Property ProductUrl As String Implements ICustomerMeetingInfoView.ProductUrl
        Get
            Return CType(Getter("ProductUrl"), String)
        End Get
    End Property
#End Region

#Region "StartDate"
    ''' <summary>
    ''' Meeting Start Date
    ''' </summary>	
    <DescriptionAttribute("Meeting Start Date")>
    Public Overridable ReadOnly Property StartDate As DateTime Implements ICustomerMeetingInfoView.StartDate
        Get
            Return CType(Getter("StartDate"), DateTime)
        End Get
    End Property
#End Region

#Region "FacilityState"
    ''' <summary>
    ''' State
    ''' </summary>	
    <DescriptionAttribute("State")>
    Public Overridable ReadOnly Property FacilityState As String Implements ICustomerMeetingInfoView.FacilityState
        Get
            Return CType(Getter("FacilityState"), String)
        End Get
    End Property
#End Region

#Region "FacilityCity"
    ''' <summary>
    ''' City
    ''' </summary>	
    <DescriptionAttribute("City")>
    Public Overridable ReadOnly Property FacilityCity As String Implements ICustomerMeetingInfoView.FacilityCity
        Get
            Return CType(Getter("FacilityCity"), String)
        End Get
    End Property
#End Region

#Region "TimeZoneCode"
    ''' <summary>
    ''' Timezone
    ''' </summary>	
    <DescriptionAttribute("Timezone")>
    Public Overridable ReadOnly Property TimeZoneCode As ICode Implements ICustomerMeetingInfoView.TimeZoneCode
        Get
            ' Returns the column as an ICode object, while TimeZoneCodeString below reads the same
            ' column as text.
            Return CType(Getter("TimeZoneCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property TimeZoneCodeString As String
        <DescriptionAttribute("TimeZoneCode")>
        Get
            ' Reads the same "TimeZoneCode" column but passes True as the extra Getter argument
            ' and casts the result to String. Unlike TimeZoneCode, it neither implements the
            ' interface nor is Overridable.
            Return CType(Getter("TimeZoneCode", True), String)
        End Get
    End Property
#End Region

#Region "Location"
    ''' <summary>
    ''' Location(Building)
    ''' </summary>	
    <DescriptionAttribute("Location(Building)")>
    Public Overridable ReadOnly Property Location As String Implements ICustomerMeetingInfoView.Location
        Get
            Return CType(Getter("Location"), String)
        End Get
    End Property
#End Region

#Region "EndDate"
    ''' <summary>
    ''' Meeting End Date
    ''' </summary>	
    <DescriptionAttribute("Meeting End Date")>
    Public Overridable Property EndDate As DateTime Implements ICustomerMeetingInfoView.EndDate
        Get
            Return CType(Getter("EndDate"), DateTime)
        End Get
        Set(value As DateTime)
            ' Writes through the inherited Setter using the same column name the getter reads, so
            ' a later read of EndDate goes back through Getter on that column.
            Setter("EndDate", value)
        End Set
    End Property
#End Region

#Region "WebEnabledFlag"
    ''' <summary>
    ''' WebEnabled
    ''' </summary>	
    <DescriptionAttribute("WebEnabled")>
    Public Overridable ReadOnly Property WebEnabledFlag As Boolean Implements ICustomerMeetingInfoView.WebEnabledFlag
        Get
            Return CType(Getter("WebEnabledFlag"), Boolean)
        End Get
    End Property
#End Region

#Region "EcommerceEndDate"
    ''' <summary>
    ''' Record Expiration Date
    ''' </summary>	
    <DescriptionAttribute("Record Expiration Date")>
    Public Overridable ReadOnly Property EcommerceEndDate As DateTime Implements ICustomerMeetingInfoView.EcommerceEndDate
        Get
            Return CType(Getter("EcommerceEndDate"), DateTime)
        End Get
    End Property
#End Region

#Region "OrgID"
    ''' <summary>
    ''' Org ID
    ''' </summary>	
    <DescriptionAttribute("Org ID")>
    Public Overridable ReadOnly Property OrgID As String Implements ICustomerMeetingInfoView.OrgID
        Get
            Return CType(Getter("OrgID"), String)
        End Get
    End Property
#End Region

#Region "OrgUnitID"
    ''' <summary>
    ''' Org Unit ID
    ''' </summary>	
    <DescriptionAttribute("Org Unit ID")>
    Public Overridable ReadOnly Property OrgUnitID As String Implements ICustomerMeetingInfoView.OrgUnitID
        Get
            Return CType(Getter("OrgUnitID"), String)
        End Get
    End Property
#End Region

#End Region


    ''' <summary>
    ''' Get all the property descriptors
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB sizes arrays by upper bound, so props(16) holds 17 names at indexes 0 to 16, one per
        ' interface column property. Adding a column means raising this bound and adding an entry
        ' below.
        Dim props(16) As String
        ' Single-element array holding the one attribute filter passed to GetProperties.
        Dim attrs(0) As Attribute
        props(0) = "OrderNumber"
        props(1) = "OrderLineNumber"
        props(2) = "ProductId"
        props(3) = "ShipMasterCustomerId"
        props(4) = "ShipSubCustomerId"
        props(5) = "ShortName"
        props(6) = "ProductUrl"
        props(7) = "StartDate"
        props(8) = "FacilityState"
        props(9) = "FacilityCity"
        props(10) = "TimeZoneCode"
        props(11) = "Location"
        props(12) = "EndDate"
        props(13) = "WebEnabledFlag"
        props(14) = "EcommerceEndDate"
        props(15) = "OrgID"
        props(16) = "OrgUnitID"
        ' BindableAttribute(True) is the only filter handed to GetProperties.
        attrs(0) = New BindableAttribute(True)
        ' Resolves the API type for ICustomerMeetingInfoView and gets its property descriptors
        ' from the cache. PropertyDescriptorCollection.Sort then places the names listed in props
        ' first, in array order, so OrderNumber comes first and OrgUnitID seventeenth. Any
        ' descriptor not named in props is sorted after them alphabetically.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerMeetingInfoView)), attrs).Sort(props)
    End Function
End Class
End Namespace
