' Models a customer's stored credit card as a business object, and keeps its values in two ways.
' Identity, audit and receipt-type values are read and written by name through the inherited
' Getter and Setter. The card details live in the Friend fields declared below. Several of those
' fields have only a read-only property, so code elsewhere in the assembly must fill them
' directly. PropertyDescriptors exposes the bindable properties of the API type mapped to
' ICustomerCreditCard in a fixed leading order.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    ''' <summary>
    ''' Marked Serializable and paired with the SerializationInfo constructor, so instances can go
    ''' through runtime serialization using the base class's handling.
    ''' </summary>
    <Serializable()>
    <Description("Customer Credit Card")>
    Public Class CustomerCreditCard
        Inherits BusinessObject
        Implements ICustomerCreditCard

        ''' <summary>
        ''' Card details are held in plain Friend fields rather than passed to Setter, so they are
        ''' kept apart from the named values that Getter and Setter manage.
        ''' </summary>
        Friend _CCReferenceDecrypted As String = String.Empty
        ''' <summary>
        ''' The date fields have no initializer, so until assigned they hold the default Date value;
        ''' _CCIssuerNumber likewise starts at 0.
        ''' </summary>
        Friend _CCExpirationDate As Date
        Friend _CCName As String = String.Empty
        Friend _CCAddress1 As String = String.Empty
        Friend _CCCity As String = String.Empty
        Friend _CCState As String = String.Empty
        Friend _CCPostalCode As String = String.Empty
        Friend _CCCountryCode As String = String.Empty
        Friend _Cvv2Number As String = String.Empty
        Friend _CCStartDate As Date
        Friend _CCIssuerNumber As Integer
        ''' <summary>
        ''' This field, _CreditCardType, _CCReference, _ReceiptTypeCodeList and
        ''' _CustomerCreditCardProfiles have read-only properties, so only code in the same assembly
        ''' can set them through these Friend fields.
        ''' </summary>
        Friend _PartialCCAccountNumber As String = String.Empty
        ''' <summary>
        ''' Starts as Nothing, and nothing in this class assigns it, so ReceiptTypeCodeList returns
        ''' Nothing until another class in the assembly sets the field.
        ''' </summary>
        Friend _ReceiptTypeCodeList As ICodeList
        Friend _CustomerCreditCardProfiles As ICustomerCreditCardProfiles
        Friend _CreditCardType As String = String.Empty
        Friend _CCReference As String = String.Empty
        ''' <summary>
        ''' Only stored and returned here; no code in this class reads it to change behaviour.
        ''' </summary>
        Friend _PreventRecursion As Boolean
        Friend _CustomerOrderCreditCardDetailView As ICustomerOrderCreditCardDetailView

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the object is tied to its collection without any
            ' backing DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands restoration to the base class; the Friend fields
        ''' are not restored explicitly here.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Names CustomerCreditCards as the collection type that holds this object, for the base
        ''' class to use when it places or checks instances.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CustomerCreditCards)
            End Get
        End Property

#Region "Properties"

        ''' <summary>
        ''' Each property in this group forwards to Getter and Setter with a key equal to its own
        ''' name, so a renamed key would break the pairing between the two accessors.
        ''' </summary>
        Overridable Property MasterCustomerId As String Implements ICustomerCreditCard.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' CInt turns a Nothing result from Getter into 0 rather than throwing, so an unset
        ''' SubCustomerId reads as 0.
        ''' </summary>
        Overridable Property SubCustomerId As Integer Implements ICustomerCreditCard.SubCustomerId
            Get
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Overridable Property OrganizationId As String Implements ICustomerCreditCard.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Overridable Property OrganizationUnitId As String Implements ICustomerCreditCard.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values and ConcurrencyId have no setter here, so callers can only read the
        ''' values that Getter supplies under these keys.
        ''' </summary>
        Overridable ReadOnly Property AddedBy As String Implements ICustomerCreditCard.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Overridable ReadOnly Property AddedOn As Date Implements ICustomerCreditCard.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Overridable ReadOnly Property ChangedBy As String Implements ICustomerCreditCard.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Overridable ReadOnly Property ChangedOn As Date Implements ICustomerCreditCard.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' CLng converts the stored value; if Getter returns Nothing, the result is 0.
        ''' </summary>
        Overridable ReadOnly Property ConcurrencyId As Long Implements ICustomerCreditCard.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Holds the receipt type as an ICode object; ReceiptTypeCodeString below offers the same
        ''' key as text.
        ''' </summary>
        Overridable Property ReceiptTypeCode As ICode Implements ICustomerCreditCard.ReceiptTypeCode
            Get
                Return CType(Getter("ReceiptTypeCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("ReceiptTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads the same ReceiptTypeCode key with the extra argument True and converts the result
        ''' with CStr, giving a string form instead of the ICode object.
        ''' </summary>
        Public Property ReceiptTypeCodeString As String Implements ICustomerCreditCard.ReceiptTypeCodeString
            Get
                Return CStr(Getter("ReceiptTypeCode", True))
            End Get
            Set(value As String)
                ' Resolves the text through the code list of the current ReceiptTypeCode and
                ' stores the matching code object. For this to work ReceiptTypeCode must already
                ' be set: if it is Nothing, .List raises a NullReferenceException.
                Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Plain field-backed property; no encryption or decryption takes place in this class, so
        ''' the value is returned exactly as it was assigned.
        ''' </summary>
        Overridable Property CCReferenceDecrypted As String Implements ICustomerCreditCard.CCReferenceDecrypted
            Get
                Return _CCReferenceDecrypted
            End Get
            Set(Value As String)
                _CCReferenceDecrypted = Value
            End Set
        End Property

        Overridable Property CCExpirationDate As Date Implements ICustomerCreditCard.CCExpirationDate
            Get
                Return _CCExpirationDate
            End Get
            Set(Value As Date)
                _CCExpirationDate = Value
            End Set
        End Property

        Overridable Property CCName As String Implements ICustomerCreditCard.CCName
            Get
                Return _CCName
            End Get
            Set(Value As String)
                _CCName = Value
            End Set
        End Property

        Overridable Property CCAddress1 As String Implements ICustomerCreditCard.CCAddress1
            Get
                Return _CCAddress1
            End Get
            Set(Value As String)
                _CCAddress1 = Value
            End Set
        End Property

        Overridable Property CCCity As String Implements ICustomerCreditCard.CCCity
            Get
                Return _CCCity
            End Get
            Set(Value As String)
                _CCCity = Value
            End Set
        End Property

        Overridable Property CCState As String Implements ICustomerCreditCard.CCState
            Get
                Return _CCState
            End Get
            Set(Value As String)
                _CCState = Value
            End Set
        End Property

        Overridable Property CCPostalCode As String Implements ICustomerCreditCard.CCPostalCode
            Get
                Return _CCPostalCode
            End Get
            Set(Value As String)
                _CCPostalCode = Value
            End Set
        End Property

        Overridable Property CCCountryCode As String Implements ICustomerCreditCard.CCCountryCode
            Get
                Return _CCCountryCode
            End Get
            Set(Value As String)
                _CCCountryCode = Value
            End Set
        End Property

        Overridable Property Cvv2Number As String Implements ICustomerCreditCard.Cvv2Number
            Get
                Return _Cvv2Number
            End Get
            Set(Value As String)
                _Cvv2Number = Value
            End Set
        End Property

        Overridable Property CCStartDate As Date Implements ICustomerCreditCard.CCStartDate
            Get
                Return _CCStartDate
            End Get
            Set(Value As Date)
                _CCStartDate = Value
            End Set
        End Property

        Overridable Property CCIssuerNumber As Integer Implements ICustomerCreditCard.CCIssuerNumber
            Get
                Return _CCIssuerNumber
            End Get
            Set(Value As Integer)
                _CCIssuerNumber = Value
            End Set
        End Property

        Overridable ReadOnly Property ReceiptTypeInfo As IARReceiptType Implements ICustomerCreditCard.ReceiptTypeInfo
            Get
                Return CType(Getter("ReceiptTypeInfo"), IARReceiptType)
            End Get
        End Property

        ''' <summary>
        ''' Read-only and field-backed; it keeps its initial empty string unless code in the
        ''' assembly assigns _PartialCCAccountNumber.
        ''' </summary>
        Overridable ReadOnly Property PartialCCAccountNumber As String Implements ICustomerCreditCard.PartialCCAccountNumber
            Get
                Return _PartialCCAccountNumber
            End Get
        End Property

        Overridable ReadOnly Property Customer As ICustomer Implements ICustomerCreditCard.Customer
            Get
                Return CType(Getter("Customer"), ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' The two identifier properties use Getter and Setter, unlike the field-backed card
        ''' details, so they appear in the PropertyDescriptors ordering list below.
        ''' </summary>
        Overridable Property CustomerCreditCardId As Long Implements ICustomerCreditCard.CustomerCreditCardId
            Get
                Return CLng(Getter("CustomerCreditCardId"))
            End Get
            Set(Value As Long)
                Setter("CustomerCreditCardId", Value)
            End Set
        End Property

        Overridable ReadOnly Property ReceiptTypeCodeList As ICodeList Implements ICustomerCreditCard.ReceiptTypeCodeList
            Get
                Return _ReceiptTypeCodeList
            End Get
        End Property

        Overridable Property CustomerCreditCardProfileId As Long Implements ICustomerCreditCard.CustomerCreditCardProfileId
            Get
                Return CLng(Getter("CustomerCreditCardProfileId"))
            End Get
            Set(Value As Long)
                Setter("CustomerCreditCardProfileId", Value)
            End Set
        End Property

        Overridable ReadOnly Property CustomerCreditCardProfiles As ICustomerCreditCardProfiles Implements ICustomerCreditCard.CustomerCreditCardProfiles
            Get
                Return _CustomerCreditCardProfiles
            End Get
        End Property

        Overridable ReadOnly Property CreditCardType As String Implements ICustomerCreditCard.CreditCardType
            Get
                Return _CreditCardType
            End Get
        End Property

        Overridable ReadOnly Property CCReference As String Implements ICustomerCreditCard.CCReference
            Get
                Return _CCReference
            End Get
        End Property

        ''' <summary>
        ''' A settable flag with no logic attached in this class; any effect it has depends on code
        ''' that reads it elsewhere.
        ''' </summary>
        Overridable Property PreventRecursion As Boolean Implements ICustomerCreditCard.PreventRecursion
            Get
                Return _PreventRecursion
            End Get
            Set(Value As Boolean)
                _PreventRecursion = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds an order detail view reference supplied by the caller; this class neither creates
        ''' it nor checks it.
        ''' </summary>
        Overridable Property CustomerOrderCreditCardDetailView As ICustomerOrderCreditCardDetailView Implements ICustomerCreditCard.CustomerOrderCreditCardDetailView
            Get
                Return _CustomerOrderCreditCardDetailView
            End Get
            Set(Value As ICustomerOrderCreditCardDetailView)
                _CustomerOrderCreditCardDetailView = Value
            End Set
        End Property

#End Region

#Region "Methods"

        Overridable Sub CreateCustomerProfile() Implements ICustomerCreditCard.CreateCustomerProfile
            Throw New NotImplementedException(" CreateCustomerProfile is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

#Region "Shared Functions"

        ''' <summary>
        ''' Builds a descriptor set for data binding. It does this for the concrete API type that
        ''' the application maps to ICustomerCreditCard, not necessarily for this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' GetProperties is called with BindableAttribute(True) as the filter, and Sort puts
            ' the twelve listed names first in this order; any other bindable properties follow in
            ' the collection's default order. For example, if CCName is bindable it comes after
            ' CustomerCreditCardProfileId, because it is not in the array.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerCreditCard)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {
                                "MasterCustomerId",
                                "SubCustomerId",
                                "OrganizationId",
                                "OrganizationUnitId",
                                "AddedBy",
                                "AddedOn",
                                "ChangedBy",
                                "ChangedOn",
                                "ConcurrencyId",
                                "ReceiptTypeCode",
                                "CustomerCreditCardId",
                                "CustomerCreditCardProfileId"})
        End Function

#End Region

    End Class

End Namespace
