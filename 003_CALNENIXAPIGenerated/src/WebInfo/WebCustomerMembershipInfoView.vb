' Wraps one web customer membership record as a mostly read-only business object, reading each
' column through the base class's Getter by the property's own name. Each typed property converts
' the raw value with a VB conversion function (CStr, CInt, CBool, CDate, CDec, CLng) or casts it
' to ICode. The two code-typed properties each have a String companion that calls Getter with a
' second argument of True. The only setters are on CountryCode and CountryCodeString, and both end
' in the base Setter. The shared PropertyDescriptors gives data binding a fixed column order for
' the type that App maps to the interface.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace WebInfo

''' <summary>
''' The Serializable attribute works together with the SerializationInfo constructor below, which
''' hands restoration to the base class.
''' </summary>
<Serializable()> _
<Description("Web Customer Membership Info View")> _
Public Class WebCustomerMembershipInfoView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView

#Region "Constructors"
    Public Sub New()
        ' Default constructor required for serialization
    End Sub

    ''' <summary>
    ''' Attaches the object to a container with no data row, because Nothing is passed as the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Builds an object backed by an existing DataRow, so every Getter call below reads from that
    ''' row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a container and row, leaving initialization to
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor: all state is rebuilt by the base class from info, and this
    ''' class adds no fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Contained Object Type"
    ''' <summary>
    ''' Tells the base class which collection type holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(WebCustomerMembershipInfoViewList)
        End Get
    End Property
#End Region

