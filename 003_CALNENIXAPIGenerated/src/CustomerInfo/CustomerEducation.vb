' Defines the customer education business object, which records a degree, a program type, an
' institution and a date range for one customer, plus read-only audit and concurrency values.
' Every property reads and writes through the inherited Getter and Setter by field name, so
' storage and change handling stay in BusinessObject. The constructors mirror the base ones so the
' object can be built on its own, inside a collection, from a DataRow, from a schema or by
' deserialization. The shared PropertyDescriptors function gives callers a fixed column order for
' binding.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Shared

Namespace CustomerInfo
<Serializable()>
<Description("Customer Education")>
Public Class CustomerEducation
    Inherits BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerEducation

#Region " Constructors "
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Passes Nothing as the row, unlike the next overload, which hands the base a DataRow along
    ''' with the container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Needed because the class is Serializable and derives from a type with a serialization
    ''' constructor; info and context go straight to the base, so this class adds no fields of its
    ''' own to restore.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Tells the base which collection type holds these objects, here CustomerEducationList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerEducationList)
        End Get
    End Property

#Region " Properties "
    <Description("Customer Education ID")>
    Public Overridable Property CustomerEducationId As Long
        Get
            Return Getter("CustomerEducationId")
        End Get
        Set(value As Long)
            Setter("CustomerEducationId", value)
        End Set
    End Property
    Public Overridable Property MasterCustomerId As String
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set(value As String)
            Setter("MasterCustomerId", value)
        End Set
    End Property
    Public Overridable Property SubCustomerId As Integer
        Get
            Return Getter("SubCustomerId")
        End Get
        Set(value As Integer)
            Setter("SubCustomerId", value)
        End Set
    End Property
    <Description("Degree")>
    Public Overridable Property ProgDegreeCode As ICode
        Get
            Return Getter("ProgDegreeCode")
        End Get
        Set(value As ICode)
            Setter("ProgDegreeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' A text view of the degree code: the getter reads the same ProgDegreeCode field as the typed
    ''' property but passes True as Getter's second argument.
    ''' </summary>
    Public Property ProgDegreeCodeString As String
        Get
            Return Getter("ProgDegreeCode", True)
        End Get
        Set(value As String)
            ' The lookup starts from the current ProgDegreeCode value, so that property must
            ' already hold a code object, or calling List on it raises a NullReferenceException;
            ' the found entry is converted back to an ICode and stored through the typed setter.
            ProgDegreeCode = ProgDegreeCode.List(value).ToCodeObject
        End Set
    End Property
    Public Overridable Property ProgTypeCode As ICode
        Get
            Return Getter("ProgTypeCode")
        End Get
        Set(value As ICode)
            Setter("ProgTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as ProgDegreeCodeString, for the program type code field.
    ''' </summary>
    Public Property ProgTypeCodeString As String
        Get
            Return Getter("ProgTypeCode", True)
        End Get
        Set(value As String)
            ProgTypeCode = ProgTypeCode.List(value).ToCodeObject
        End Set
    End Property
    <Description("Institution ID")>
    Public Overridable Property Institution As String
        Get
            Return Getter("Institution")
        End Get
        Set(value As String)
            Setter("Institution", value)
        End Set
    End Property
    <Description("Institution Name")>
    Public Overridable Property InstitutionName As String
        Get
            Return Getter("InstitutionName")
        End Get
        Set(value As String)
            Setter("InstitutionName", value)
        End Set
    End Property
    <Description("Begin Date")>
    Public Overridable Property BeginDate As Date
        Get
            Return Getter("BeginDate")
        End Get
        Set(value As Date)
            Setter("BeginDate", value)
        End Set
    End Property
    <Description("End Date")>
    Public Overridable Property EndDate As Date
        Get
            Return Getter("EndDate")
        End Get
        Set(value As Date)
            Setter("EndDate", value)
        End Set
    End Property
    Public Overridable Property Comments As String
        Get
            Return Getter("Comments")
        End Get
        Set(value As String)
            Setter("Comments", value)
        End Set
    End Property
    ''' <summary>
    ''' The audit and concurrency properties have no setter here, so this class never changes them;
    ''' they only echo what the base store holds.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String
        Get
            Return Getter("AddedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property AddedOn As Date
        Get
            Return Getter("AddedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedBy As String
        Get
            Return Getter("ChangedBy")
        End Get
    End Property
    Public Overridable ReadOnly Property ChangedOn As Date
        Get
            Return Getter("ChangedOn")
        End Get
    End Property
    Public Overridable ReadOnly Property ConcurrencyId As Long
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property
    Public Overridable ReadOnly Property Customer As CALNENIX.API.CustomerInfo.ICustomer
        Get
            Return Getter("Customer")
        End Get
    End Property
#End Region


    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A one-element filter array, so only properties marked Bindable(True) are returned.
        Dim requestedAttributes(0) As System.Attribute
        requestedAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The properties are read from the API type that App maps to ICustomerEducation, not from
        ' this class directly.
        Dim fullList As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerEducation)), requestedAttributes)
        ' Sort returns a new collection with these names first, in this order; properties left out
        ' of the list, such as Customer and the two String wrappers if they are returned, come
        ' after them.
        Dim sorted As System.ComponentModel.PropertyDescriptorCollection = fullList.Sort(New String() {
            "CustomerEducationId",
            "MasterCustomerId",
            "SubCustomerId",
            "ProgDegreeCode",
            "ProgTypeCode",
            "Institution",
            "InstitutionName",
            "BeginDate",
            "EndDate",
            "Comments",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId"
                                                 })
        Return sorted
    End Function



End Class
End Namespace
