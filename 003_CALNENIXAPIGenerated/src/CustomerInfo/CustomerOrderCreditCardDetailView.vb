' Represents one row of customer credit-card profile data as a bindable business object for
' customer and order views. Most properties read and write their value by key through the
' inherited Getter and Setter. The description texts, the linked card and order-detail objects,
' the CVV2 value and the edit list are kept in Friend fields instead, and no member here assigns
' the fields that are read-only. The owning collection type is reported through ContainerType. The
' shared PropertyDescriptors function gives data-binding code the bindable properties in a fixed
' display order.
Imports System
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    ''' <summary>
    ''' Serializable lets instances pass through .NET serialization, which also uses the
    ''' SerializationInfo constructor further down. Each public property maps one-to-one onto a
    ''' member of ICustomerOrderCreditCardDetailView.
    ''' </summary>
    <Serializable()> _
    <Description("Customer Order Credit Card Detail View")> _
    Public Class CustomerOrderCreditCardDetailView
        Inherits BusinessObject
        Implements ICustomerOrderCreditCardDetailView

        ''' <summary>
        ''' The three description fields start as String.Empty, so their properties return an empty
        ''' string rather than Nothing until code in the same assembly fills them. They are Friend
        ''' because only assembly code can write them; the public properties are read-only.
        ''' </summary>
        Friend _SourceCountryDescription As String = String.Empty
        Friend _AffluenceDescription As String = String.Empty
        Friend _CardholderTypeDescription As String = String.Empty
        ''' <summary>
        ''' Unlike the string fields, these two object references have no initializer, so
        ''' CustomerCreditCard and OrderDetailCCInfo return Nothing until something in the assembly
        ''' assigns them.
        ''' </summary>
        Friend _CustomerCreditCard As ICustomerCreditCard
        Friend _OrderDetailCCInfo As IOrderDetailCCInfo
        ''' <summary>
        ''' The CVV2 value lives only in this field. Setter never sees it, so it is not stored under
        ''' a data key and is absent from the PropertyDescriptors ordering.
        ''' </summary>
        Friend _Cvv2Number As String = String.Empty
        ''' <summary>
        ''' Plain string with no parsing in this class; whatever is assigned is returned unchanged.
        ''' </summary>
        Friend _AllowEditProperties As String = String.Empty
        Friend _ReceiptTypeDescription As String = String.Empty

