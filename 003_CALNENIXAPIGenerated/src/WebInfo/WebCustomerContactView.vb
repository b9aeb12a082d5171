Imports System
Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo

Namespace WebInfo
    ''' <summary>
    ''' Web Customer Contact View
    ''' </summary>
    <Serializable()> _
    <DescriptionAttribute("Web Customer Contact View")> _
    Public Class WebCustomerContactView
        Inherits BusinessObject
        Implements IWebCustomerContactView

        ''' <summary>
        ''' These three flags do not come from the row. They stay False until code in this assembly
        ''' assigns them, because the fields are Friend and the properties expose no setter.
        ''' </summary>
        Friend _HasPrimaryPhone As Boolean
        Friend _HasPrimaryFax As Boolean
        Friend _HasPrimaryEmail As Boolean
#Region "CONSTRUCTORS"

        ''' <summary>
        ''' Default constructor, creates a <see cref="WebCustomerContactView"/> object
        ''' </summary>
        Public Sub New()
            MyBase.New()

        End Sub

        ''' <summary>
        ''' Create a <see cref="WebCustomerContactView">WebCustomerContactView</see> under the
        ''' given collection
        ''' </summary>
        ''' <param name="Container">The collection this object is created under</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' No row is passed, so the object's structure is left for the base class to supply.
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Create a <see cref="WebCustomerContactView">WebCustomerContactView</see> under the
        ''' given collection. The structure is defined by the row object
        ''' </summary>
        ''' <param name="Container">The collection this object is created under</param>
        ''' <param name="Row">The row which defines the object's structure.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            ' The row defines the object's structure, and the getters below read their fields from
            ' it.
            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        ''' Create a <see cref="WebCustomerContactView">WebCustomerContactView</see> structure based on the properties
        ''' of given schema
        ''' </summary>
        ''' <param name="Schema">The schema object from wich the object structure would be defined</param>
        Public Sub New(ByVal Schema As ISchema)
            ' The structure comes from the schema's properties, not from a data row.
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Create a <see cref="WebCustomerContactView">WebCustomerContactView</see> structure based on the 
        ''' information provided in the Serialization record
        ''' </summary>
        ''' <param name="info">The serialization record from wich the object is resurrected</param>
        ''' <param name="context">The streaming context</param>
        ''' <remarks>Usually used to describing the object across application domain parameters</remarks>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' This keeps the (info, context) signature that runtime deserialization calls for a
            ' Serializable type. Removing it leaves the object unable to be rebuilt from a
            ' serialization record.
            MyBase.New(info, context)

        End Sub

        ''' <summary>
        ''' Collection type associated with this business object
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' The collection type a container of these objects is expected to be. It must stay
                ' paired with WebCustomerContactViewList.
                Return GetType(WebCustomerContactViewList)
            End Get
        End Property

