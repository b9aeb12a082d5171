' Exposes one customer credit-card profile row as a read-only business object, where nearly every
' property pulls its column value through the inherited Getter and converts it to the declared
' type. Option Strict On forces those explicit conversions, which is why each getter wraps the
' result in CStr, CInt, CLng, CDate, CBool or CType. CCCity and CCState are the only properties
' that also write back, through the inherited Setter. The shared PropertyDescriptors function
' gives binding code a fixed, ordered list of the data columns. It uses the type that App maps to
' the view interface.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

<Serializable(), Description("Customer Order Credit Card View")> _
Public Class CustomerOrderCreditCardView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView
    ''' <summary>
    ''' Friend, so code elsewhere in the same assembly can assign it. AllowEditProperties returns it
    ''' unchanged, so callers see an empty string until something sets it.
    ''' </summary>
    Friend _AllowEditProperties As String = String.Empty

#Region " Infrastructure "

    ''' <summary>
    ''' Names CustomerOrderCreditCardViewList as the collection type that holds this item,
    ''' overriding the base member.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerOrderCreditCardViewList)
        End Get
    End Property

    ''' <summary>
    ''' Adds nothing to the base default construction, and does no initialization of its own.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and the backing DataRow to the base class, which Getter and
    ''' Setter then read from and write to.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for this Serializable class; it forwards the serialized state to
    ''' the base class unchanged.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
    End Property


    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
    End Property


    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.MasterCustomerId
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
    End Property


    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.SubCustomerId
        Get
            ' CInt turns a Nothing result from Getter into 0, so a missing value cannot be told
            ' apart from a real sub-customer id of 0.
            Return CInt(Getter("SubCustomerId"))
        End Get
    End Property


    Public Overridable ReadOnly Property CustomerCreditCardProfileId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CustomerCreditCardProfileId
        Get
            Return CLng(Getter("CustomerCreditCardProfileId"))
        End Get
    End Property


    Public Overridable ReadOnly Property ProfileDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.ProfileDate
        Get
            ' CDate turns Nothing into Date's default value rather than failing. The same holds
            ' for CCExpirationDate and CCStartDate below.
            Return CDate(Getter("ProfileDate"))
        End Get
    End Property


    Public Overridable ReadOnly Property PaymentHandler() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.PaymentHandler
        Get
            ' Returns the column as an ICode object; PaymentHandlerString reads the same column
            ' through the flagged Getter overload instead.
            Return CType(Getter("PaymentHandler"), ICode)
        End Get
    End Property


    Public ReadOnly Property PaymentHandlerString() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.PaymentHandlerString
        Get
            ' Calls the two-argument Getter with True and converts that result with CStr, giving a
            ' string for the column PaymentHandler returns as ICode. It is not Overridable, unlike
            ' the ICode property.
            Return CStr(Getter("PaymentHandler", True))
        End Get
    End Property


    Public Overridable ReadOnly Property MerchantId() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.MerchantId
        Get
            Return CStr(Getter("MerchantId"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCReference() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCReference
        Get
            Return CStr(Getter("CCReference"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCExpirationDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCExpirationDate
        Get
            Return CDate(Getter("CCExpirationDate"))
        End Get
    End Property


    Public Overridable ReadOnly Property PartialCCAccountNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.PartialCCAccountNumber
        Get
            Return CStr(Getter("PartialCCAccountNumber"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCName() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCName
        Get
            Return CStr(Getter("CCName"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCAddress1() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCAddress1
        Get
            Return CStr(Getter("CCAddress1"))
        End Get
    End Property


    Public Overridable Property CCCity() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCCity
        Get
            Return CStr(Getter("CCCity"))
        End Get
        Set(ByVal Value As String)
            ' Writes the new value through the base Setter under the same column name the getter
            ' reads, so a later Get returns it.
            Setter("CCCity", Value)
        End Set
    End Property


    Public Overridable Property CCState() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCState
        Get
            Return CStr(Getter("CCState"))
        End Get
        Set(ByVal Value As String)
            Setter("CCState", Value)
        End Set
    End Property


    Public Overridable ReadOnly Property CCPostalCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCPostalCode
        Get
            Return CStr(Getter("CCPostalCode"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCCountryCode
        Get
            Return CStr(Getter("CCCountryCode"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCStartDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCStartDate
        Get
            Return CDate(Getter("CCStartDate"))
        End Get
    End Property


    Public Overridable ReadOnly Property CCIssuerNumber() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CCIssuerNumber
        Get
            Return CInt(Getter("CCIssuerNumber"))
        End Get
    End Property


    Public Overridable ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.ReceiptTypeCode
        Get
            Return CType(Getter("ReceiptTypeCode"), ICode)
        End Get
    End Property


    Public ReadOnly Property ReceiptTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.ReceiptTypeCodeString
        Get
            Return CStr(Getter("ReceiptTypeCode", True))
        End Get
    End Property


    Public Overridable ReadOnly Property CreditCardType() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.CreditCardType
        Get
            Return CStr(Getter("CreditCardType"))
        End Get
    End Property


    Public Overridable ReadOnly Property UsedInOrder() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.UsedInOrder
        Get
            ' CBool yields False when Getter gives Nothing, so an absent flag reads the same as a
            ' stored False.
            Return CBool(Getter("UsedInOrder"))
        End Get
    End Property


    Public Overridable ReadOnly Property ValidFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.ValidFlag
        Get
            Return CBool(Getter("ValidFlag"))
        End Get
    End Property


    Public Overridable ReadOnly Property AllowEditProperties() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.AllowEditProperties
        Get
            ' Not read through Getter, so this value never comes from the data row.
            Return _AllowEditProperties
        End Get
    End Property


    Public Overridable ReadOnly Property ReceiptTypeDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerOrderCreditCardView.ReceiptTypeDescription
        Get
            Return CStr(Getter("ReceiptTypeDescription"))
        End Get
    End Property


#End Region

#Region " Property Descriptors "


    ''' <summary>
    ''' Builds the descriptor set that binding code uses to show this view's columns, in a fixed
    ''' order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Lists 24 names in display order. PaymentHandlerString, ReceiptTypeCodeString and
        ' AllowEditProperties are left out, and PropertyDescriptorCollection.Sort puts any such
        ' unlisted descriptor after the named ones, alphabetically. Renaming a property without
        ' updating its entry here moves it into that trailing group.
        Dim OrderedList As String() = { _
            "OrganizationId", _
            "OrganizationUnitId", _
            "MasterCustomerId", _
            "SubCustomerId", _
            "CustomerCreditCardProfileId", _
            "ProfileDate", _
            "PaymentHandler", _
            "MerchantId", _
            "CCReference", _
            "CCExpirationDate", _
            "PartialCCAccountNumber", _
            "CCName", _
            "CCAddress1", _
            "CCCity", _
            "CCState", _
            "CCPostalCode", _
            "CCCountryCode", _
            "CCStartDate", _
            "CCIssuerNumber", _
            "ReceiptTypeCode", _
            "CreditCardType", _
            "UsedInOrder", _
            "ValidFlag", _
            "ReceiptTypeDescription" _
        }

        ' A one-element filter array holding BindableAttribute(True), which is passed to the type
        ' cache together with the resolved type.
        Dim FilterAttributes(0) As Attribute
        FilterAttributes(0) = New BindableAttribute(True)


        ' Resolves the concrete API type for ICustomerOrderCreditCardView through App before
        ' reading its properties. The descriptors therefore come from whatever type App maps to
        ' the interface, which need not be this class.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerOrderCreditCardView)), FilterAttributes).Sort(OrderedList)

    End Function

#End Region

End Class
End Namespace
