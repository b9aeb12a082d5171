' Exposes one customer and product info record as a business object whose properties read their
' field by name through the inherited Getter and cast the result to the declared type. Instances
' are built over a container collection and optional DataRow, from a schema, or from serialized
' data, and they report WebCustomerProductInfoViewList as their container type. Only the country
' code can be written, either directly as an ICode or as a string that is turned into a code
' object before it goes through Setter. The shared PropertyDescriptors function returns the
' interface's bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports System.ComponentModel

Namespace WebInfo

    <Serializable()> _
    <Description("Web Customer Product Info View")> _
    Public Class WebCustomerProductInfoView
        Inherits BusinessObject
        Implements IWebCustomerProductInfoView

#Region "CONSTRUCTORS"

        ''' <summary>
        ''' Does no setup of its own, so VB implicitly runs the base class's parameterless
        ''' constructor.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' The cast gives the bare Nothing a DataRow type, which fixes which two-argument base
            ' constructor receives it, so the object starts with a container but no row.
            MyBase.New(Container, CType(Nothing, DataRow))
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#Region "Serialization"

        ''' <summary>
        ''' Matches the constructor signature that .NET serialization calls when it restores an
        ''' ISerializable object, and leaves all state restoration to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region 'Serialization

#End Region 'CONSTRUCTORS

#Region "CORE OVERRIDES"

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the base framework which collection type holds objects of this class.
                Return GetType(WebCustomerProductInfoViewList)
            End Get
        End Property

#End Region ' CORE OVERRIDES

