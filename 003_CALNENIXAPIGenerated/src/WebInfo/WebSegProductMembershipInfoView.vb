' Exposes one row of a web segment product membership view as a bindable business object. Each
' field is read through the inherited Getter by column name and converted to a .NET type. Most
' properties are read-only: only CustomerID, CountryCode and Rank are written, through the
' inherited Setter, and CountryCodeString writes by way of CountryCode. The constructors hand a
' container, a data row, a schema or serialization data straight to BusinessObject, and
' ContainerType ties the object to WebSegProductMembershipInfoViewList. PropertyDescriptors
' returns the bindable properties of the type mapped to the interface, in a fixed display order.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.WebInfo

Namespace WebInfo
    ''' <summary>
    ''' Serializable allows instances to be serialized, which is why the SerializationInfo
    ''' constructor below exists; the Description text is what component-model tools such as
    ''' property grids show for the type.
    ''' </summary>
    <Global.System.Serializable(), Description("Web Seg Product Membership Info View")>
    Public Class WebSegProductMembershipInfoView
        Inherits BusinessObject
        Implements IWebSegProductMembershipInfoView

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an object that belongs to a collection but has no data row yet, because Nothing
        ''' is passed as the row, so any field reads depend on how BusinessObject treats a missing
        ''' row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to both its owning collection and an existing DataRow, which is the row
        ''' the Getter and Setter calls below work against.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container and no row passed from here.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the runtime looks for exactly this signature, and it defers
        ''' entirely to the base so that the state the base stored is restored.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Reports WebSegProductMembershipInfoViewList as the collection type for this
                ' object, so the base and callers can tell which list class holds instances of
                ' this view.
                Return GetType(WebSegProductMembershipInfoViewList)
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property MasterCustomerId As String Implements IWebSegProductMembershipInfoView.MasterCustomerId
            Get
                ' Every read property follows this pattern: fetch the raw value by column name
                ' through Getter and convert it with a Visual Basic conversion function, so the
                ' name string must match the underlying column exactly.
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SubCustomerId As Integer Implements IWebSegProductMembershipInfoView.SubCustomerId
            Get
                ' CInt raises InvalidCastException when the value Getter returns cannot be
                ' converted to Integer, so a bad value fails at the property access, not when the
                ' row was loaded.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property OrganizationId As String Implements IWebSegProductMembershipInfoView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property OrganizationUnitId As String Implements IWebSegProductMembershipInfoView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property LabelName As String Implements IWebSegProductMembershipInfoView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SearchName As String Implements IWebSegProductMembershipInfoView.SearchName
            Get
                Return CStr(Getter("SearchName"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property PrimaryPhone As String Implements IWebSegProductMembershipInfoView.PrimaryPhone
            Get
                Return CStr(Getter("PrimaryPhone"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property PrimaryFax As String Implements IWebSegProductMembershipInfoView.PrimaryFax
            Get
                Return CStr(Getter("PrimaryFax"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property PrimaryEmailAddress As String Implements IWebSegProductMembershipInfoView.PrimaryEmailAddress
            Get
                Return CStr(Getter("PrimaryEmailAddress"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property PublishPrimaryEmailFlag As Boolean Implements IWebSegProductMembershipInfoView.PublishPrimaryEmailFlag
            Get
                ' CBool accepts Boolean values and numbers, where zero gives False and any other
                ' number gives True; a value it cannot convert throws.
                Return CBool(Getter("PublishPrimaryEmailFlag"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property AllowEmailFlag As Boolean Implements IWebSegProductMembershipInfoView.AllowEmailFlag
            Get
                Return CBool(Getter("AllowEmailFlag"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property CompanyName As String Implements IWebSegProductMembershipInfoView.CompanyName
            Get
                Return CStr(Getter("CompanyName"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property Address1 As String Implements IWebSegProductMembershipInfoView.Address1
            Get
                Return CStr(Getter("Address1"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property Address2 As String Implements IWebSegProductMembershipInfoView.Address2
            Get
                Return CStr(Getter("Address2"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property Address3 As String Implements IWebSegProductMembershipInfoView.Address3
            Get
                Return CStr(Getter("Address3"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property Address4 As String Implements IWebSegProductMembershipInfoView.Address4
            Get
                Return CStr(Getter("Address4"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property City As String Implements IWebSegProductMembershipInfoView.City
            Get
                Return CStr(Getter("City"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property State As String Implements IWebSegProductMembershipInfoView.State
            Get
                Return CStr(Getter("State"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property PostalCode As String Implements IWebSegProductMembershipInfoView.PostalCode
            Get
                Return CStr(Getter("PostalCode"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property FormattedAddress As String Implements IWebSegProductMembershipInfoView.FormattedAddress
            Get
                Return CStr(Getter("FormattedAddress"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property OrderDate As Date Implements IWebSegProductMembershipInfoView.OrderDate
            Get
                ' CDate converts the stored value to Date, and a value that is not a date or a
                ' parseable date string throws InvalidCastException.
                Return CDate(Getter("OrderDate"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property OrderNumber As String Implements IWebSegProductMembershipInfoView.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property OrderLineNumber As Decimal Implements IWebSegProductMembershipInfoView.OrderLineNumber
            Get
                ' The line number is Decimal, while OrderNumber above is a String, so callers
                ' compare and sort the two differently.
                Return CDec(Getter("OrderLineNumber"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property FulfillStatusCode As ICode Implements IWebSegProductMembershipInfoView.FulfillStatusCode
            Get
                ' CType to ICode passes Nothing through as Nothing and throws if the value does
                ' not implement ICode.
                Return CType(Getter("FulfillStatusCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property FulfillStatusCodeString As String Implements IWebSegProductMembershipInfoView.FulfillStatusCodeString
            Get
                ' Reads the same FulfillStatusCode column as the ICode property, but through the
                ' Getter overload with a True flag, and converts that result with CStr; it is
                ' read-only, like FulfillStatusCode.
                Return CStr(Getter("FulfillStatusCode", True))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property InitialBeginDate As Date Implements IWebSegProductMembershipInfoView.InitialBeginDate
            Get
                Return CDate(Getter("InitialBeginDate"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property CycleBeginDate As Date Implements IWebSegProductMembershipInfoView.CycleBeginDate
            Get
                Return CDate(Getter("CycleBeginDate"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property CycleEndDate As Date Implements IWebSegProductMembershipInfoView.CycleEndDate
            Get
                Return CDate(Getter("CycleEndDate"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property GraceDate As Date Implements IWebSegProductMembershipInfoView.GraceDate
            Get
                Return CDate(Getter("GraceDate"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property ShortName As String Implements IWebSegProductMembershipInfoView.ShortName
            Get
                Return CStr(Getter("ShortName"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property ProductId As Long Implements IWebSegProductMembershipInfoView.ProductId
            Get
                ' ProductId is converted with CLng, so a value outside the Long range or a
                ' non-numeric value throws at access time.
                Return CLng(Getter("ProductId"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property Level1 As String Implements IWebSegProductMembershipInfoView.Level1
            Get
                Return CStr(Getter("Level1"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SegmentRuleCode As String Implements IWebSegProductMembershipInfoView.SegmentRuleCode
            Get
                Return CStr(Getter("SegmentRuleCode"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SegmentQualifier1 As String Implements IWebSegProductMembershipInfoView.SegmentQualifier1
            Get
                Return CStr(Getter("SegmentQualifier1"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SegmentQualifier2 As String Implements IWebSegProductMembershipInfoView.SegmentQualifier2
            Get
                Return CStr(Getter("SegmentQualifier2"))
            End Get
        End Property

        Public Overridable Overloads ReadOnly Property SegmentDescription As String Implements IWebSegProductMembershipInfoView.SegmentDescription
            Get
                Return CStr(Getter("SegmentDescription"))
            End Get
        End Property

        Public Overridable Overloads Property CustomerID As String Implements IWebSegProductMembershipInfoView.CustomerID
            Get
                Return CStr(Getter("CustomerID"))
            End Get
            Set(ByVal Value As String)
                ' One of only three columns this class writes; the new value goes to Setter under
                ' the same name the getter reads.
                Setter("CustomerID", Value)
            End Set
        End Property

        Public Overridable Overloads Property CountryCode As ICode Implements IWebSegProductMembershipInfoView.CountryCode
            Get
                Return CType(Getter("CountryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                ' Stores the ICode object itself; CountryCodeString below also writes through this
                ' setter.
                Setter("CountryCode", Value)
            End Set
        End Property

        Public Property CountryCodeString As String Implements IWebSegProductMembershipInfoView.CountryCodeString
            Get
                Return CStr(Getter("CountryCode", True))
            End Get
            Set(ByVal Value As String)
                ' Converts a code string into a code object by calling List on the current
                ' CountryCode value and then assigning the result through the CountryCode setter.
                ' The current CountryCode must therefore not be Nothing before a string is
                ' assigned, or the call on it fails.
                CountryCode = CountryCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Overloads Property Rank As String Implements IWebSegProductMembershipInfoView.Rank
            Get
                Return CStr(Getter("Rank"))
            End Get
            Set(ByVal Value As String)
                Setter("Rank", Value)
            End Set
        End Property

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Display order for the returned descriptors. PropertyDescriptorCollection.Sort puts
            ' the named properties first in this exact order and sorts any others alphabetically
            ' after them. FulfillStatusCodeString and CountryCodeString are not listed, so if the
            ' collection contains them they come after Rank. A name here that matches no property
            ' is simply ignored.
            Dim strSort() As String = { _
                                      "MasterCustomerId", _
                                      "SubCustomerId", _
                                      "OrganizationId", _
                                      "OrganizationUnitId", _
                                      "LabelName", _
                                      "SearchName", _
                                      "PrimaryPhone", _
                                      "PrimaryFax", _
                                      "PrimaryEmailAddress", _
                                      "PublishPrimaryEmailFlag", _
                                      "AllowEmailFlag", _
                                      "CompanyName", _
                                      "Address1", _
                                      "Address2", _
                                      "Address3", _
                                      "Address4", _
                                      "City", _
                                      "State", _
                                      "PostalCode", _
                                      "FormattedAddress", _
                                      "OrderDate", _
                                      "OrderNumber", _
                                      "OrderLineNumber", _
                                      "FulfillStatusCode", _
                                      "InitialBeginDate", _
                                      "CycleBeginDate", _
                                      "CycleEndDate", _
                                      "GraceDate", _
                                      "ShortName", _
                                      "ProductId", _
                                      "Level1", _
                                      "SegmentRuleCode", _
                                      "SegmentQualifier1", _
                                      "SegmentQualifier2", _
                                      "SegmentDescription", _
                                      "CustomerID", _
                                      "CountryCode", _
                                      "Rank"}
            ' A one-element attribute array holding BindableAttribute(True), passed as the filter
            ' so that only properties marked bindable are asked for.
            Dim attributes() As Attribute = New Attribute(0) {}
            attributes(0) = New BindableAttribute(True)
            ' Descriptors come from the type App maps the interface to, not from GetType of this
            ' class, so whatever type is registered for IWebSegProductMembershipInfoView decides
            ' which properties appear.
            Dim properties As PropertyDescriptorCollection = App.TypeCache.GetProperties(
                App.GetAPITypeForInterface(GetType(IWebSegProductMembershipInfoView)), attributes)
            ' Sort returns a new ordered collection, and that collection is the one handed back
            ' rather than the cached one.
            Return properties.Sort(strSort)
        End Function

    End Class
End Namespace