#Region "Standard Properties"
    <Description("Master Customer Id."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property MasterCustomerId() As String Implements IWebCustomerMembershipInfoView.MasterCustomerId
        Get
            ' CStr leaves Nothing as Nothing, so a missing string value reads as Nothing rather
            ' than an empty string.
            Return CStr(Getter("MasterCustomerId"))
        End Get
    End Property

    <Description("Sub Customer Id."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IWebCustomerMembershipInfoView.SubCustomerId
        Get
            ' If Getter returns Nothing, CInt yields 0; a DBNull value would make CInt throw
            ' InvalidCastException.
            Return CInt(Getter("SubCustomerId"))
        End Get
    End Property

    <Description("Organization Id."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property OrganizationId() As String Implements IWebCustomerMembershipInfoView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property

    <Description("Organization Unit Id."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IWebCustomerMembershipInfoView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property

    <Description("Label Name."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property LabelName() As String Implements IWebCustomerMembershipInfoView.LabelName
        Get
            Return CStr(Getter("LabelName"))
        End Get
    End Property

    <Description("Search Name."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property SearchName() As String Implements IWebCustomerMembershipInfoView.SearchName
        Get
            Return CStr(Getter("SearchName"))
        End Get
    End Property

    <Description("Primary Phone."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property PrimaryPhone() As String Implements IWebCustomerMembershipInfoView.PrimaryPhone
        Get
            Return CStr(Getter("PrimaryPhone"))
        End Get
    End Property

    <Description("Primary Fax."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property PrimaryFax() As String Implements IWebCustomerMembershipInfoView.PrimaryFax
        Get
            Return CStr(Getter("PrimaryFax"))
        End Get
    End Property

    <Description("Primary Email Address."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements IWebCustomerMembershipInfoView.PrimaryEmailAddress
        Get
            Return CStr(Getter("PrimaryEmailAddress"))
        End Get
    End Property

    <Description("Publish Primary Email To Internet."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements IWebCustomerMembershipInfoView.PublishPrimaryEmailFlag
        Get
            ' CBool turns Nothing into False, so an absent flag reads as not set.
            Return CBool(Getter("PublishPrimaryEmailFlag"))
        End Get
    End Property

    <Description("Allow Email Flag."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements IWebCustomerMembershipInfoView.AllowEmailFlag
        Get
            Return CBool(Getter("AllowEmailFlag"))
        End Get
    End Property

    <Description("Company Name."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property CompanyName() As String Implements IWebCustomerMembershipInfoView.CompanyName
        Get
            Return CStr(Getter("CompanyName"))
        End Get
    End Property

    <Description("Address 1."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property Address1() As String Implements IWebCustomerMembershipInfoView.Address1
        Get
            Return CStr(Getter("Address1"))
        End Get
    End Property

    <Description("Address 2."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property Address2() As String Implements IWebCustomerMembershipInfoView.Address2
        Get
            Return CStr(Getter("Address2"))
        End Get
    End Property

    <Description("Address 3."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property Address3() As String Implements IWebCustomerMembershipInfoView.Address3
        Get
            Return CStr(Getter("Address3"))
        End Get
    End Property

    <Description("Address 4."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property Address4() As String Implements IWebCustomerMembershipInfoView.Address4
        Get
            Return CStr(Getter("Address4"))
        End Get
    End Property

    <Description("City."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property City() As String Implements IWebCustomerMembershipInfoView.City
        Get
            Return CStr(Getter("City"))
        End Get
    End Property

    <Description("State."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property State() As String Implements IWebCustomerMembershipInfoView.State
        Get
            Return CStr(Getter("State"))
        End Get
    End Property

    <Description("Postal code for the address."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property PostalCode() As String Implements IWebCustomerMembershipInfoView.PostalCode
        Get
            Return CStr(Getter("PostalCode"))
        End Get
    End Property

    <Description("Formatted Address."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property FormattedAddress() As String Implements IWebCustomerMembershipInfoView.FormattedAddress
        Get
            Return CStr(Getter("FormattedAddress"))
        End Get
    End Property

    <Description("Order Date."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property OrderDate() As Date Implements IWebCustomerMembershipInfoView.OrderDate
        Get
            ' CDate turns Nothing into Date.MinValue, so a missing date cannot be told apart from
            ' that value by the caller.
            Return CDate(Getter("OrderDate"))
        End Get
    End Property

    <Description("Order Number."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property OrderNumber() As String Implements IWebCustomerMembershipInfoView.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
    End Property

    <Description("Order Line Number."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IWebCustomerMembershipInfoView.OrderLineNumber
        Get
            ' The line number comes back as Decimal, not Integer, so fractional values survive the
            ' conversion.
            Return CDec(Getter("OrderLineNumber"))
        End Get
    End Property

    <Description("Fulfill Status Code."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property FulfillStatusCode() As ICode Implements IWebCustomerMembershipInfoView.FulfillStatusCode
        Get
            ' A plain cast: Nothing stays Nothing, but a non-null value that does not implement
            ' ICode throws InvalidCastException.
            Return CType(Getter("FulfillStatusCode"), ICode)
        End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String
        Get
            ' Reads the same FulfillStatusCode column but passes True to Getter and converts the
            ' result with CStr instead of casting to ICode. It has no Implements clause, so
            ' callers reach it only through this class.
            Return CStr(Getter("FulfillStatusCode",True))
        End Get
    End Property

    <Description("Initial Begin Date."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property InitialBeginDate() As Date Implements IWebCustomerMembershipInfoView.InitialBeginDate
        Get
            Return CDate(Getter("InitialBeginDate"))
        End Get
    End Property

    <Description("Cycle Begin Date."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property CycleBeginDate() As Date Implements IWebCustomerMembershipInfoView.CycleBeginDate
        Get
            Return CDate(Getter("CycleBeginDate"))
        End Get
    End Property

    <Description("Cycle End Date."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property CycleEndDate() As Date Implements IWebCustomerMembershipInfoView.CycleEndDate
        Get
            Return CDate(Getter("CycleEndDate"))
        End Get
    End Property

    <Description("Grace Date."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property GraceDate() As Date Implements IWebCustomerMembershipInfoView.GraceDate
        Get
            Return CDate(Getter("GraceDate"))
        End Get
    End Property

    <Description("Short Name of the Agreement Program."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property ShortName() As String Implements IWebCustomerMembershipInfoView.ShortName
        Get
            Return CStr(Getter("ShortName"))
        End Get
    End Property

    <Description("Product Id."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property ProductId() As Long Implements IWebCustomerMembershipInfoView.ProductId
        Get
            ' CLng widens the value to Long, and Nothing becomes 0.
            Return CLng(Getter("ProductId"))
        End Get
    End Property

    <Description("Product Level."), _
    SystemProperty()> _
    Public Overridable ReadOnly Property Level1() As String Implements IWebCustomerMembershipInfoView.Level1
        Get
            Return CStr(Getter("Level1"))
        End Get
    End Property

    <Description("Country Code."), _
    SystemProperty()> _
    Public Overridable Property CountryCode() As ICode Implements IWebCustomerMembershipInfoView.CountryCode
        Get
            ' Returned as ICode, the same way FulfillStatusCode is read.
            Return CType(Getter("CountryCode"), ICode)
        End Get
        Set (Value As ICode)
            ' This is the only write path to the CountryCode column, and CountryCodeString routes
            ' through it too.
            Setter("CountryCode", Value)
        End Set
    End Property

    Public Property CountryCodeString() As String
        Get
            Return CStr(Getter("CountryCode",True))
        End Get
        Set (Value As String)
            ' Uses the current CountryCode's List to find the entry for Value and converts it with
            ' ToCodeObject. The result is then assigned through CountryCode, so the string form is
            ' stored via the same Setter call.
            CountryCode = CountryCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Shadows hides any PropertyDescriptors of the same name on the base class. A call made
    ''' through the base type still reaches the base version, not this one.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' A one-element array, filled below with the single filter attribute.
        Dim attributes(0) As Attribute
        ' The upper bound 31 gives 32 slots, indices 0 to 31, one for each name assigned below.
        ' Adding a column means raising this bound and appending a name.
        Dim properties(31) As String
        properties(0) = "MasterCustomerId"
        properties(1) = "SubCustomerId"
        properties(2) = "OrganizationId"
        properties(3) = "OrganizationUnitId"
        properties(4) = "LabelName"
        properties(5) = "SearchName"
        properties(6) = "PrimaryPhone"
        properties(7) = "PrimaryFax"
        properties(8) = "PrimaryEmailAddress"
        properties(9) = "PublishPrimaryEmailFlag"
        properties(10) = "AllowEmailFlag"
        properties(11) = "CompanyName"
        properties(12) = "Address1"
        properties(13) = "Address2"
        properties(14) = "Address3"
        properties(15) = "Address4"
        properties(16) = "City"
        properties(17) = "State"
        properties(18) = "PostalCode"
        properties(19) = "FormattedAddress"
        properties(20) = "OrderDate"
        properties(21) = "OrderNumber"
        properties(22) = "OrderLineNumber"
        ' Only the ICode-typed property is listed here; the FulfillStatusCodeString and
        ' CountryCodeString companions get no explicit position.
        properties(23) = "FulfillStatusCode"
        properties(24) = "InitialBeginDate"
        properties(25) = "CycleBeginDate"
        properties(26) = "CycleEndDate"
        properties(27) = "GraceDate"
        properties(28) = "ShortName"
        properties(29) = "ProductId"
        properties(30) = "Level1"
        properties(31) = "CountryCode"
        ' BindableAttribute(True) limits the result to properties marked bindable.
        attributes(0) = New BindableAttribute(True)
        ' Descriptors come from the type that App maps to the interface, not necessarily from
        ' WebCustomerMembershipInfoView. App.TypeCache supplies them filtered by the bindable
        ' attribute.
        Dim propertyDescriptorCollection As PropertyDescriptorCollection = _
            Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerMembershipInfoView)), attributes)
        ' Sort returns a new collection that puts the 32 names first in array order, with any
        ' remaining descriptors after them in the default order. For example,
        ' FulfillStatusCodeString, if it is returned as bindable, would come after CountryCode.
        Return propertyDescriptorCollection.Sort(properties)
    End Function

#End Region


End Class

End Namespace