#End Region
#Region "Properties"
        ''' <summary>
        '''  The source property maps to field MasterCustomerId
        ''' </summary>
        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IWebCustomerContactView.MasterCustomerId
            Get
                ' Every field property is read-only and reads by field name. The string passed to
                ' the getter must match the column name in the row or schema that defined this
                ' object's structure.
                Return Getter(Of String)("MasterCustomerId")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field SubCustomerId
        ''' </summary>
        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IWebCustomerContactView.SubCustomerId
            Get
                ' This is the only identifier read through Getter(Of Integer). It is exposed as Integer
                ' while MasterCustomerId is a String, so the two together form the customer key.
                Return Getter(Of Integer)("SubCustomerId")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field CustomerOrganizationId
        ''' </summary>
        Public Overridable ReadOnly Property CustomerOrganizationId() As String Implements IWebCustomerContactView.CustomerOrganizationId
            Get
                Return Getter(Of String)("CustomerOrganizationId")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field CustomerOrganizationUnitId
        ''' </summary>
        Public Overridable ReadOnly Property CustomerOrganizationUnitId() As String Implements IWebCustomerContactView.CustomerOrganizationUnitId
            Get
                Return Getter(Of String)("CustomerOrganizationUnitId")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field LabelName
        ''' </summary>
        Public Overridable ReadOnly Property LabelName() As String Implements IWebCustomerContactView.LabelName
            Get
                Return Getter(Of String)("LabelName")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field NamePrefix
        ''' </summary>
        Public Overridable ReadOnly Property NamePrefix() As String Implements IWebCustomerContactView.NamePrefix
            Get
                Return Getter(Of String)("NamePrefix")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field FirstName
        ''' </summary>
        Public Overridable ReadOnly Property FirstName() As String Implements IWebCustomerContactView.FirstName
            Get
                Return Getter(Of String)("FirstName")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field MiddleName
        ''' </summary>
        Public Overridable ReadOnly Property MiddleName() As String Implements IWebCustomerContactView.MiddleName
            Get
                Return Getter(Of String)("MiddleName")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field LastName
        ''' </summary>
        Public Overridable ReadOnly Property LastName() As String Implements IWebCustomerContactView.LastName
            Get
                Return Getter(Of String)("LastName")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field LastFirstName
        ''' </summary>
        Public Overridable ReadOnly Property LastFirstName() As String Implements IWebCustomerContactView.LastFirstName
            Get
                Return Getter(Of String)("LastFirstName")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field NameSuffix
        ''' </summary>
        Public Overridable ReadOnly Property NameSuffix() As String Implements IWebCustomerContactView.NameSuffix
            Get
                Return Getter(Of String)("NameSuffix")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryAddress
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryAddress() As String Implements IWebCustomerContactView.PrimaryAddress
            Get
                Return Getter(Of String)("PrimaryAddress")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryAddressId
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryAddressId() As String Implements IWebCustomerContactView.PrimaryAddressId
            Get
                Return Getter(Of String)("PrimaryAddressId")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryPhoneAddress
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryPhoneAddress() As String Implements IWebCustomerContactView.PrimaryPhoneAddress
            Get
                Return Getter(Of String)("PrimaryPhoneAddress")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryPhoneLocation
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryPhoneLocation() As String Implements IWebCustomerContactView.PrimaryPhoneLocation
            Get
                Return Getter(Of String)("PrimaryPhoneLocation")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryFaxAddress
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryFaxAddress() As String Implements IWebCustomerContactView.PrimaryFaxAddress
            Get
                Return Getter(Of String)("PrimaryFaxAddress")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryFaxLocation
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryFaxLocation() As String Implements IWebCustomerContactView.PrimaryFaxLocation
            Get
                Return Getter(Of String)("PrimaryFaxLocation")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryEmailAddress
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements IWebCustomerContactView.PrimaryEmailAddress
            Get
                Return Getter(Of String)("PrimaryEmailAddress")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field PrimaryEmailLocation
        ''' </summary>
        Public Overridable ReadOnly Property PrimaryEmailLocation() As String Implements IWebCustomerContactView.PrimaryEmailLocation
            Get
                Return Getter(Of String)("PrimaryEmailLocation")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field UserDefinedField1
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField1() As String Implements IWebCustomerContactView.UserDefinedField1
            Get
                Return Getter(Of String)("UserDefinedField1")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field UserDefinedField2
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField2() As String Implements IWebCustomerContactView.UserDefinedField2
            Get
                Return Getter(Of String)("UserDefinedField2")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field UserDefinedField3
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField3() As String Implements IWebCustomerContactView.UserDefinedField3
            Get
                Return Getter(Of String)("UserDefinedField3")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field UserDefinedField4
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField4() As String Implements IWebCustomerContactView.UserDefinedField4
            Get
                Return Getter(Of String)("UserDefinedField4")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field UserDefinedField5
        ''' </summary>
        Public Overridable ReadOnly Property UserDefinedField5() As String Implements IWebCustomerContactView.UserDefinedField5
            Get
                Return Getter(Of String)("UserDefinedField5")
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field HasPrimaryPhone
        ''' </summary>
        Public Overridable ReadOnly Property HasPrimaryPhone() As Boolean Implements IWebCustomerContactView.HasPrimaryPhone
            Get
                ' Reads the Friend field, not Getter. The value therefore
                ' reflects whatever was last assigned in this assembly, not the underlying data
                ' row.
                Return _HasPrimaryPhone
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field HasPrimaryFax
        ''' </summary>
        Public Overridable ReadOnly Property HasPrimaryFax() As Boolean Implements IWebCustomerContactView.HasPrimaryFax
            Get
                ' Like HasPrimaryPhone, this is False unless assembly code has set _HasPrimaryFax.
                ' It is not derived from PrimaryFaxAddress.
                Return _HasPrimaryFax
            End Get
        End Property
        ''' <summary>
        '''  The source property maps to field HasPrimaryEmail
        ''' </summary>
        Public Overridable ReadOnly Property HasPrimaryEmail() As Boolean Implements IWebCustomerContactView.HasPrimaryEmail
            Get
                ' Like HasPrimaryPhone, this is False unless assembly code has set
                ' _HasPrimaryEmail. It is not derived from PrimaryEmailAddress.
                Return _HasPrimaryEmail
            End Get
        End Property
#End Region
#Region "Property Descriptors"

#Region "PropertyDescriptors"

        ''' <summary>
        ''' Get the collection of bindable property descriptors, sorted in the order of the properties.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim descriptor As PropertyDescriptor
            ' Every name here must match a property name exactly. Properties left out of this
            ' array, such as HasPrimaryPhone, HasPrimaryFax and HasPrimaryEmail, still appear in
            ' the result, but after these names in the collection's default, usually alphabetical,
            ' order. Renaming a property without updating its entry here moves it into that tail.
            Dim sort As String() = { _
"MasterCustomerId",  _
"SubCustomerId",  _
"CustomerOrganizationId",  _
"CustomerOrganizationUnitId",  _
"LabelName",  _
"NamePrefix",  _
"FirstName",  _
"MiddleName",  _
"LastName",  _
"LastFirstName",  _
"NameSuffix",  _
"PrimaryAddress",  _
"PrimaryAddressId",  _
"PrimaryPhoneAddress",  _
"PrimaryPhoneLocation",  _
"PrimaryFaxAddress",  _
"PrimaryFaxLocation",  _
"PrimaryEmailAddress",  _
"PrimaryEmailLocation",  _
"UserDefinedField1",  _
"UserDefinedField2",  _
"UserDefinedField3",  _
"UserDefinedField4",  _
"UserDefinedField5" _
}
            ' The filter holds a single Bindable(True) attribute, so only properties carrying that
            ' setting are meant to be returned.
            Dim attributes(0) As Attribute
            attributes(0) = New BindableAttribute(True)
            ' Descriptors are looked up through the API type registered for
            ' IWebCustomerContactView, not through GetType(WebCustomerContactView). The list
            ' reflects whatever type that interface resolves to.
            Dim baseDescriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebCustomerContactView)), attributes)
            ' Sort returns a new collection and leaves baseDescriptors unchanged. The names in the
            ' array come first, in array order, and every other descriptor follows. So a bound
            ' grid shows the identifiers, then the name parts, then the primary contact points,
            ' then the five user-defined fields.
            Return baseDescriptors.Sort(sort)
        End Function

#End Region

#End Region
    End Class 'WebCustomerContactView
End Namespace 'CALNENIX.API.Generated.WebInfo
