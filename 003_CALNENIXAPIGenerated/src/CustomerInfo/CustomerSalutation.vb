' Represents one customer salutation record as a data-bindable business object. Each property
' reads or writes its value by name through the inherited Getter and Setter, so the object keeps
' no private fields of its own. The constructors all forward to the base class and cover several
' cases: an empty object, one inside a collection, one wrapping an existing DataRow, one built
' from a schema, and one rebuilt by deserialization. PropertyDescriptors lists the bindable
' properties in a fixed order for binding.
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports System.Reflection

Namespace CustomerInfo
    <Serializable(), System.ComponentModel.Description("Customer Salutation")> _
    Public Class CustomerSalutation
        Inherits CALNENIX.API.Core.BusinessObject
        Implements ICustomerSalutation         
        
        Public Sub New()
            MyBase.New()
        End Sub
        
        Public Sub New(Container As IBusinessObjectCollection)
            ' Joins the collection without a backing row, passing Nothing where the row would go.
            MyBase.New(Container, Nothing)
        End Sub
		
		''' <summary>
		''' Wraps an existing DataRow, so the property getters read that row's values through the
		''' base class.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		
		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

        ''' <summary>
        ''' Rebuilds the object during deserialization by passing the stored data straight to the
        ''' base class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
		
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Names CustomerSalutations as the collection type that holds these objects.
				Return GetType(CustomerSalutations)
			End Get
		End Property
		
		
        Public Overridable Property MasterCustomerId As String Implements API.CustomerInfo.ICustomerSalutation.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId As Integer Implements API.CustomerInfo.ICustomerSalutation.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        <System.ComponentModel.Bindable(True)> _
        Public Overridable Property SalutationTypeCode As ICode Implements API.CustomerInfo.ICustomerSalutation.SalutationTypeCode
            Get
                Return Getter("SalutationTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("SalutationTypeCode", Value)
            End Set
        End Property
            
        ''' <summary>
        ''' Gets or sets the human-readable value associated with the SalutationTypeCode code-value
        ''' </summary>
        Public Property SalutationTypeCodeString As String Implements API.CustomerInfo.ICustomerSalutation.SalutationTypeCodeString
            Get
                ' Reads the same SalutationTypeCode key as the ICode property, so the string view
                ' and the code object always reflect one stored value.
                Return Getter("SalutationTypeCode", True)
            End Get
            Set(value As String)
                ' Looks up the new code through the list of the currently assigned code object, so
                ' a code must already be set before this setter runs.
                SalutationTypeCode = SalutationTypeCode.List(value).ToCodeObject
            End Set
        End Property
        Public Overridable Property Salutation As String Implements API.CustomerInfo.ICustomerSalutation.Salutation
            Get
                Return Getter("Salutation")
            End Get
            Set(ByVal Value As String)
                Setter("Salutation", Value)
            End Set
        End Property

        Public Overridable Property DefaultFlag As Boolean Implements API.CustomerInfo.ICustomerSalutation.DefaultFlag
            Get
                Return Getter("DefaultFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("DefaultFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read-only, like the other audit properties below, so only the underlying data supplies
        ''' these values.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements API.CustomerInfo.ICustomerSalutation.AddedBy
            Get
                Return Getter("AddedBy")
            End Get

        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements API.CustomerInfo.ICustomerSalutation.AddedOn
            Get
                Return Getter("AddedOn")
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements API.CustomerInfo.ICustomerSalutation.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements API.CustomerInfo.ICustomerSalutation.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get

        End Property

        ''' <summary>
        ''' Read-only here, so callers can read the concurrency value but cannot change it through
        ''' this object.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.CustomerInfo.ICustomerSalutation.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get

        End Property


        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Must equal the number of names assigned below; ten names fill indexes 0 to 9.
            Const c_PropertyCount As Integer = 10

            Dim l_propertyDescriptors As System.ComponentModel.PropertyDescriptorCollection

            Dim l_arrDescriptors(c_PropertyCount - 1) As String
            Dim l_arrAttributes(0) As System.Attribute

            l_arrDescriptors(0) = "MasterCustomerId"
            l_arrDescriptors(1) = "SubCustomerId"
            l_arrDescriptors(2) = "SalutationTypeCode"
            l_arrDescriptors(3) = "Salutation"
            l_arrDescriptors(4) = "DefaultFlag"
            l_arrDescriptors(5) = "AddedBy"
            l_arrDescriptors(6) = "AddedOn"
            l_arrDescriptors(7) = "ChangedBy"
            l_arrDescriptors(8) = "ChangedOn"
            l_arrDescriptors(9) = "ConcurrencyId"

            ' Passed to the type cache as the only attribute filter for the property lookup.
            l_arrAttributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Fetches descriptors for the API type that App maps to the ICustomerSalutation
            ' interface, not necessarily for this class itself.
            l_propertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerSalutation)), l_arrAttributes)

            ' Sort with a name array puts the listed names first, in array order, and places any
            ' remaining descriptors after them alphabetically.
            Return l_propertyDescriptors.Sort(l_arrDescriptors)
        End Function



    End Class
End Namespace