#Region "PROPERTIES"

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IWebCustomerProductInfoView.MasterCustomerId
            Get
                ' Because CStr is used, a Nothing from Getter comes back as Nothing, while a
                ' DBNull.Value would raise InvalidCastException; the other string properties below
                ' behave the same way.
                Return CStr(Getter("MasterCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IWebCustomerProductInfoView.SubCustomerId
            Get
                ' CInt turns a Nothing from Getter into 0 and rounds a fractional number to the
                ' nearest even integer, for example 2.5 becomes 2.
                Return CInt(Getter("SubCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements IWebCustomerProductInfoView.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IWebCustomerProductInfoView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        Public Overridable ReadOnly Property LabelName() As String Implements IWebCustomerProductInfoView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
        End Property

        Public Overridable ReadOnly Property SearchName() As String Implements IWebCustomerProductInfoView.SearchName
            Get
                Return CStr(Getter("SearchName"))
            End Get
        End Property

        Public Overridable ReadOnly Property PrimaryPhone() As String Implements IWebCustomerProductInfoView.PrimaryPhone
            Get
                Return CStr(Getter("PrimaryPhone"))
            End Get
        End Property

        Public Overridable ReadOnly Property PrimaryFax() As String Implements IWebCustomerProductInfoView.PrimaryFax
            Get
                Return CStr(Getter("PrimaryFax"))
            End Get
        End Property

        Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements IWebCustomerProductInfoView.PrimaryEmailAddress
            Get
                Return CStr(Getter("PrimaryEmailAddress"))
            End Get
        End Property

        Public Overridable ReadOnly Property AllowEmailFlag() As Boolean Implements IWebCustomerProductInfoView.AllowEmailFlag
            Get
                ' CBool maps Nothing to False, any nonzero number to True, and the strings "True"
                ' and "False" to their values; PublishPrimaryEmailFlag follows the same rules.
                Return CBool(Getter("AllowEmailFlag"))
            End Get
        End Property

        Public Overridable ReadOnly Property PublishPrimaryEmailFlag() As Boolean Implements IWebCustomerProductInfoView.PublishPrimaryEmailFlag
            Get
                Return CBool(Getter("PublishPrimaryEmailFlag"))
            End Get
        End Property

        Public Overridable ReadOnly Property CompanyName() As String Implements IWebCustomerProductInfoView.CompanyName
            Get
                Return CStr(Getter("CompanyName"))
            End Get
        End Property

        Public Overridable ReadOnly Property JobTitle() As String Implements IWebCustomerProductInfoView.JobTitle
            Get
                Return CStr(Getter("JobTitle"))
            End Get
        End Property

        Public Overridable ReadOnly Property Address1() As String Implements IWebCustomerProductInfoView.Address1
            Get
                Return CStr(Getter("Address1"))
            End Get
        End Property

        Public Overridable ReadOnly Property Address2() As String Implements IWebCustomerProductInfoView.Address2
            Get
                Return CStr(Getter("Address2"))
            End Get
        End Property

        Public Overridable ReadOnly Property Address3() As String Implements IWebCustomerProductInfoView.Address3
            Get
                Return CStr(Getter("Address3"))
            End Get
        End Property

        Public Overridable ReadOnly Property Address4() As String Implements IWebCustomerProductInfoView.Address4
            Get
                Return CStr(Getter("Address4"))
            End Get
        End Property

        Public Overridable ReadOnly Property City() As String Implements IWebCustomerProductInfoView.City
            Get
                Return CStr(Getter("City"))
            End Get
        End Property

        Public Overridable ReadOnly Property State() As String Implements IWebCustomerProductInfoView.State
            Get
                Return CStr(Getter("State"))
            End Get
        End Property

        Public Overridable ReadOnly Property PostalCode() As String Implements IWebCustomerProductInfoView.PostalCode
            Get
                Return CStr(Getter("PostalCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property FormattedAddress() As String Implements IWebCustomerProductInfoView.FormattedAddress
            Get
                Return CStr(Getter("FormattedAddress"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrderDate() As Date Implements IWebCustomerProductInfoView.OrderDate
            Get
                ' CDate turns a Nothing from Getter into the default Date value instead of raising
                ' an error.
                Return CDate(Getter("OrderDate"))
            End Get
        End Property

        Public Overridable ReadOnly Property ShortName() As String Implements IWebCustomerProductInfoView.ShortName
            Get
                Return CStr(Getter("ShortName"))
            End Get
        End Property

        Public Overridable Property CountryCode() As ICode Implements IWebCustomerProductInfoView.CountryCode
            Get
                ' CountryCode is the only property with a setter, and CountryCodeString also
                ' writes through it.
                Return CType(Getter("CountryCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CountryCode", Value)
            End Set
        End Property


        Public Property CountryCodeString() As String Implements IWebCustomerProductInfoView.CountryCodeString
            Get
                ' Reads the same CountryCode field as the property above, but calls Getter with a
                ' True second argument and returns a string instead of an ICode.
                Return CStr(Getter("CountryCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the List member of the current CountryCode value and
                ' then through ToCodeObject. The result is assigned through the CountryCode
                ' property, so both properties always share one stored field.
                CountryCode = CountryCode.List(Value).ToCodeObject
            End Set
        End Property

#End Region ' PROPERTIES

#Region "FIND METHODS"

#End Region ' FIND METHODS

#Region "FACTORY AND OTHER METHODS"

        ''' <summary>
        ''' Shadows the base shared function, so callers get this type's list only when they name
        ''' WebCustomerProductInfoView. Any property left out of ns, such as CountryCodeString if it
        ''' is bindable, is not dropped; Sort places it after the named ones in the collection's
        ''' default order.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB sizes arrays by their upper bound, so ns(23) holds 24 names in slots 0 through
            ' 23. When a property is added to the list below, the bound must be raised as well.
            Dim ns(23) As String, at(0) As Attribute, pd As PropertyDescriptorCollection

            ns(0) = "MasterCustomerId"
            ns(1) = "SubCustomerId"
            ns(2) = "OrganizationId"
            ns(3) = "OrganizationUnitId"
            ns(4) = "LabelName"
            ns(5) = "SearchName"
            ns(6) = "PrimaryPhone"
            ns(7) = "PrimaryFax"
            ns(8) = "PrimaryEmailAddress"
            ns(9) = "AllowEmailFlag"
            ns(10) = "PublishPrimaryEmailFlag"
            ns(11) = "CompanyName"
            ns(12) = "JobTitle"
            ns(13) = "Address1"
            ns(14) = "Address2"
            ns(15) = "Address3"
            ns(16) = "Address4"
            ns(17) = "City"
            ns(18) = "State"
            ns(19) = "PostalCode"
            ns(20) = "FormattedAddress"
            ns(21) = "OrderDate"
            ns(22) = "ShortName"
            ns(23) = "CountryCode"

            ' The single attribute in at is passed to TypeCache.GetProperties together with the
            ' API type that App maps from the interface.
            at(0) = New BindableAttribute(True)
            pd = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebCustomerProductInfoView)), at)
            ' PropertyDescriptorCollection.Sort returns a new collection in which the names in ns
            ' come first, in array order. For example, MasterCustomerId comes first and
            ' CountryCode comes 24th.
            Return pd.Sort(ns)
        End Function

#End Region ' FACTORY AND OTHER METHODS


    End Class


End Namespace
