' Holds one customer address-history record as a data-bound business object, with identifying
' keys, a group of New address fields, a matching group of Old address fields, and read-only audit
' values. No persisted property keeps data in this class: each getter and setter passes a fixed
' field-name string to the inherited Getter and Setter, so the base BusinessObject holds the
' values. Code-typed fields appear twice, once as an ICode and once as a string wrapper that
' resolves text through the current code's List. Two formatted-address strings are the only state
' kept in fields here, and every constructor empties them after the base constructor runs. The
' shared PropertyDescriptors method returns the bindable properties in a fixed display order.
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Interfaces.WcfExtensions
Imports CALNENIX.API.CustomerInfo
Namespace CustomerInfo

''' <summary>
''' Serializable marks the type for .NET runtime serialization, which goes with the constructor
''' taking SerializationInfo and StreamingContext below.
''' </summary>
<ComponentModel.Description("Customer Address History")> _
<Serializable()> _
Public Class CustomerAddressHistory
    Inherits BusinessObject
    Implements ICustomerAddressHistory


    ''' <summary>
    ''' Parameterless construction defers to the base default; like every overload here, it then
    ''' sets both formatted-address fields to String.Empty, so NewFormattedAddress and
    ''' OldFormattedAddress return an empty string rather than Nothing on a fresh instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        _NewFormattedAddress = String.Empty
        _OldFormattedAddress = String.Empty
    End Sub

    ''' <summary>
    ''' Attaches the item to a collection without a backing row by passing Nothing as the row to the
    ''' two-argument base constructor, the same base overload the next constructor uses with a real
    ''' row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
        _NewFormattedAddress = String.Empty
        _OldFormattedAddress = String.Empty
    End Sub

    ''' <summary>
    ''' Builds the item over an existing DataRow with its owning collection; the formatted-address
    ''' fields are not taken from the row and still start empty.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
        _NewFormattedAddress = String.Empty
        _OldFormattedAddress = String.Empty
    End Sub

    ''' <summary>
    ''' Builds the item from a schema alone, with no container and no row.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
        _NewFormattedAddress = String.Empty
        _OldFormattedAddress = String.Empty
    End Sub

    ''' <summary>
    ''' Deserialization path: the base rebuilds its own state from info first, and only then are the
    ''' formatted-address fields set to String.Empty, so whatever they held when the object was
    ''' serialized is not carried over by this constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        _NewFormattedAddress = String.Empty
        _OldFormattedAddress = String.Empty
    End Sub


    ''' <summary>
    ''' Overrides the base member to name CustomerAddressHistories as the container type for this
    ''' business object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerAddressHistories)
        End Get
    End Property

                    
    ''' <summary>
    ''' The string passed to Getter and Setter is the key the base layer stores the value under;
    ''' renaming the property does not rename the key, and the key, the interface member and the
    ''' matching entry in the PropertyDescriptors sort list must change together. Bindable(True) is
    ''' the same mark PropertyDescriptors builds its filter from.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Customer Address History ID")> _
    <FieldDescriptionAttribute("Customer Address History ID")> _
    Public Overridable Property CustomerAddressHistoryId() As Long Implements ICustomerAddressHistory.CustomerAddressHistoryId
        Get
            Return [Getter]("CustomerAddressHistoryId")
        End Get
        Set(ByVal Value As Long)
            [Setter]("CustomerAddressHistoryId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Master and sub customer IDs use the same pass-through pattern but differ in type: the master
    ''' ID is a String and the sub ID an Integer.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Master Customer ID")> _
    <FieldDescriptionAttribute("Master Customer ID")> _
    Public Overridable Property MasterCustomerId() As String Implements ICustomerAddressHistory.MasterCustomerId
        Get
            Return [Getter]("MasterCustomerId")
        End Get
        Set(ByVal Value As String)
            [Setter]("MasterCustomerId", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Sub Customer ID")> _
    <FieldDescriptionAttribute("Sub Customer ID")> _
    Public Overridable Property SubCustomerId() As Integer Implements ICustomerAddressHistory.SubCustomerId
        Get
            Return [Getter]("SubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            [Setter]("SubCustomerId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' CustomerAddressId is a Long key distinct from CustomerAddressHistoryId above; both pass
    ''' straight through to the base field store.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Customer Address ID")> _
    <FieldDescriptionAttribute("Customer Address ID")> _
    Public Overridable Property CustomerAddressId() As Long Implements ICustomerAddressHistory.CustomerAddressId
        Get
            Return [Getter]("CustomerAddressId")
        End Get
        Set(ByVal Value As Long)
            [Setter]("CustomerAddressId", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Held as an ICode object; AddressTypeCodeString below offers the same field key as text.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Address Type Code")> _
    <FieldDescriptionAttribute("Address Type Code")> _
    Public Overridable Property AddressTypeCode() As ICode Implements ICustomerAddressHistory.AddressTypeCode
        Get
            Return [Getter]("AddressTypeCode")
        End Get
        Set(ByVal Value As ICode)
            [Setter]("AddressTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Text view of AddressTypeCode. It carries no Bindable attribute and is absent from the sort
    ''' list, so PropertyDescriptors does not order it, and it is not part of
    ''' ICustomerAddressHistory.
    ''' </summary>
    Public Property AddressTypeCodeString() As String
            Get
                ' Passing True selects the two-argument Getter overload for the same key; what
                ' text it returns is decided in the base class.
                Return [Getter]("AddressTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' Text is resolved to a code object in three steps: the ICode already held
                ' supplies its List, the List is indexed by the given string, and ToCodeObject
                ' turns the entry into an ICode, which is assigned through the AddressTypeCode
                ' property so the Setter path still runs. The lookup therefore needs
                ' AddressTypeCode to hold a code object before this setter is used; what happens
                ' for a string the List does not contain depends on its Item.
                AddressTypeCode = AddressTypeCode.List.Item(Value).ToCodeObject    
            End Set
    End Property

    ''' <summary>
    ''' NewAddress1 through NewJobTitle form one address group of nineteen properties; the Old group
    ''' further down repeats the same nineteen with the same types, each under its own Old key.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address 1")> _
    <FieldDescriptionAttribute("New Address 1")> _
    Public Overridable Property NewAddress1() As String Implements ICustomerAddressHistory.NewAddress1
        Get
            Return [Getter]("NewAddress1")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAddress1", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address 2")> _
    <FieldDescriptionAttribute("New Address 2")> _
    Public Overridable Property NewAddress2() As String Implements ICustomerAddressHistory.NewAddress2
        Get
            Return [Getter]("NewAddress2")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAddress2", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address 3")> _
    <FieldDescriptionAttribute("New Address 3")> _
    Public Overridable Property NewAddress3() As String Implements ICustomerAddressHistory.NewAddress3
        Get
            Return [Getter]("NewAddress3")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAddress3", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address 4")> _
    <FieldDescriptionAttribute("New Address 4")> _
    Public Overridable Property NewAddress4() As String Implements ICustomerAddressHistory.NewAddress4
        Get
            Return [Getter]("NewAddress4")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAddress4", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' City, state and postal code are plain strings with no validation here; any value is handed
    ''' to Setter as given.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New City")> _
    <FieldDescriptionAttribute("New City")> _
    Public Overridable Property NewCity() As String Implements ICustomerAddressHistory.NewCity
        Get
            Return [Getter]("NewCity")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewCity", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New State")> _
    <FieldDescriptionAttribute("New State")> _
    Public Overridable Property NewState() As String Implements ICustomerAddressHistory.NewState
        Get
            Return [Getter]("NewState")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewState", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Postal Code")> _
    <FieldDescriptionAttribute("New Postal Code")> _
    Public Overridable Property NewPostalCode() As String Implements ICustomerAddressHistory.NewPostalCode
        Get
            Return [Getter]("NewPostalCode")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewPostalCode", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Mail Stop")> _
    <FieldDescriptionAttribute("New Mail Stop")> _
    Public Overridable Property NewMailStop() As String Implements ICustomerAddressHistory.NewMailStop
        Get
            Return [Getter]("NewMailStop")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewMailStop", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' NewCountryCode is a plain String rather than an ICode, so unlike the type and status codes
    ''' it has no string wrapper and no List lookup.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Country Code")> _
    <FieldDescriptionAttribute("New Country Code")> _
    Public Overridable Property NewCountryCode() As String Implements ICustomerAddressHistory.NewCountryCode
        Get
            Return [Getter]("NewCountryCode")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewCountryCode", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The country description is stored under its own key beside the country code; this class does
    ''' not derive one from the other.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Country Description")> _
    <FieldDescriptionAttribute("New Country Description")> _
    Public Overridable Property NewCountryDescription() As String Implements ICustomerAddressHistory.NewCountryDescription
        Get
            Return [Getter]("NewCountryDescription")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewCountryDescription", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New County")> _
    <FieldDescriptionAttribute("New County")> _
    Public Overridable Property NewCounty() As String Implements ICustomerAddressHistory.NewCounty
        Get
            Return [Getter]("NewCounty")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewCounty", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The New group carries its own address type code, separate from the top-level
    ''' AddressTypeCode; both are ICode values with text wrappers.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address Type Code")> _
    <FieldDescriptionAttribute("New Address Type Code")> _
    Public Overridable Property NewAddressTypeCode() As ICode Implements ICustomerAddressHistory.NewAddressTypeCode
        Get
            Return [Getter]("NewAddressTypeCode")
        End Get
        Set(ByVal Value As ICode)
            [Setter]("NewAddressTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as AddressTypeCodeString, but for the NewAddressTypeCode key; it is not
    ''' Bindable and not in the interface.
    ''' </summary>
    Public Property NewAddressTypeCodeString() As String
            Get
                Return [Getter]("NewAddressTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' The List of the current NewAddressTypeCode supplies the lookup, so that property
                ' must already hold a code object before a string is assigned here.
                NewAddressTypeCode = NewAddressTypeCode.List.Item(Value).ToCodeObject    
            End Set
    End Property

    ''' <summary>
    ''' Address status is the second ICode in each group, again paired with a string wrapper.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address Status Code")> _
    <FieldDescriptionAttribute("New Address Status Code")> _
    Public Overridable Property NewAddressStatusCode() As ICode Implements ICustomerAddressHistory.NewAddressStatusCode
        Get
            Return [Getter]("NewAddressStatusCode")
        End Get
        Set(ByVal Value As ICode)
            [Setter]("NewAddressStatusCode", Value)
        End Set
    End Property
    Public Property NewAddressStatusCodeString() As String
            Get
                Return [Getter]("NewAddressStatusCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves through NewAddressStatusCode's own List, not through the type code's
                ' List, so each code field is looked up in its own list.
                NewAddressStatusCode = NewAddressStatusCode.List.Item(Value).ToCodeObject    
            End Set
    End Property

    ''' <summary>
    ''' Label, company, attention, personal and job-title lines are plain strings stored under their
    ''' own keys; none is built from the address lines above.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Address Label")> _
    <FieldDescriptionAttribute("New Address Label")> _
    Public Overridable Property NewAddressLabel() As String Implements ICustomerAddressHistory.NewAddressLabel
        Get
            Return [Getter]("NewAddressLabel")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAddressLabel", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Label Name")> _
    <FieldDescriptionAttribute("New Label Name")> _
    Public Overridable Property NewLabelName() As String Implements ICustomerAddressHistory.NewLabelName
        Get
            Return [Getter]("NewLabelName")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewLabelName", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Company Name")> _
    <FieldDescriptionAttribute("New Company Name")> _
    Public Overridable Property NewCompanyName() As String Implements ICustomerAddressHistory.NewCompanyName
        Get
            Return [Getter]("NewCompanyName")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewCompanyName", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Attention Line")> _
    <FieldDescriptionAttribute("New Attention Line")> _
    Public Overridable Property NewAttentionLine() As String Implements ICustomerAddressHistory.NewAttentionLine
        Get
            Return [Getter]("NewAttentionLine")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewAttentionLine", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Keyed as NewPersonalLine, while the matching Old member uses the key OldPesonalLine; each
    ''' key matches its own property name and sort-list entry.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Personal Line")> _
    <FieldDescriptionAttribute("New Personal Line")> _
    Public Overridable Property NewPersonalLine() As String Implements ICustomerAddressHistory.NewPersonalLine
        Get
            Return [Getter]("NewPersonalLine")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewPersonalLine", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("New Job Title")> _
    <FieldDescriptionAttribute("New Job Title")> _
    Public Overridable Property NewJobTitle() As String Implements ICustomerAddressHistory.NewJobTitle
        Get
            Return [Getter]("NewJobTitle")
        End Get
        Set(ByVal Value As String)
            [Setter]("NewJobTitle", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Start of the Old group; each member mirrors the New member with the same suffix but reads
    ''' and writes a separate key, so changing a New value leaves its Old counterpart untouched.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address 1")> _
    <FieldDescriptionAttribute("Old Address 1")> _
    Public Overridable Property OldAddress1() As String Implements ICustomerAddressHistory.OldAddress1
        Get
            Return [Getter]("OldAddress1")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAddress1", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address 2")> _
    <FieldDescriptionAttribute("Old Address 2")> _
    Public Overridable Property OldAddress2() As String Implements ICustomerAddressHistory.OldAddress2
        Get
            Return [Getter]("OldAddress2")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAddress2", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address 3")> _
    <FieldDescriptionAttribute("Old Address 3")> _
    Public Overridable Property OldAddress3() As String Implements ICustomerAddressHistory.OldAddress3
        Get
            Return [Getter]("OldAddress3")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAddress3", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address 4")> _
    <FieldDescriptionAttribute("Old Address 4")> _
    Public Overridable Property OldAddress4() As String Implements ICustomerAddressHistory.OldAddress4
        Get
            Return [Getter]("OldAddress4")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAddress4", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old City")> _
    <FieldDescriptionAttribute("Old City")> _
    Public Overridable Property OldCity() As String Implements ICustomerAddressHistory.OldCity
        Get
            Return [Getter]("OldCity")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldCity", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old State")> _
    <FieldDescriptionAttribute("Old State")> _
    Public Overridable Property OldState() As String Implements ICustomerAddressHistory.OldState
        Get
            Return [Getter]("OldState")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldState", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Postal Code")> _
    <FieldDescriptionAttribute("Old Postal Code")> _
    Public Overridable Property OldPostalCode() As String Implements ICustomerAddressHistory.OldPostalCode
        Get
            Return [Getter]("OldPostalCode")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldPostalCode", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Mail Stop")> _
    <FieldDescriptionAttribute("Old Mail Stop")> _
    Public Overridable Property OldMailStop() As String Implements ICustomerAddressHistory.OldMailStop
        Get
            Return [Getter]("OldMailStop")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldMailStop", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' As in the New group, the Old country code is a plain String with no wrapper.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Country Code")> _
    <FieldDescriptionAttribute("Old Country Code")> _
    Public Overridable Property OldCountryCode() As String Implements ICustomerAddressHistory.OldCountryCode
        Get
            Return [Getter]("OldCountryCode")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldCountryCode", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Country Description")> _
    <FieldDescriptionAttribute("Old Country Description")> _
    Public Overridable Property OldCountryDescription() As String Implements ICustomerAddressHistory.OldCountryDescription
        Get
            Return [Getter]("OldCountryDescription")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldCountryDescription", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old County")> _
    <FieldDescriptionAttribute("Old County")> _
    Public Overridable Property OldCounty() As String Implements ICustomerAddressHistory.OldCounty
        Get
            Return [Getter]("OldCounty")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldCounty", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' Old address type code is an ICode with its own field key, independent of both
    ''' AddressTypeCode and NewAddressTypeCode.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address Type Code")> _
    <FieldDescriptionAttribute("Old Address Type Code")> _
    Public Overridable Property OldAddressTypeCode() As ICode Implements ICustomerAddressHistory.OldAddressTypeCode
        Get
            Return [Getter]("OldAddressTypeCode")
        End Get
        Set(ByVal Value As ICode)
            [Setter]("OldAddressTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Text wrapper for OldAddressTypeCode, outside the Bindable filter and the interface like the
    ''' other wrappers.
    ''' </summary>
    Public Property OldAddressTypeCodeString() As String
            Get
                Return [Getter]("OldAddressTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' The current OldAddressTypeCode must hold a code object, since its List performs
                ' the string lookup.
                OldAddressTypeCode = OldAddressTypeCode.List.Item(Value).ToCodeObject    
            End Set
    End Property

    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address Status Code")> _
    <FieldDescriptionAttribute("Old Address Status Code")> _
    Public Overridable Property OldAddressStatusCode() As ICode Implements ICustomerAddressHistory.OldAddressStatusCode
        Get
            Return [Getter]("OldAddressStatusCode")
        End Get
        Set(ByVal Value As ICode)
            [Setter]("OldAddressStatusCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Text wrapper for OldAddressStatusCode, built on the same Getter overload with True.
    ''' </summary>
    Public Property OldAddressStatusCodeString() As String
            Get
                Return [Getter]("OldAddressStatusCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolution goes through OldAddressStatusCode's own List and then back through
                ' the ICode property's Setter.
                OldAddressStatusCode = OldAddressStatusCode.List.Item(Value).ToCodeObject    
            End Set
    End Property

    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Address Label")> _
    <FieldDescriptionAttribute("Old Address Label")> _
    Public Overridable Property OldAddressLabel() As String Implements ICustomerAddressHistory.OldAddressLabel
        Get
            Return [Getter]("OldAddressLabel")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAddressLabel", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Label Name")> _
    <FieldDescriptionAttribute("Old Label Name")> _
    Public Overridable Property OldLabelName() As String Implements ICustomerAddressHistory.OldLabelName
        Get
            Return [Getter]("OldLabelName")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldLabelName", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Company Name")> _
    <FieldDescriptionAttribute("Old Company Name")> _
    Public Overridable Property OldCompanyName() As String Implements ICustomerAddressHistory.OldCompanyName
        Get
            Return [Getter]("OldCompanyName")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldCompanyName", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Attention Line")> _
    <FieldDescriptionAttribute("Old Attention Line")> _
    Public Overridable Property OldAttentionLine() As String Implements ICustomerAddressHistory.OldAttentionLine
        Get
            Return [Getter]("OldAttentionLine")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldAttentionLine", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' The key and the name are spelled OldPesonalLine, and the sort list in PropertyDescriptors
    ''' uses that same spelling, so all of them must change together.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Pesonal Line")> _
    <FieldDescriptionAttribute("Old Pesonal Line")> _
    Public Overridable Property OldPesonalLine() As String Implements ICustomerAddressHistory.OldPesonalLine
        Get
            Return [Getter]("OldPesonalLine")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldPesonalLine", Value)
        End Set
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Old Job Title")> _
    <FieldDescriptionAttribute("Old Job Title")> _
    Public Overridable Property OldJobTitle() As String Implements ICustomerAddressHistory.OldJobTitle
        Get
            Return [Getter]("OldJobTitle")
        End Get
        Set(ByVal Value As String)
            [Setter]("OldJobTitle", Value)
        End Set
    End Property
    
    ''' <summary>
    ''' From here on the audit and concurrency properties are read-only: with no Set block, their
    ''' values come only from what the base layer holds, and because a ReadOnly property implements
    ''' each interface member, callers cannot assign them through ICustomerAddressHistory either.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Added By")> _
    <FieldDescriptionAttribute("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerAddressHistory.AddedBy
        Get
            Return [Getter]("AddedBy")
        End Get
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Added On")> _
    <FieldDescriptionAttribute("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements ICustomerAddressHistory.AddedOn
        Get
            Return [Getter]("AddedOn")
        End Get
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Changed By")> _
    <FieldDescriptionAttribute("Changed By")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerAddressHistory.ChangedBy
        Get
            Return [Getter]("ChangedBy")
        End Get
    End Property
    
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Changed On")> _
    <FieldDescriptionAttribute("Changed On")> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements ICustomerAddressHistory.ChangedOn
        Get
            Return [Getter]("ChangedOn")
        End Get
    End Property
    
    ''' <summary>
    ''' ConcurrencyId is exposed as a read-only Long like the audit values, so it cannot be altered
    ''' through this object.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Concurrency ID")> _
    <FieldDescriptionAttribute("Concurrency ID")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerAddressHistory.ConcurrencyId
        Get
            Return [Getter]("ConcurrencyId")
        End Get
    End Property
    
    ''' <summary>
    ''' Bindable like the others but missing from the sort list in PropertyDescriptors, so if the
    ''' type cache returns it, it lands after the 48 listed names in the collection's default order.
    ''' </summary>
    <ComponentModel.Bindable(True)> _
    <ComponentModel.DescriptionAttribute("Application Event Details")> _
    <FieldDescriptionAttribute("Application Event Details")> _
    Public Overridable ReadOnly Property ApplicationEventDetails() As API.ApplicationInfo.IApplicationEventDetails Implements ICustomerAddressHistory.ApplicationEventDetails
        Get
            Return [Getter]("ApplicationEventDetails")
        End Get
    End Property
    
    ''' <summary>
    ''' Browsable(False) hides the formatted addresses from designers such as property grids, and
    ''' with no Bindable mark they fall outside the PropertyDescriptors filter. The value is not
    ''' read through Getter; it is whatever the Friend field holds.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Overridable ReadOnly Property NewFormattedAddress() As String Implements ICustomerAddressHistory.NewFormattedAddress
        Get
            Return _NewFormattedAddress
        End Get
    End Property
    ''' <summary>
    ''' Friend, so other code in the same assembly can assign it; within this class only the
    ''' constructors write it, always with String.Empty.
    ''' </summary>
    Friend _NewFormattedAddress As String
    ''' <summary>
    ''' Mirror of NewFormattedAddress for the Old group, returning the Friend field below rather
    ''' than a base-stored value.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
     Public Overridable ReadOnly Property OldFormattedAddress() As String Implements ICustomerAddressHistory.OldFormattedAddress
        Get
            Return _OldFormattedAddress
        End Get
    End Property
        ''' <summary>
        ''' Set to String.Empty by every constructor and otherwise only assignable from within the
        ''' assembly.
        ''' </summary>
        Friend _OldFormattedAddress As String
    
    Public Overridable Function RevertAddressToOldAddress() As Boolean Implements ICustomerAddressHistory.RevertAddressToOldAddress
        Throw New NotImplementedException(" RevertAddressToOldAddress is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    
    ''' <summary>
    ''' Returns the bindable property descriptors in a fixed order, for callers such as grids that
    ''' list the fields. Descriptors come from the type App.GetAPITypeForInterface returns for
    ''' ICustomerAddressHistory, not from GetType(CustomerAddressHistory) directly, and pass through
    ''' App.TypeCache.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Comma-separated order of 48 property names: keys, the New group, the Old group, then
        ' audit values and ConcurrencyId. Names must match property names exactly, including
        ' OldPesonalLine; a name with no matching descriptor simply places nothing.
        Const _SortProperties As String = "CustomerAddressHistoryId,MasterCustomerId,SubCustomerId,CustomerAddressId,AddressTypeCode,NewAddress1,NewAddress2,NewAddress3,NewAddress4,NewCity,NewState,NewPostalCode,NewMailStop,NewCountryCode,NewCountryDescription,NewCounty,NewAddressTypeCode,NewAddressStatusCode,NewAddressLabel,NewLabelName,NewCompanyName,NewAttentionLine,NewPersonalLine,NewJobTitle,OldAddress1,OldAddress2,OldAddress3,OldAddress4,OldCity,OldState,OldPostalCode,OldMailStop,OldCountryCode,OldCountryDescription,OldCounty,OldAddressTypeCode,OldAddressStatusCode,OldAddressLabel,OldLabelName,OldCompanyName,OldAttentionLine,OldPesonalLine,OldJobTitle,AddedBy,AddedOn,ChangedBy,ChangedOn,ConcurrencyId"
        ' A one-element attribute array; Dim _Attributes(0) gives upper bound 0, so exactly one
        ' slot.
        Dim _Attributes(0) As Attribute
        ' The filter holds BindableAttribute(True), matching the Bindable(True) mark on the
        ' persisted properties above.
        _Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The interface type is first mapped to its API type, then that type's properties are
        ' fetched through the cache with the attribute filter.
        Dim _Collection As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerAddressHistory)), _Attributes)
        ' Split on commas turns the constant into a 48-element array;
        ' PropertyDescriptorCollection.Sort places listed names first in that order and the rest
        ' after them in the collection's default order. For example, CustomerAddressHistoryId
        ' comes first and ConcurrencyId 48th, with ApplicationEventDetails after them if present.
        ' Sort returns a new collection, which is what is returned.
        Return _Collection.Sort(_SortProperties.Split(","c))
    End Function
End Class
End Namespace
