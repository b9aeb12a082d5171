' Represents one customer postal mapping record as a business object. Each property reads and
' writes a named value through the inherited Getter and Setter, so the data lives in the base
' object's storage rather than in fields of this class. The constructors only forward to
' BusinessObject, which can start from a container collection, a DataRow, a schema or serialized
' data. ContainerType ties each item to the CustomerPostalMaps collection, and the shared
' PropertyDescriptors supplies the ordered property list used for data binding.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo
''' <summary>
''' Customer Postal Map
''' </summary>
<Serializable(),
 System.ComponentModel.Description("Customer Postal Map")> _
Public Class CustomerPostalMap
    Inherits BusinessObject
    Implements ICustomerPostalMap

    ''' <summary>
    ''' Relies on the implicit call to the parameterless base constructor, so no container, row or
    ''' schema is attached.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor, paired with the Serializable attribute; it hands the serialized
    ''' state to the base class to restore.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Names CustomerPostalMaps as the collection type that holds items of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerPostalMaps)
        End Get
    End Property

    '''<summary>
    ''' Master Customer Id
    ''' </summary>
    Public Overridable Property MasterCustomerId As String Implements ICustomerPostalMap.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Sub Customer Id
    ''' </summary>
    Public Overridable Property SubCustomerId As Integer Implements ICustomerPostalMap.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    '''<summary>
    ''' Country Code
    ''' </summary>
    Public Overridable Property CountryCode As ICode Implements ICustomerPostalMap.CountryCode
        Get
            Return CType(Getter("CountryCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("CountryCode", Value)
        End Set
    End Property

    '''<summary>
    ''' Country Code
    ''' </summary>
    <System.ComponentModel.Bindable(False)>
    Public Property CountryCodeString As String
        Get
            ' Reads the same CountryCode value as the typed property, but through the Getter
            ' overload with a True flag, and returns it as a String instead of an ICode.
            Return CType(Getter("CountryCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Converts the string by calling List on the current CountryCode object and turning
            ' the match into a code object with ToCodeObject. It then assigns the result through
            ' the CountryCode property, so the normal Setter path still runs.
            CountryCode = CountryCode.List(Value).ToCodeObject
        End Set
    End Property

    '''<summary>
    ''' Postal Code
    ''' </summary>
    Public Overridable Property PostalCode As String Implements ICustomerPostalMap.PostalCode
        Get
            Return CStr(Getter("PostalCode"))
        End Get
        Set(ByVal Value As String)
            Setter("PostalCode", Value)
        End Set
    End Property

    '''<summary>
    ''' Primary Search Group
    ''' </summary>
    Public Overridable Property PrimarySearchGroup As String Implements ICustomerPostalMap.PrimarySearchGroup
        Get
            Return CStr(Getter("PrimarySearchGroup"))
        End Get
        Set(ByVal Value As String)
            Setter("PrimarySearchGroup", Value)
        End Set
    End Property

    '''<summary>
    ''' Added By
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerPostalMap.AddedBy
        Get
            ' This audit property and the ones below it have no setter, so callers can only read
            ' values the base object already holds.
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    '''<summary>
    ''' Added On
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerPostalMap.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    '''<summary>
    ''' Changed By
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerPostalMap.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    '''<summary>
    ''' Changed On
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerPostalMap.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    '''<summary>
    ''' Concurrency Id
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerPostalMap.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    '''<summary>
    ''' Organization ID
    ''' </summary>
    Public Overridable Property OrganizationID As String Implements ICustomerPostalMap.OrganizationID
        Get
            Return CStr(Getter("OrganizationID"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationID", Value)
        End Set
    End Property

    '''<summary>
    ''' Organization Unit ID
    ''' </summary>
    Public Overridable Property OrganizationUnitID As String Implements ICustomerPostalMap.OrganizationUnitID
        Get
            Return CStr(Getter("OrganizationUnitID"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitID", Value)
        End Set
    End Property

    '''<summary>
    ''' Returns an array of property descriptors
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so sNames(11) has twelve slots, one for each name
        ' below; CountryCodeString is not among them.
        Dim sNames(11) As String
        Dim info(0) As System.Attribute
        sNames(0) = "MasterCustomerId"
        sNames(1) = "SubCustomerId"
        sNames(2) = "CountryCode"
        sNames(3) = "PostalCode"
        sNames(4) = "PrimarySearchGroup"
        sNames(5) = "AddedBy"
        sNames(6) = "AddedOn"
        sNames(7) = "ChangedBy"
        sNames(8) = "ChangedOn"
        sNames(9) = "ConcurrencyId"
        sNames(10) = "OrganizationID"
        sNames(11) = "OrganizationUnitID"
        ' The attribute array passes BindableAttribute(True) into the cache lookup, whereas
        ' CountryCodeString is declared Bindable(False).
        info(0) = New ComponentModel.BindableAttribute(True)
        ' The lookup runs on the concrete API type registered for ICustomerPostalMap. Sort with a
        ' name array puts the listed names first in array order, for example MasterCustomerId and
        ' then SubCustomerId, and places any descriptor not in the list after them alphabetically.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerPostalMap)), info).Sort(sNames)
    End Function

End Class
End Namespace
