' Holds one customer tax exemption record as a business object, with every value kept in the base
' class's storage and read or written through Getter and Setter by property name rather than in
' fields of its own. Customer ids, date range, exemption id, comments, country, state and active
' flag can be set; the audit and concurrency values have getters only. Country and state are held
' as ICode objects and also exposed as strings that go through the code's List lookup.
' PropertyDescriptors gives data binding a fixed property order, and each constructor passes its
' arguments straight to the base class.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Serializable()> _
<System.ComponentModel.Description("Customer Tax Exempt Info")> _
Public Class CustomerTaxExemptInfo
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo


#Region " Getter / Setters "


    ''' <summary>
    ''' Overrides the base class to name CustomerTaxExemptInfoList as the collection type tied to
    ''' this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CustomerTaxExemptInfoList)
        End Get
    End Property

#Region " MasterCustomerId "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.MasterCustomerId
        Get
            ' The key string must match the name used by the base storage and in the
            ' PropertyDescriptors list; CType of Nothing to String yields Nothing.
            Return CType(Getter("MasterCustomerId"), System.String)
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property
#End Region ' MasterCustomerId 

#Region " SubCustomerId "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property SubCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), System.String)
        End Get
        Set(ByVal Value As String)
            Setter("SubCustomerId", Value)
        End Set
    End Property
#End Region ' SubCustomerId 

#Region " BeginDate "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property BeginDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.BeginDate
        Get
            ' The stored value is cast with CType, so if nothing is held under the key, the getter
            ' returns the default Date rather than Nothing.
            Return CType(Getter("BeginDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("BeginDate", Value)
        End Set
    End Property
#End Region ' BeginDate 

#Region " EndDate "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property EndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.EndDate
        Get
            Return CType(Getter("EndDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property
#End Region ' EndDate 

#Region " TaxExemptId "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property TaxExemptId() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.TaxExemptId
        Get
            Return CType(Getter("TaxExemptId"), System.String)
        End Get
        Set(ByVal Value As String)
            Setter("TaxExemptId", Value)
        End Set
    End Property
#End Region ' TaxExemptId 

#Region " Comments "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.Comments
        Get
            Return CType(Getter("Comments"), System.String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property
#End Region ' Comments 

#Region " AddedBy "

    ''' <summary>
    ''' There is no setter here, so this value is whatever the base class holds under the key, such
    ''' as one loaded from a row.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.AddedBy
        Get
            Return CType(Getter("AddedBy"), System.String)
        End Get
    End Property
#End Region ' AddedBy 

#Region " AddedOn "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property
#End Region ' AddedOn 

#Region " ChangedBy "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), System.String)
        End Get
    End Property
#End Region ' ChangedBy 

#Region " ChangedOn "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property
#End Region ' ChangedOn 

#Region " ConcurrencyId "

    ''' <summary>
    ''' Read-only like the audit fields; the value comes only from what the base storage already
    ''' holds under this key.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), System.String)
        End Get
    End Property
#End Region ' ConcurrencyId 

#Region " CustomerTaxExemptId "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property CustomerTaxExemptId() As String Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.CustomerTaxExemptId
        Get
            Return CType(Getter("CustomerTaxExemptId"), System.String)
        End Get
        Set(ByVal Value As String)
            Setter("CustomerTaxExemptId", Value)
        End Set
    End Property
#End Region ' CustomerTaxExemptId 

#Region " CountryCode "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property CountryCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.CountryCode
        Get
            Return CType(Getter("CountryCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("CountryCode", Value)
        End Set
    End Property

    <System.ComponentModel.Bindable(False)> _
    Public Property CountryCodeString() As System.String
        Get
            ' Reads the same key as CountryCode but through the two-argument Getter overload with
            ' True, and casts the result to String instead of ICode.
            Return CType(Getter("CountryCode", True), System.String)
        End Get
        Set(ByVal Value As System.String)
            ' Looks up the text in the List of the current CountryCode and converts the match to a
            ' code object, so CountryCode must already hold a code object; assigning through the
            ' property routes the value to Setter.
            Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject()
        End Set
    End Property
#End Region ' CountryCode 

#Region " State "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property State() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.State
        Get
            Return CType(Getter("State"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("State", Value)
        End Set
    End Property

    <System.ComponentModel.Bindable(False)> _
    Public Property StateString() As System.String
        Get
            ' Mirrors CountryCodeString: the same State key, read through the overload with True
            ' and cast to String.
            Return CType(Getter("State", True), System.String)
        End Get
        Set(ByVal Value As System.String)
            ' Requires State to be non-Nothing, since its List performs the lookup before the
            ' result is assigned back through State.
            Me.State = Me.State.List(Value).ToCodeObject()
        End Set
    End Property
#End Region ' State 

#Region " ActiveFlag "

    <System.ComponentModel.Bindable(True)> _
    Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo.ActiveFlag
        Get
            ' CType turns a missing value into False rather than raising an error.
            Return CType(Getter("ActiveFlag"), System.Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property
#End Region ' ActiveFlag 

#End Region ' Getter / Setters


#Region " PropertyDescriptors "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' PropertyDescriptorCollection.Sort puts the descriptors named here first, in this order,
        ' and sorts any others alphabetically after them.
        Dim propertyNames As String() = New String() {"MasterCustomerId", "SubCustomerId", "BeginDate", "EndDate", "TaxExemptId", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CustomerTaxExemptId", "CountryCode", "State", "ActiveFlag"}
        ' Passed as a filter for the Bindable(True) properties; CountryCodeString and StateString
        ' are marked Bindable(False).
        Dim attributes As System.Attribute() = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}
        ' The descriptors describe the type that the application registers for
        ' ICustomerTaxExemptInfo, which need not be this class.
        Dim properties As System.ComponentModel.PropertyDescriptorCollection = _
            [Global].App.TypeCache.GetProperties( _
            [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerTaxExemptInfo)), _
            attributes)

        Return properties.Sort(propertyNames)

    End Function

#End Region ' PropertyDescriptors

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Attaches the new object to a container without a data row by passing Nothing to the base
        ' constructor.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable attribute; the serialized state is restored
    ''' by the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region ' Constructors


End Class
End Namespace
