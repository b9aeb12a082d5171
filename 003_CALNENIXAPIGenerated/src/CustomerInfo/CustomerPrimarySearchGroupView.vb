' Serves one customer search-group row as read-only typed properties: each one passes a fixed
' field name to the inherited Getter and returns the result. The three properties ending in String
' pass the same field name with True as a second argument and return a String. ContainerType names
' CustomerPrimarySearchGroupViewList as the matching collection type. The shared
' PropertyDescriptors function returns this view's property descriptors in a fixed order. The
' class declares no fields of its own, so every value comes through the base business object.
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core.BusinessObject
Imports System.ComponentModel


Namespace CustomerInfo


    ''' --- Display SearchGroup based on customer info, includes communications info -----
    <Serializable()> _
    <System.ComponentModel.Description("Customer Primary Search Group View")> _
    Public Class CustomerPrimarySearchGroupView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView


        ''' <summary>
        ''' Parameterless constructor; all initialisation is left to the base business object.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Creates an item tied to an owning collection; the container is forwarded unchanged to
        ''' the base constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub


        ''' <summary>
        ''' Creates an item from an owning collection and a System.Data.DataRow; both arguments go
        ''' unchanged to the base constructor, and nothing else is set here.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub


        ''' <summary>
        ''' Creates an item from a schema object; the schema is passed through to the base
        ''' constructor without further setup.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Constructor with the SerializationInfo and StreamingContext signature used by
        ''' formatter-based deserialization of this Serializable type; it forwards both to the base
        ''' and restores nothing itself.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)

        End Sub
        ''' <summary>
        ''' Names CustomerPrimarySearchGroupViewList as the collection type paired with this item
        ''' type, so the item and its list are linked by this override.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(CustomerPrimarySearchGroupViewList)
            End Get
        End Property



#Region "Method/Property Definitions"


        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.MasterCustomerId
            Get

                ' Every property in this region has only a Get, so the class exposes no way to
                ' write these fields.
                Return Getter("MasterCustomerId")
            End Get
        End Property


        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.SubCustomerId
            Get

                Return Getter("SubCustomerId")
            End Get
        End Property


        Public Overridable ReadOnly Property SearchName() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.SearchName
            Get

                Return Getter("SearchName")
            End Get
        End Property


        Public Overridable ReadOnly Property LabelName() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.LabelName
            Get

                Return Getter("LabelName")
            End Get
        End Property


        Public Overridable ReadOnly Property LastName() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.LastName
            Get

                Return Getter("LastName")
            End Get
        End Property


        Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.LastFirstName
            Get

                Return Getter("LastFirstName")
            End Get
        End Property


        ''' <summary>
        ''' Returns the class code as an ICode object; CustomerClassCodeString reads the same field
        ''' name but returns a String.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerClassCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.CustomerClassCode
            Get

                Return Getter("CustomerClassCode")
            End Get
        End Property


        ''' <summary>
        ''' Unlike the interface properties, this one is neither Overridable nor part of the
        ''' Implements list, so it is reachable only through this class and not through
        ''' ICustomerPrimarySearchGroupView.
        ''' </summary>
        Public ReadOnly Property CustomerClassCodeString() As String
            Get

                ' The True argument is the only difference from the CustomerClassCode getter;
                ' CustomerStatusCodeString and CountryCodeString follow the same pattern.
                Return Getter("CustomerClassCode", True)
            End Get
        End Property


        Public Overridable ReadOnly Property CustomerStatusCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.CustomerStatusCode
            Get

                Return Getter("CustomerStatusCode")
            End Get
        End Property


        Public ReadOnly Property CustomerStatusCodeString() As String
            Get

                Return Getter("CustomerStatusCode", True)
            End Get
        End Property


        Public Overridable ReadOnly Property PrimaryPhone() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PrimaryPhone
            Get

                Return Getter("PrimaryPhone")
            End Get
        End Property


        Public Overridable ReadOnly Property PrimaryFax() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PrimaryFax
            Get

                Return Getter("PrimaryFax")
            End Get
        End Property


        Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PrimaryEmailAddress
            Get

                Return Getter("PrimaryEmailAddress")
            End Get
        End Property


        Public Overridable ReadOnly Property PrimaryUrl() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PrimaryUrl
            Get

                Return Getter("PrimaryUrl")
            End Get
        End Property


        Public Overridable ReadOnly Property PrimarySearchGroup() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PrimarySearchGroup
            Get

                Return Getter("PrimarySearchGroup")
            End Get
        End Property


        Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.City
            Get

                Return Getter("City")
            End Get
        End Property


        Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.State
            Get

                Return Getter("State")
            End Get
        End Property


        Public Overridable ReadOnly Property PostalCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.PostalCode
            Get

                Return Getter("PostalCode")
            End Get
        End Property


        ''' <summary>
        ''' The address ID is typed Long, while SubCustomerId is Integer, so callers must not assume
        ''' both identifiers share one numeric type.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerAddressId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.CustomerAddressId
            Get

                Return Getter("CustomerAddressId")
            End Get
        End Property


        ''' <summary>
        ''' Communications is not named in the PropertyDescriptors order list, so where it lands in
        ''' that collection depends on Sort's default ordering.
        ''' </summary>
        Public Overridable ReadOnly Property Communications() As CALNENIX.API.CustomerInfo.ICustomerCommunications Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.Communications
            Get

                Return Getter("Communications")
            End Get
        End Property


        ''' <summary>
        ''' Like the class and status codes, the country code has an ICode form and a separate
        ''' String form in CountryCodeString.
        ''' </summary>
        Public Overridable ReadOnly Property CountryCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView.CountryCode
            Get

                Return Getter("CountryCode")
            End Get
        End Property


        Public ReadOnly Property CountryCodeString() As String
            Get

                Return Getter("CountryCode", True)
            End Get
        End Property



#End Region
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' These 18 names are the explicit order. PropertyDescriptorCollection.Sort places
            ' matching descriptors first in this order and any other descriptors after them in
            ' default order. Communications and the String variants are not listed.
            Dim Properties() As String = { _
                "MasterCustomerId", _
                "SubCustomerId", _
                "SearchName", _
                "LabelName", _
                "LastName", _
                "LastFirstName", _
                "CustomerClassCode", _
                "CustomerStatusCode", _
                "PrimaryPhone", _
                "PrimaryFax", _
                "PrimaryEmailAddress", _
                "PrimaryUrl", _
                "PrimarySearchGroup", _
                "City", _
                "State", _
                "PostalCode", _
                "CustomerAddressId", _
                "CountryCode"}
            ' Declaring Attributes(0) in VB gives an upper bound of 0, so the array holds exactly
            ' one element.
            Dim Attributes(0) As Attribute
            Dim collection As PropertyDescriptorCollection
            ' The single attribute passed to the cache lookup is BindableAttribute(True).
            Attributes(0) = New BindableAttribute(True)
            ' The type queried is whatever App maps to the ICustomerPrimarySearchGroupView
            ' interface, not necessarily this class, so a substituted implementation supplies its
            ' own descriptors.
            collection = Global.App.TypeCache.GetProperties( _
                Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerPrimarySearchGroupView)), Attributes)
            ' Sort returns a new collection ordered by the names above; the collection returned
            ' from the cache is left as it was.
            Return collection.Sort(Properties)
        End Function


    End Class


End Namespace
