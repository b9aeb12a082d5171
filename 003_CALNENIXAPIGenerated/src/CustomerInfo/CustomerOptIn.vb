' Represents one customer opt-in record as a business object. Almost every property reads and
' writes a named field through the inherited Getter and Setter. Each ICode-valued field has a
' String companion. The companion reads the same field with Getter's second argument set to True,
' and it writes by looking the text up in the current code's List. DeliveryMethodCode and
' DeliveryMethodCodeList are held in plain fields instead. The shared PropertyDescriptors function
' gives binding code the bindable properties of the interface's API type, sorted in a set order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.OrderInfo
Namespace CustomerInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, so instances can cross
''' serialization boundaries.
''' </summary>
<Serializable()>
<Description("Customer Opt In")>
Public Class CustomerOptIn
    Inherits BusinessObject
    Implements ICustomerOptIn

    ''' <summary>
    ''' Kept outside Getter/Setter, so this value is not part of the field storage the other
    ''' properties use. It starts as an empty string, not Nothing.
    ''' </summary>
    Friend _DeliveryMethodCode As String = String.Empty
    ''' <summary>
    ''' Within this class it is only read, by DeliveryMethodCodeList. Friend access lets other code
    ''' in the same assembly populate it.
    ''' </summary>
    Friend _DeliveryMethodCodeList As ICodeList

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, giving an object attached to a container but not bound to an
    ''' existing DataRow.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Use this overload to wrap a row already loaded into the container's data.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable pattern; restoring state is left entirely
    ''' to the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region
#Region "Overridables"
    ''' <summary>
    ''' Tells the base class which collection type holds these objects, here CustomerOptIns.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CustomerOptIns)
        End Get
    End Property
