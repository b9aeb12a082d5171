' Exposes one customer's credit record, covering identity, organization, terms, limit, status,
' comments and audit fields, as typed properties over a generic field store. Every property reads
' and writes through the inherited Getter and Setter, keyed by a field-name string. The two code
' fields can be handled either as ICode objects or as plain strings. A shared method returns the
' bindable property descriptors in a fixed display order.
Imports System.ComponentModel
Imports CALNENIX.API.Core


Namespace CustomerInfo

    ''' <summary>
    ''' Marking the class Serializable works together with the SerializationInfo constructor below,
    ''' so a serialized instance can be rebuilt.
    ''' </summary>
    <Serializable>
    <Description("Customer Credit Info")>
    Public Class CustomerCreditInfo
        Inherits BusinessObject
        Implements API.CustomerInfo.ICustomerCreditInfo


#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Supplies Nothing as the row, so the object belongs to the container but has no backing
        ''' data row yet.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object both to its owning collection and to an existing DataRow that supplies
        ''' its field values.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The serialization runtime calls this constructor to restore the object's state from the
        ''' stream.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Names the collection type that holds these objects, so the base can pair each item with
        ''' a CustomerCreditInfoList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(CustomerCreditInfoList)
            End Get
        End Property

        ''' <summary>
        ''' Each key string passed to Getter and Setter must match the field name exactly. A renamed
        ''' or misspelled key reads or writes a different field, and the compiler cannot catch it.
        ''' </summary>
        Public Overridable Property MasterCustomerId As String Implements API.CustomerInfo.ICustomerCreditInfo.MasterCustomerId
            Get
                Return Me.Getter(Of String)("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Integer Implements API.CustomerInfo.ICustomerCreditInfo.SubCustomerId
            Get
                Return Me.Getter(Of Integer)("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId As String Implements API.CustomerInfo.ICustomerCreditInfo.OrganizationId
            Get
                Return Me.Getter(Of String)("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements API.CustomerInfo.ICustomerCreditInfo.OrganizationUnitId
            Get
                Return Me.Getter(Of String)("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Me.Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property CreditTermsCode As ICode Implements API.CustomerInfo.ICustomerCreditInfo.CreditTermsCode
            Get
                Return Me.Getter(Of ICode)("CreditTermsCode")
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("CreditTermsCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads the same "CreditTermsCode" field as the ICode property, but asks Getter for a
        ''' String and passes the extra True flag.
        ''' </summary>
        Public Property CreditTermsCodeString As String Implements API.CustomerInfo.ICustomerCreditInfo.CreditTermsCodeString
            Get
                Return Me.Getter(Of String)("CreditTermsCode", True)
            End Get
            Set(ByVal Value As String)
                ' Looks Value up in the List of the code object currently stored, converts the
                ' match with ToCodeObject, and assigns it through CreditTermsCode. The existing
                ' code value therefore supplies the list used for the lookup.
                Me.CreditTermsCode = Me.CreditTermsCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CreditLimit As Decimal Implements API.CustomerInfo.ICustomerCreditInfo.CreditLimit
            Get
                Return Me.Getter(Of Decimal)("CreditLimit")
            End Get
            Set(ByVal Value As Decimal)
                Me.Setter("CreditLimit", Value)
            End Set
        End Property

        Public Overridable Property CreditStatusCode As ICode Implements API.CustomerInfo.ICustomerCreditInfo.CreditStatusCode
            Get
                Return Me.Getter(Of ICode)("CreditStatusCode")
            End Get
            Set(ByVal Value As ICode)
                Me.Setter("CreditStatusCode", Value)
            End Set
        End Property

        Public Property CreditStatusCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerCreditInfo.CreditStatusCodeString
            Get
                Return Me.Getter(Of String)("CreditStatusCode", True)
            End Get
            Set(ByVal Value As String)
                ' Follows the same pattern as CreditTermsCodeString: the current status code's
                ' List resolves the string, and the resulting code object is stored through
                ' CreditStatusCode.
                Me.CreditStatusCode = Me.CreditStatusCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CreditComments As String Implements API.CustomerInfo.ICustomerCreditInfo.CreditComments
            Get
                Return Me.Getter(Of String)("CreditComments")
            End Get
            Set(ByVal Value As String)
                Me.Setter("CreditComments", Value)
            End Set
        End Property

        Public Overridable Property PORequiredFlag As Boolean Implements API.CustomerInfo.ICustomerCreditInfo.PORequiredFlag
            Get
                Return Me.Getter(Of Boolean)("PORequiredFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("PORequiredFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties from here through ConcurrencyId have no setter in this class, so
        ''' callers can only read values already present in the field store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.CustomerInfo.ICustomerCreditInfo.AddedBy
            Get
                Return Me.Getter(Of String)("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements API.CustomerInfo.ICustomerCreditInfo.AddedOn
            Get
                Return Me.Getter(Of Date)("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.CustomerInfo.ICustomerCreditInfo.ChangedBy
            Get
                Return Me.Getter(Of String)("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements API.CustomerInfo.ICustomerCreditInfo.ChangedOn
            Get
                Return Me.Getter(Of Date)("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read as a Long from the "ConcurrencyId" field and exposed read-only, like the audit
        ''' fields.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.CustomerInfo.ICustomerCreditInfo.ConcurrencyId
            Get
                Return Me.Getter(Of Long)("ConcurrencyId")
            End Get
        End Property

#End Region

#Region " Static Methods "

        ''' <summary>
        ''' Shadows hides the base class's PropertyDescriptors for calls made through this type.
        ''' Being Shared, it can run without an instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            ' Maps the interface to its registered API type, keeps only properties marked
            ' Bindable(True), then sorts them. PropertyDescriptorCollection.Sort places the listed
            ' names first, in this order, and sorts any remaining properties afterwards with the
            ' default ordering. The two *CodeString properties are not in the list, so if they are
            ' bindable they follow the named ones.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerCreditInfo)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {
                 "MasterCustomerId",
                 "SubCustomerId",
                 "OrganizationId",
                 "OrganizationUnitId",
                 "CreditTermsCode",
                     "CreditLimit",
                 "CreditStatusCode",
                     "CreditComments",
                 "PORequiredFlag",
                 "AddedBy",
                 "AddedOn",
                 "ChangedBy",
                 "ChangedOn",
                 "ConcurrencyId"})

        End Function

#End Region

#Region " Overrides "

#End Region

    End Class

End Namespace
