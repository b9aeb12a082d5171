' Wraps one customer Eft info record as a bindable business object whose values are held by the
' base class and reached by string field names through Getter and Setter. Each typed property
' converts the stored value with CLng, CInt, CStr, CDate or CType. The three code fields each pair
' an ICode property with a String twin that reads through the two-argument Getter and writes by
' looking the text up in the current code's list. Three further values live in plain Friend fields
' outside the named store. A shared function builds ordered property descriptors for data binding
' from the type resolved for ICustomerEftInfo.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    ''' Customer Eft Info
    <System.Serializable(), System.ComponentModel.Description("Customer Eft Info")> _
    Public Class CustomerEftInfo
        Inherits BusinessObject
        Implements ICustomerEftInfo
    #Region " Implementation "
        ''' Type of the list that contains this business object.
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Returns the list type itself rather than an instance, so no CustomerEftInfoList
                ' is created when the container type is asked for.
                Return GetType(CustomerEftInfoList)
            End Get
        End Property

        ''' Creates a new instance of the CustomerEftInfo object.
        Public Sub New()

            MyBase.New()

        End Sub

        ''' Creates a new instance of the CustomerEftInfo object.
        ''' Container containing this object
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

            ' Passing Nothing as the row attaches the object to Container without loading any
            ' values, so every field starts as whatever the base class holds before a Setter call.
            MyBase.New(Container, Nothing)

        End Sub

        ''' Creates a new instance of the CustomerEftInfo object populating it with data from
        ''' the provided row.
        ''' Container containing this object
        ''' DataRow from which to load this item
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, _
        ByVal Row As DataRow)

            ' Both arguments go to the base constructor unchanged; this class does no reading of
            ' Row on its own.
            MyBase.New(Container, Row)

        End Sub

        ''' Generated interface known to the business object.  This is used
        ''' to load the object based on data returned from the base API.
        ''' ISchema type for this generated interface
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' Special constructor used for Serialization
        ''' Serialization data used to initialize
        ''' the business object reference
        ''' Serialization context used to initialize
        ''' the business object reference
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The whole restore is left to the base class, and this class adds no handling of its
            ' own.
            MyBase.New(info, context)
        End Sub

    #End Region
    #Region " Properties "

        ''' Customer Eft Info Id
        <Bindable(True)> _
        Public Overridable Property CustomerEftInfoId() As Long Implements ICustomerEftInfo.CustomerEftInfoId
            Get
                ' Every property here reaches its value by a string key, so renaming a property
                ' does not rename its key, and the compiler cannot check that a key matches a
                ' stored field.
                Return CLng(Getter("CustomerEftInfoId"))
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerEftInfoId", Value)
            End Set
        End Property

        ''' Master Customer Id
        <Bindable(True)> _
        Public Overridable Property MasterCustomerId() As String Implements ICustomerEftInfo.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' Sub Customer Id
        <Bindable(True)> _
        Public Overridable Property SubCustomerId() As Integer Implements ICustomerEftInfo.SubCustomerId
            Get
                ' CInt throws OverflowException when the stored value lies outside the Integer
                ' range, and rounds a fractional value to the nearest even whole number, so 2.5
                ' becomes 2.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' Account Description
        <Bindable(True)> _
        Public Overridable Property AccountDescription() As String Implements ICustomerEftInfo.AccountDescription
            Get
                Return CStr(Getter("AccountDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("AccountDescription", Value)
            End Set
        End Property

        ''' Routing Number
        <Bindable(True)> _
        Public Overridable Property RoutingNumber() As String Implements ICustomerEftInfo.RoutingNumber
            Get
                Return CStr(Getter("RoutingNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("RoutingNumber", Value)
            End Set
        End Property

        ''' Bank Name
        <Bindable(True)> _
        Public Overridable Property BankName() As String Implements ICustomerEftInfo.BankName
            Get
                Return CStr(Getter("BankName"))
            End Get
            Set(ByVal Value As String)
                Setter("BankName", Value)
            End Set
        End Property

        ''' Account Type Code
        <Bindable(True)> _
        Public Overridable Property AccountTypeCode() As ICode Implements ICustomerEftInfo.AccountTypeCode
            Get
                ' CType passes Nothing through as Nothing but throws InvalidCastException if the
                ' stored object does not implement ICode.
                Return CType(Getter("AccountTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AccountTypeCode", Value)
            End Set
        End Property

        Public Property AccountTypeCodeString() As String Implements ICustomerEftInfo.AccountTypeCodeString
            Get
                ' Reads the same "AccountTypeCode" key as the ICode property but through the
                ' Getter overload with True, so the text comes from the base class rather than
                ' from converting the ICode object here.
                Return CStr(Getter("AccountTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves Value in the list of the code currently held, converts the match to a
                ' code object and assigns it through AccountTypeCode, so the write ends in the
                ' same Setter call as the typed property; the current AccountTypeCode must be set
                ' for its List to be reached.
                AccountTypeCode = AccountTypeCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' Encrypted After Calnenix Version 4.7.0
        <Bindable(True)> _
        Public Overridable Property BankAccountNumber() As String Implements ICustomerEftInfo.BankAccountNumber
            Get
                ' This value goes through the named store, while BankAccountNumberEncrypted sits
                ' in a separate Friend field, and nothing in this class keeps the two in step.
                Return CStr(Getter("BankAccountNumber"))
            End Get
            Set(ByVal Value As String)
                Setter("BankAccountNumber", Value)
            End Set
        End Property

        ''' Begin Date
        <Bindable(True)> _
        Public Overridable Property BeginDate() As Date Implements ICustomerEftInfo.BeginDate
            Get
                Return CDate(Getter("BeginDate"))
            End Get
            Set(ByVal Value As Date)
                ' Dates pass straight to Setter, and this class enforces no order between
                ' BeginDate and EndDate.
                Setter("BeginDate", Value)
            End Set
        End Property

        ''' End Date
        <Bindable(True)> _
        Public Overridable Property EndDate() As Date Implements ICustomerEftInfo.EndDate
            Get
                Return CDate(Getter("EndDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("EndDate", Value)
            End Set
        End Property

        ''' Prenote Status Code
        <Bindable(True)> _
        Public Overridable Property PrenoteStatusCode() As ICode Implements ICustomerEftInfo.PrenoteStatusCode
            Get
                Return CType(Getter("PrenoteStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PrenoteStatusCode", Value)
            End Set
        End Property

        Public Property PrenoteStatusCodeString() As String Implements ICustomerEftInfo.PrenoteStatusCodeString
            Get
                ' Follows the same two-argument Getter read as AccountTypeCodeString, but for the
                ' prenote status key.
                Return CStr(Getter("PrenoteStatusCode", True))
            End Get
            Set(ByVal Value As String)
                ' The lookup uses the list of the PrenoteStatusCode already held, so that code
                ' must be present before text can be assigned.
                PrenoteStatusCode = PrenoteStatusCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' Prenote Date
        <Bindable(True)> _
        Public Overridable Property PrenoteDate() As Date Implements ICustomerEftInfo.PrenoteDate
            Get
                Return CDate(Getter("PrenoteDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("PrenoteDate", Value)
            End Set
        End Property

        ''' Active Flag
        <Bindable(True)> _
        Public Overridable ReadOnly Property ActiveFlag() As String Implements ICustomerEftInfo.ActiveFlag
            Get
                ' Getter only: ActiveFlag cannot be set through this type, so its value is
                ' whatever the base class holds under that key.
                Return CStr(Getter("ActiveFlag"))
            End Get
        End Property

        ''' Bank Account Status Code
        <Bindable(True)> _
        Public Overridable Property BankAccountStatusCode() As ICode Implements ICustomerEftInfo.BankAccountStatusCode
            Get
                Return CType(Getter("BankAccountStatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("BankAccountStatusCode", Value)
            End Set
        End Property

        Public Property BankAccountStatusCodeString() As String Implements ICustomerEftInfo.BankAccountStatusCodeString
            Get
                Return CStr(Getter("BankAccountStatusCode", True))
            End Get
            Set(ByVal Value As String)
                ' Assigns through BankAccountStatusCode, so the text is checked against that
                ' code's own list and stored by its Setter call.
                BankAccountStatusCode = BankAccountStatusCode.List.Item(Value).ToCodeObject()
            End Set
        End Property

        ''' Bank Account Status Date
        <Bindable(True)> _
        Public Overridable Property BankAccountStatusDate() As Date Implements ICustomerEftInfo.BankAccountStatusDate
            Get
                Return CDate(Getter("BankAccountStatusDate"))
            End Get
            Set(ByVal Value As Date)
                Setter("BankAccountStatusDate", Value)
            End Set
        End Property

        ''' Added By
        <Bindable(True)> _
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerEftInfo.AddedBy
            Get
                ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId all have getters only,
                ' so callers read them but cannot write them through this class.
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' Added On
        <Bindable(True)> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerEftInfo.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        ''' Changed By
        <Bindable(True)> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerEftInfo.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' Changed On
        <Bindable(True)> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerEftInfo.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' Concurrency Id
        <Bindable(True)> _
        Public Overridable ReadOnly Property ConcurrencyId() As String Implements ICustomerEftInfo.ConcurrencyId
            Get
                Return CStr(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' Customer Info
        <Bindable(True)> _
        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements ICustomerEftInfo.CustomerInfo
            Get
                ' The related customer is read from the same named store and cast to ICustomer;
                ' CType throws InvalidCastException if the stored object does not implement that
                ' interface.
                Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        Public Overridable Property BankAccountNumberEncrypted() As String Implements ICustomerEftInfo.BankAccountNumberEncrypted
            Get
                ' Unlike the properties above, this one bypasses Getter and Setter and returns the
                ' Friend field directly.
                Return _BankAccountNumberEncrypted
            End Get
            Set(ByVal value As String)
                _BankAccountNumberEncrypted = value
            End Set
        End Property
        ''' <summary>
        ''' Starts as String.Empty; Friend access lets other code in the same assembly fill it
        ''' without the public setter.
        ''' </summary>
        Friend _BankAccountNumberEncrypted As String = String.Empty

        ''' <summary>
        ''' Read-only to callers; this class does not derive it from BankAccountNumber, so it holds
        ''' only what assembly code writes into the Friend field.
        ''' </summary>
        Public Overridable ReadOnly Property Last4DigitBankAccountNo() As String Implements ICustomerEftInfo.Last4DigitBankAccountNo
            Get
                Return _Last4DigitBankAccountNo
            End Get
        End Property
        ''' <summary>
        ''' Friend scope is the only way to give this read-only property a value, since the class
        ''' has no setter for it.
        ''' </summary>
        Friend _Last4DigitBankAccountNo As String = String.Empty

        Public Overridable ReadOnly Property CustomerLastFirstName() As String Implements ICustomerEftInfo.CustomerLastFirstName
            Get
                Return _CustomerLastFirstName
            End Get
        End Property
        ''' <summary>
        ''' Filled only through this Friend field; nothing in this class builds it from
        ''' CustomerInfo.
        ''' </summary>
        Friend _CustomerLastFirstName As String = String.Empty

    #End Region
    #Region " PropertyDescriptors "

        ''' Retrieves the set of PropertyDescriptors that define the properties
        ''' for this BusinessObject type.
        ''' This should not be called directly. Instead, you should
        ''' use the ObjectDescriptor.GetDescriptor() method so it can cache
        ''' the resulting descriptors and improve performance.
        ''' Set of PropertyDescriptor items describing the BusinessObject properties
        Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' A bound of 19 gives twenty slots, 0 through 19, so adding a property name means
            ' raising this bound first or the new assignment throws IndexOutOfRangeException.
            Dim objPropertyList(19) As String
            ' Holds one attribute, the BindableAttribute(True) that is set below and passed with
            ' the type to GetProperties.
            Dim objAttributes(0) As Attribute

            '*******************************************
            '* Populate the list of property names.
            '*******************************************
            objPropertyList(0) = "CustomerEftInfoId"
            objPropertyList(1) = "MasterCustomerId"
            objPropertyList(2) = "SubCustomerId"
            objPropertyList(3) = "AccountDescription"
            objPropertyList(4) = "RoutingNumber"
            objPropertyList(5) = "BankName"
            objPropertyList(6) = "AccountTypeCode"
            objPropertyList(7) = "BankAccountNumber"
            objPropertyList(8) = "BeginDate"
            objPropertyList(9) = "EndDate"
            objPropertyList(10) = "PrenoteStatusCode"
            objPropertyList(11) = "PrenoteDate"
            objPropertyList(12) = "ActiveFlag"
            objPropertyList(13) = "BankAccountStatusCode"
            objPropertyList(14) = "BankAccountStatusDate"
            objPropertyList(15) = "AddedBy"
            objPropertyList(16) = "AddedOn"
            objPropertyList(17) = "ChangedBy"
            objPropertyList(18) = "ChangedOn"
            ' The three code String twins, CustomerInfo and the three Friend-backed properties are
            ' left out of this list, so the sort below does not place them among the named order.
            objPropertyList(19) = "ConcurrencyId"

            '*******************************************
            '* Set the custom attributes to the Property.
            '******************************************
            objAttributes(0) = New BindableAttribute(True)

            ' PropertyDescriptorCollection.Sort with a name array puts the descriptors named in
            ' objPropertyList first in that exact order and any others after them in alphabetical
            ' order, so CustomerEftInfoId comes first and ConcurrencyId twentieth.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerEftInfo)), objAttributes).Sort(objPropertyList)

        End Function
    #End Region
    End Class
End Namespace