#Region " Constructors "

        ''' <summary>
        ''' Each constructor only forwards its arguments to BusinessObject, so any initialization
        ''' belongs to the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new( _
                       Container)
        End Sub

        ''' <summary>
        ''' Row is passed through with the container, so the base class gets the DataRow that later
        ''' Getter and Setter calls use.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new( _
                       Container, _
                       Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the signature .NET serialization calls when it rebuilds an ISerializable object.
        ''' The base class restores the state from info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Object Properties "

        ''' <summary>
        ''' Names CustomerOrderCreditCardDetailViewList as the collection type for this object.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CustomerOrderCreditCardDetailViewList)
            End Get
        End Property
#End Region


#Region " Property Accessors "


        ''' <summary>
        ''' Every key-backed property passes a string literal to Getter and converts the result with
        ''' CType. The literal is the only link to the stored value, so renaming a property does not
        ''' rename its key.
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId() As String Implements ICustomerOrderCreditCardDetailView.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ICustomerOrderCreditCardDetailView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        ''' <summary>
        ''' Writable key-backed properties use the same literal in Setter as in Getter. Both must
        ''' change together, or reads and writes will use different keys.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements ICustomerOrderCreditCardDetailView.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' If Getter returns Nothing, CType to Integer gives 0. A missing sub-id therefore reads as
        ''' 0, not as an error.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements ICustomerOrderCreditCardDetailView.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property CustomerCreditCardProfileId() As Long Implements ICustomerOrderCreditCardDetailView.CustomerCreditCardProfileId
            Get
                Return CType(Getter("CustomerCreditCardProfileId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerCreditCardProfileId", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property is read-only here. A Nothing result converts to Date.MinValue, the default
        ''' Date.
        ''' </summary>
        Public Overridable ReadOnly Property ProfileDate() As Date Implements ICustomerOrderCreditCardDetailView.ProfileDate
            Get
                Return CType(Getter("ProfileDate"), Date)
            End Get
        End Property

        ''' <summary>
        ''' Returns the value as an ICode object. PaymentHandlerString below reads the same key in
        ''' string form.
        ''' </summary>
        Public Overridable ReadOnly Property PaymentHandler() As ICode Implements ICustomerOrderCreditCardDetailView.PaymentHandler
            Get
                Return CType(Getter("PaymentHandler"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' This property is not Overridable, unlike its ICode counterpart. It calls the
        ''' two-argument Getter with True on the same "PaymentHandler" key and casts the result to
        ''' String, so both properties reflect one stored value.
        ''' </summary>
        Public ReadOnly Property PaymentHandlerString() As String Implements ICustomerOrderCreditCardDetailView.PaymentHandlerString
            Get
                Return CType(Getter("PaymentHandler", True), String)
            End Get
        End Property

        Public Overridable ReadOnly Property MerchantId() As String Implements ICustomerOrderCreditCardDetailView.MerchantId
            Get
                Return CType(Getter("MerchantId"), String)
            End Get
        End Property

        Public Overridable Property CCReference() As String Implements ICustomerOrderCreditCardDetailView.CCReference
            Get
                Return CType(Getter("CCReference"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCReference", Value)
            End Set
        End Property

        Public Overridable Property CCExpirationDate() As Date Implements ICustomerOrderCreditCardDetailView.CCExpirationDate
            Get
                Return CType(Getter("CCExpirationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CCExpirationDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property has no setter in this class, so the partial number can only come from the
        ''' loaded data.
        ''' </summary>
        Public Overridable ReadOnly Property PartialCCAccountNumber() As String Implements ICustomerOrderCreditCardDetailView.PartialCCAccountNumber
            Get
                Return CType(Getter("PartialCCAccountNumber"), String)
            End Get
        End Property

        Public Overridable Property CCName() As String Implements ICustomerOrderCreditCardDetailView.CCName
            Get
                Return CType(Getter("CCName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCName", Value)
            End Set
        End Property

        Public Overridable Property CCAddress1() As String Implements ICustomerOrderCreditCardDetailView.CCAddress1
            Get
                Return CType(Getter("CCAddress1"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCAddress1", Value)
            End Set
        End Property

        Public Overridable Property CCCity() As String Implements ICustomerOrderCreditCardDetailView.CCCity
            Get
                Return CType(Getter("CCCity"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCCity", Value)
            End Set
        End Property

        Public Overridable Property CCState() As String Implements ICustomerOrderCreditCardDetailView.CCState
            Get
                Return CType(Getter("CCState"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCState", Value)
            End Set
        End Property

        Public Overridable Property CCPostalCode() As String Implements ICustomerOrderCreditCardDetailView.CCPostalCode
            Get
                Return CType(Getter("CCPostalCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCPostalCode", Value)
            End Set
        End Property

        Public Overridable Property CCCountryCode() As String Implements ICustomerOrderCreditCardDetailView.CCCountryCode
            Get
                Return CType(Getter("CCCountryCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCCountryCode", Value)
            End Set
        End Property

        Public Overridable Property CCStartDate() As Date Implements ICustomerOrderCreditCardDetailView.CCStartDate
            Get
                Return CType(Getter("CCStartDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CCStartDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' As with SubCustomerId, a Nothing value converts to 0.
        ''' </summary>
        Public Overridable Property CCIssuerNumber() As Integer Implements ICustomerOrderCreditCardDetailView.CCIssuerNumber
            Get
                Return CType(Getter("CCIssuerNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("CCIssuerNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Nothing value converts to False, so an unset flag reads as not prepaid.
        ''' </summary>
        Public Overridable Property PrepaidCardFlag() As Boolean Implements ICustomerOrderCreditCardDetailView.PrepaidCardFlag
            Get
                Return CType(Getter("PrepaidCardFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("PrepaidCardFlag", Value)
            End Set
        End Property

        Public Overridable Property AffluenceIndicator() As String Implements ICustomerOrderCreditCardDetailView.AffluenceIndicator
            Get
                Return CType(Getter("AffluenceIndicator"), String)
            End Get
            Set(ByVal Value As String)
                Setter("AffluenceIndicator", Value)
            End Set
        End Property

        Public Overridable Property CardHolderType() As String Implements ICustomerOrderCreditCardDetailView.CardHolderType
            Get
                Return CType(Getter("CardHolderType"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CardHolderType", Value)
            End Set
        End Property

        Public Overridable Property SourceCountry() As String Implements ICustomerOrderCreditCardDetailView.SourceCountry
            Get
                Return CType(Getter("SourceCountry"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SourceCountry", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the Friend field rather than calling Getter. The text does not follow changes
        ''' made to SourceCountry through its setter.
        ''' </summary>
        Public Overridable ReadOnly Property SourceCountryDescription() As String Implements ICustomerOrderCreditCardDetailView.SourceCountryDescription
            Get
                Return _SourceCountryDescription
            End Get
        End Property

        ''' <summary>
        ''' This property is backed by a field, like SourceCountryDescription. It is not recomputed
        ''' when AffluenceIndicator changes.
        ''' </summary>
        Public Overridable ReadOnly Property AffluenceDescription() As String Implements ICustomerOrderCreditCardDetailView.AffluenceDescription
            Get
                Return _AffluenceDescription
            End Get
        End Property

        ''' <summary>
        ''' This property is backed by a field and is independent of the CardHolderType key.
        ''' </summary>
        Public Overridable ReadOnly Property CardholderTypeDescription() As String Implements ICustomerOrderCreditCardDetailView.CardholderTypeDescription
            Get
                Return _CardholderTypeDescription
            End Get
        End Property

        Public Overridable Property ReceiptTypeCode() As ICode Implements ICustomerOrderCreditCardDetailView.ReceiptTypeCode
            Get
                Return CType(Getter("ReceiptTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ReceiptTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reading uses the two-argument Getter with True on the "ReceiptTypeCode" key. Writing
        ''' goes the other way: it first reads the current ReceiptTypeCode and uses that object's
        ''' List to look up Value. It then converts the entry with ToCodeObject and stores the
        ''' result through the ICode setter. A code object must already be present for the lookup to
        ''' run.
        ''' </summary>
        Public Property ReceiptTypeCodeString() As String Implements ICustomerOrderCreditCardDetailView.ReceiptTypeCodeString
            Get
                Return CType(Getter("ReceiptTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                Me.ReceiptTypeCode = ReceiptTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' This property is read-only and key-backed, so only loaded data decides whether the
        ''' profile shows as used in an order.
        ''' </summary>
        Public Overridable ReadOnly Property UsedInOrder() As Boolean Implements ICustomerOrderCreditCardDetailView.UsedInOrder
            Get
                Return CType(Getter("UsedInOrder"), Boolean)
            End Get
        End Property

        Public Overridable ReadOnly Property ValidFlag() As Boolean Implements ICustomerOrderCreditCardDetailView.ValidFlag
            Get
                Return CType(Getter("ValidFlag"), Boolean)
            End Get
        End Property

        ''' <summary>
        ''' The customer comes from the data key, unlike CustomerCreditCard and OrderDetailCCInfo,
        ''' which are held in fields.
        ''' </summary>
        Public Overridable ReadOnly Property Customer() As ICustomer Implements ICustomerOrderCreditCardDetailView.Customer
            Get
                Return CType(Getter("Customer"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerCreditCard() As ICustomerCreditCard Implements ICustomerOrderCreditCardDetailView.CustomerCreditCard
            Get
                Return _CustomerCreditCard
            End Get
        End Property

        Public Overridable ReadOnly Property OrderDetailCCInfo() As IOrderDetailCCInfo Implements ICustomerOrderCreditCardDetailView.OrderDetailCCInfo
            Get
                Return _OrderDetailCCInfo
            End Get
        End Property

        ''' <summary>
        ''' The getter and setter touch only _Cvv2Number, so the value is not saved through Setter.
        ''' </summary>
        Public Overridable Property Cvv2Number() As String Implements ICustomerOrderCreditCardDetailView.Cvv2Number
            Get
                Return _Cvv2Number
            End Get
            Set(ByVal Value As String)
                _Cvv2Number = Value
            End Set
        End Property

        Public Overridable Property AllowEditProperties() As String Implements ICustomerOrderCreditCardDetailView.AllowEditProperties
            Get
                Return _AllowEditProperties
            End Get
            Set(ByVal Value As String)
                _AllowEditProperties = Value
            End Set
        End Property

        ''' <summary>
        ''' This field-backed text is not derived from ReceiptTypeCode in this class.
        ''' </summary>
        Public Overridable ReadOnly Property ReceiptTypeDescription() As String Implements ICustomerOrderCreditCardDetailView.ReceiptTypeDescription
            Get
                Return _ReceiptTypeDescription
            End Get
        End Property

        ''' <summary>
        ''' This string is read from its own key. It is not formatted from CCExpirationDate here, so
        ''' the two can differ if the stored data differs.
        ''' </summary>
        Public Overridable ReadOnly Property ExpDateString() As String Implements ICustomerOrderCreditCardDetailView.ExpDateString
            Get
                Return CType(Getter("ExpDateString"), String)
            End Get
        End Property


#End Region

#Region " Working with Business Object "

        ''' <summary>
        ''' Every call throws NotImplementedException. Callers must use a derived class that
        ''' overrides this method.
        ''' </summary>
        Public Overridable Sub SetReadOnlyAndRequired() Implements ICustomerOrderCreditCardDetailView.SetReadOnlyAndRequired
            Throw New NotImplementedException(" SetReadOnlyAndRequired is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Builds the descriptor collection that data-binding code uses for this view and orders it
        ''' for display.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes() As Attribute
            Dim properties As PropertyDescriptorCollection
            ' A VB array bound of 26 declares 27 slots, indexes 0 through 26, and all of them are
            ' filled below.
            Dim propertyNames(26) As String
            ' An upper bound of 0 gives a one-element array, which holds the single filter
            ' attribute set below.
            attributes = New Attribute(0) {}
            propertyNames(0) = "OrganizationId"
            propertyNames(1) = "OrganizationUnitId"
            propertyNames(2) = "MasterCustomerId"
            propertyNames(3) = "SubCustomerId"
            propertyNames(4) = "CustomerCreditCardProfileId"
            propertyNames(5) = "ProfileDate"
            propertyNames(6) = "PaymentHandler"
            propertyNames(7) = "MerchantId"
            propertyNames(8) = "CCReference"
            propertyNames(9) = "CCExpirationDate"
            propertyNames(10) = "PartialCCAccountNumber"
            propertyNames(11) = "CCName"
            propertyNames(12) = "CCAddress1"
            propertyNames(13) = "CCCity"
            propertyNames(14) = "CCState"
            propertyNames(15) = "CCPostalCode"
            propertyNames(16) = "CCCountryCode"
            propertyNames(17) = "CCStartDate"
            propertyNames(18) = "CCIssuerNumber"
            propertyNames(19) = "PrepaidCardFlag"
            propertyNames(20) = "AffluenceIndicator"
            propertyNames(21) = "CardHolderType"
            propertyNames(22) = "SourceCountry"
            propertyNames(23) = "ReceiptTypeCode"
            propertyNames(24) = "UsedInOrder"
            propertyNames(25) = "ValidFlag"
            propertyNames(26) = "ExpDateString"
            ' Only properties marked Bindable(True) are requested. Cvv2Number,
            ' PaymentHandlerString and the other members left out of propertyNames are not placed
            ' in this ordering.
            attributes(0) = New BindableAttribute(True)
            ' The descriptors come from the type that [Global].App returns for the
            ' ICustomerOrderCreditCardDetailView interface, not from this class directly.
            properties = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ICustomerOrderCreditCardDetailView)), attributes)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection. The listed
            ' names come first in array order, so OrganizationId is first and ExpDateString is
            ' 27th. Any other descriptors follow in the collection's default order.
            Return properties.Sort(propertyNames)
        End Function


#End Region

    End Class

End Namespace