#End Region
#Region "Properties"

    ''' <summary>
    ''' Getter returns Object, so CLng must convert it. A non-numeric value raises
    ''' InvalidCastException at read time, not at set time.
    ''' </summary>
    Public Overridable Property CustomerOptInId As Long Implements ICustomerOptIn.CustomerOptInId
        Get
            Return CLng(Getter("CustomerOptInId"))
        End Get
        Set(Value As Long)
            Setter("CustomerOptInId", Value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements ICustomerOptIn.MasterCustomerId
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set(Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements ICustomerOptIn.SubCustomerId
        Get
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set(Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId As String Implements ICustomerOptIn.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements ICustomerOptIn.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Stores the code object itself. The OptionTypeCodeString property below gives text access to
    ''' the same field.
    ''' </summary>
    Public Overridable Property OptionTypeCode As ICode Implements ICustomerOptIn.OptionTypeCode
        Get
            Return CType(Getter("OptionTypeCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("OptionTypeCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Not Overridable, but its setter assigns through the Overridable OptionTypeCode, so an
    ''' override there also applies here. For example, setting "X" runs
    ''' OptionTypeCode.List("X").ToCodeObject() and then Setter("OptionTypeCode", result).
    ''' OptionTypeCode must not be Nothing, because List is called on it.
    ''' </summary>
    Public Property OptionTypeCodeString As String Implements ICustomerOptIn.OptionTypeCodeString
        Get
            Return CStr(Getter("OptionTypeCode", True))
        End Get
        Set(Value As String)
            OptionTypeCode = OptionTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ProductId As Long Implements ICustomerOptIn.ProductId
        Get
            Return CLng(Getter("ProductId"))
        End Get
        Set(Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property OptionDescription As String Implements ICustomerOptIn.OptionDescription
        Get
            Return CStr(Getter("OptionDescription"))
        End Get
        Set(Value As String)
            Setter("OptionDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' CBool turns the stored value into True/False. A value it cannot convert throws on read.
    ''' </summary>
    Public Overridable Property OptedInFlag As Boolean Implements ICustomerOptIn.OptedInFlag
        Get
            Return CBool(Getter("OptedInFlag"))
        End Get
        Set(Value As Boolean)
            Setter("OptedInFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' CDate conversion. OptInExpirationDate and OptedOutDate below follow the same pattern.
    ''' </summary>
    Public Overridable Property OptedInDate As Date Implements ICustomerOptIn.OptedInDate
        Get
            Return CDate(Getter("OptedInDate"))
        End Get
        Set(Value As Date)
            Setter("OptedInDate", Value)
        End Set
    End Property

    Public Overridable Property OptInExpirationDate As Date Implements ICustomerOptIn.OptInExpirationDate
        Get
            Return CDate(Getter("OptInExpirationDate"))
        End Get
        Set(Value As Date)
            Setter("OptInExpirationDate", Value)
        End Set
    End Property

    Public Overridable Property OptedOutDate As Date Implements ICustomerOptIn.OptedOutDate
        Get
            Return CDate(Getter("OptedOutDate"))
        End Get
        Set(Value As Date)
            Setter("OptedOutDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Code object for the opt-out reason. Its String companion follows the same List lookup
    ''' pattern as OptionTypeCodeString.
    ''' </summary>
    Public Overridable Property OptOutReasonCode As ICode Implements ICustomerOptIn.OptOutReasonCode
        Get
            Return CType(Getter("OptOutReasonCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("OptOutReasonCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Setting the text requires OptOutReasonCode to be non-Nothing, since the lookup runs on its
    ''' List.
    ''' </summary>
    Public Property OptOutReasonCodeString As String Implements ICustomerOptIn.OptOutReasonCodeString
        Get
            Return CStr(Getter("OptOutReasonCode", True))
        End Get
        Set(Value As String)
            OptOutReasonCode = OptOutReasonCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property CommunicationChoiceCode As ICode Implements ICustomerOptIn.CommunicationChoiceCode
        Get
            Return CType(Getter("CommunicationChoiceCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("CommunicationChoiceCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same text-to-code lookup, against CommunicationChoiceCode's list.
    ''' </summary>
    Public Property CommunicationChoiceCodeString As String Implements ICustomerOptIn.CommunicationChoiceCodeString
        Get
            Return CStr(Getter("CommunicationChoiceCode", True))
        End Get
        Set(Value As String)
            CommunicationChoiceCode = CommunicationChoiceCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property EmailFaxUseCode As ICode Implements ICustomerOptIn.EmailFaxUseCode
        Get
            Return CType(Getter("EmailFaxUseCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("EmailFaxUseCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same text-to-code lookup, against EmailFaxUseCode's list.
    ''' </summary>
    Public Property EmailFaxUseCodeString As String Implements ICustomerOptIn.EmailFaxUseCodeString
        Get
            Return CStr(Getter("EmailFaxUseCode", True))
        End Get
        Set(Value As String)
            EmailFaxUseCode = EmailFaxUseCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' The field key matches the property name letter for letter, so renaming one without the other
    ''' breaks the lookup.
    ''' </summary>
    Public Overridable Property PreferredCommunicatinSeq As Long Implements ICustomerOptIn.PreferredCommunicatinSeq
        Get
            Return CLng(Getter("PreferredCommunicatinSeq"))
        End Get
        Set(Value As Long)
            Setter("PreferredCommunicatinSeq", Value)
        End Set
    End Property

    Public Overridable Property AddressUseCode As ICode Implements ICustomerOptIn.AddressUseCode
        Get
            Return CType(Getter("AddressUseCode"), ICode)
        End Get
        Set(Value As ICode)
            Setter("AddressUseCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same text-to-code lookup, against AddressUseCode's list.
    ''' </summary>
    Public Property AddressUseCodeString As String Implements ICustomerOptIn.AddressUseCodeString
        Get
            Return CStr(Getter("AddressUseCode", True))
        End Get
        Set(Value As String)
            AddressUseCode = AddressUseCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property PreferredAddressId As Long Implements ICustomerOptIn.PreferredAddressId
        Get
            Return CLng(Getter("PreferredAddressId"))
        End Get
        Set(Value As Long)
            Setter("PreferredAddressId", Value)
        End Set
    End Property

    Public Overridable Property Comments As String Implements ICustomerOptIn.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties here and below have no setter in this class, so their values come only
    ''' from whatever populates the underlying fields.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements ICustomerOptIn.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements ICustomerOptIn.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements ICustomerOptIn.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements ICustomerOptIn.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Read-only here. Its field is still listed in PropertyDescriptors, so it is exposed to
    ''' binding.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerOptIn.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Related object fetched through Getter by name. CType throws if the stored object does not
    ''' implement ICustomer. The three related-object properties below work the same way.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements ICustomerOptIn.CustomerInfo
        Get
            Return CType(Getter("CustomerInfo"), ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderMbrSubscriptions As IOrderMembershipSubscriptions Implements ICustomerOptIn.OrderMbrSubscriptions
        Get
            Return CType(Getter("OrderMbrSubscriptions"), IOrderMembershipSubscriptions)
        End Get
    End Property

    Public Overridable ReadOnly Property MarketingOptInOptionsView As IMarketingOptInOptionsView Implements ICustomerOptIn.MarketingOptInOptionsView
        Get
            Return CType(Getter("MarketingOptInOptionsView"), IMarketingOptInOptionsView)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerAddress As ICustomerAddress Implements ICustomerOptIn.CustomerAddress
        Get
            Return CType(Getter("CustomerAddress"), ICustomerAddress)
        End Get
    End Property

    ''' <summary>
    ''' Plain String, not ICode, so it has no code list and no String companion.
    ''' </summary>
    Public Overridable Property PreferredCommunicationMethodCode As String Implements ICustomerOptIn.PreferredCommunicationMethodCode
        Get
            Return CStr(Getter("PreferredCommunicationMethodCode"))
        End Get
        Set(Value As String)
            Setter("PreferredCommunicationMethodCode", Value)
        End Set
    End Property
    ''' <summary>
    ''' Always throws. A class that derives from this one must override it to get a working check.
    ''' </summary>
    Public Overridable Function IsPreferredCommunicationMethodValid(PreferredCommMethod As String) As Boolean Implements ICustomerOptIn.IsPreferredCommunicationMethodValid
        Throw New NotImplementedException(" IsPreferredCommunicationMethodValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Backed by _DeliveryMethodCode rather than Getter/Setter, so changes here do not pass through
    ''' Setter.
    ''' </summary>
    Public Overridable Property DeliveryMethodCode As String Implements ICustomerOptIn.DeliveryMethodCode
        Get
            Return _DeliveryMethodCode
        End Get
        Set(Value As String)
            _DeliveryMethodCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns _DeliveryMethodCodeList as it is. It is Nothing until some code in the assembly
    ''' assigns the field.
    ''' </summary>
    Public Overridable ReadOnly Property DeliveryMethodCodeList As ICodeList Implements ICustomerOptIn.DeliveryMethodCodeList
        Get
            Return _DeliveryMethodCodeList
        End Get
    End Property

    ''' <summary>
    ''' String field; it has no code object paired with it.
    ''' </summary>
    Public Overridable Property PreferredAddressTypeCode As String Implements ICustomerOptIn.PreferredAddressTypeCode
        Get
            Return CStr(Getter("PreferredAddressTypeCode"))
        End Get
        Set(Value As String)
            Setter("PreferredAddressTypeCode", Value)
        End Set
    End Property

    Public Overridable Property OptionShortName As ICode Implements ICustomerOptIn.OptionShortName
        Get
            Return CType(Getter("OptionShortName"), ICode)
        End Get
        Set(Value As ICode)
            Setter("OptionShortName", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same text-to-code lookup, against OptionShortName's list.
    ''' </summary>
    Public Property OptionShortNameString As String Implements ICustomerOptIn.OptionShortNameString
        Get
            Return CStr(Getter("OptionShortName", True))
        End Get
        Set(Value As String)
            OptionShortName = OptionShortName.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property OptionShortSubName As ICode Implements ICustomerOptIn.OptionShortSubName
        Get
            Return CType(Getter("OptionShortSubName"), ICode)
        End Get
        Set(Value As ICode)
            Setter("OptionShortSubName", Value)
        End Set
    End Property
    ''' <summary>
    ''' Same text-to-code lookup, against OptionShortSubName's list.
    ''' </summary>
    Public Property OptionShortSubNameString As String Implements ICustomerOptIn.OptionShortSubNameString
        Get
            Return CStr(Getter("OptionShortSubName", True))
        End Get
        Set(Value As String)
            OptionShortSubName = OptionShortSubName.List(Value).ToCodeObject()
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Builds the descriptor set used for data binding. It filters properties of the interface's
    ''' API type by BindableAttribute(True), then orders them by the name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attributes() As Attribute
        Dim properties As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so 27 gives 28 slots (indexes 0 to 27). Adding a name
        ' means raising the bound, or the new assignment throws IndexOutOfRangeException.
        Dim propertyNames(27) As String
        ' A single-element attribute array, so exactly one filter attribute is applied.
        ReDim attributes(0)
        propertyNames(0) = "CustomerOptInId"
        propertyNames(1) = "MasterCustomerId"
        propertyNames(2) = "SubCustomerId"
        propertyNames(3) = "OrganizationId"
        propertyNames(4) = "OrganizationUnitId"
        ' Only the ICode property names are listed. The String companions, relational properties
        ' and DeliveryMethodCode fall outside this ordering.
        propertyNames(5) = "OptionTypeCode"
        propertyNames(6) = "ProductId"
        propertyNames(7) = "OptionDescription"
        propertyNames(8) = "OptedInFlag"
        propertyNames(9) = "OptedInDate"
        propertyNames(10) = "OptInExpirationDate"
        propertyNames(11) = "OptedOutDate"
        propertyNames(12) = "OptOutReasonCode"
        propertyNames(13) = "CommunicationChoiceCode"
        propertyNames(14) = "EmailFaxUseCode"
        propertyNames(15) = "PreferredCommunicatinSeq"
        propertyNames(16) = "AddressUseCode"
        propertyNames(17) = "PreferredAddressId"
        propertyNames(18) = "Comments"
        propertyNames(19) = "AddedBy"
        propertyNames(20) = "AddedOn"
        propertyNames(21) = "ChangedBy"
        propertyNames(22) = "ChangedOn"
        propertyNames(23) = "ConcurrencyId"
        propertyNames(24) = "PreferredCommunicationMethodCode"
        propertyNames(25) = "PreferredAddressTypeCode"
        propertyNames(26) = "OptionShortName"
        propertyNames(27) = "OptionShortSubName"
        ' Only properties marked bindable pass the filter. A listed name whose property is not
        ' bindable is simply absent from the result.
        attributes(0) = New BindableAttribute(True)
        ' The type comes from GetAPITypeForInterface for ICustomerOptIn, which may be a type other
        ' than CustomerOptIn. TypeCache.GetProperties is then asked for that type's properties
        ' matching the attributes.
        properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerOptIn)), attributes)
        ' PropertyDescriptorCollection.Sort with names puts the listed properties first in array
        ' order, then sorts any remaining bindable properties by the collection's default
        ' comparer, which is usually alphabetical.
        Return properties.Sort(propertyNames)
    End Function

End Class
End Namespace
