Imports System.Data.SqlTypes
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.ComponentModel
Namespace CustomerInfo
<Serializable,
Description("Customer Credit Card Profile")>
Public Class CustomerCreditCardProfile
Inherits BusinessObject
Implements ICustomerCreditCardProfile

#Region "Constructor Methods"

Public Sub New()
	MyBase.New()
End Sub

Public Sub New(ByVal Container As IBusinessObjectCollection)
	' Passing Nothing for the row builds the record without existing data.
	MyBase.New(Container, Nothing)
End Sub

Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
	MyBase.New(Container, Row)
End Sub

Public Sub New(ByVal Schema As ISchema)
	MyBase.New(Schema)
End Sub

''' <summary>
''' This constructor is needed for the Serializable attribute to round-trip the object; it hands all
''' state to the base class.
''' </summary>
Public Sub New( _
  ByVal info As System.Runtime.Serialization.SerializationInfo, _
  ByVal context As System.Runtime.Serialization.StreamingContext)
	MyBase.New(info, context)
End Sub

#End Region

#Region "Collection Type"

Public Overrides ReadOnly Property ContainerType() As Type
	Get
		' This links the record to its collection type, which must stay CustomerCreditCardProfiles
		' for containers to accept it.
		Return GetType(CustomerCreditCardProfiles)
	End Get
End Property

#End Region

#Region "Properties"

Public Overridable Property CustomerCreditCardProfileId() As Int64 Implements ICustomerCreditCardProfile.CustomerCreditCardProfileId
	Get
		Return CType(Getter("CustomerCreditCardProfileId"),Int64)
	End Get
	Set
		Setter("CustomerCreditCardProfileId", Value)
	End Set
End Property

Public Overridable Property ProfileReference() As String Implements ICustomerCreditCardProfile.ProfileReference
	Get
		Return CType(Getter("ProfileReference"),String)
	End Get
	Set
		Setter("ProfileReference", Value)
	End Set
End Property

Public Overridable Property ProfileDate() As Date Implements ICustomerCreditCardProfile.ProfileDate
	Get
		Return CType(Getter("ProfileDate"),Date)
	End Get
	Set
		Setter("ProfileDate", Value)
	End Set
End Property

Public Overridable Property MasterCustomerId() As String Implements ICustomerCreditCardProfile.MasterCustomerId
	Get
		Return CType(Getter("MasterCustomerId"),String)
	End Get
	Set
		Setter("MasterCustomerId", Value)
	End Set
End Property

Public Overridable Property SubCustomerId() As Int32 Implements ICustomerCreditCardProfile.SubCustomerId
	Get
		Return CType(Getter("SubCustomerId"),Int32)
	End Get
	Set
		Setter("SubCustomerId", Value)
	End Set
End Property

Public Overridable Property PaymentHandler() As ICode Implements ICustomerCreditCardProfile.PaymentHandler
	Get
		Return CType(Getter("PaymentHandler"),ICode)
	End Get
	Set
		Setter("PaymentHandler", Value)
	End Set
End Property

Public Property PaymentHandlerString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile.PaymentHandlerString
	Get
		' The extra True argument asks Getter for the field in a form this code casts to String,
		' unlike the typed PaymentHandler getter, which casts the same field to ICode.
		Return CType(Getter("PaymentHandler", true),String)
	End Get
	Set
		' The code list is reached through the current PaymentHandler object, so this setter needs
		' PaymentHandler to already hold a code before a string is assigned.
		Me.PaymentHandler = Me.PaymentHandler.List(Value).ToCodeObject()
	End Set
End Property

Public Overridable Property MerchantId() As String Implements ICustomerCreditCardProfile.MerchantId
	Get
		Return CType(Getter("MerchantId"),String)
	End Get
	Set
		Setter("MerchantId", Value)
	End Set
End Property

Public Overridable Property CCReference() As String Implements ICustomerCreditCardProfile.CCReference
	Get
		Return CType(Getter("CCReference"),String)
	End Get
	Set
		Setter("CCReference", Value)
	End Set
End Property

Public Overridable Property CCExpirationDate() As Date Implements ICustomerCreditCardProfile.CCExpirationDate
	Get
		Return CType(Getter("CCExpirationDate"),Date)
	End Get
	Set
		Setter("CCExpirationDate", Value)
	End Set
End Property

Public Overridable Property CCName() As String Implements ICustomerCreditCardProfile.CCName
	Get
		Return CType(Getter("CCName"),String)
	End Get
	Set
		Setter("CCName", Value)
	End Set
End Property

Public Overridable Property CCAddress1() As String Implements ICustomerCreditCardProfile.CCAddress1
	Get
		Return CType(Getter("CCAddress1"),String)
	End Get
	Set
		Setter("CCAddress1", Value)
	End Set
End Property

Public Overridable Property CCCity() As String Implements ICustomerCreditCardProfile.CCCity
	Get
		Return CType(Getter("CCCity"),String)
	End Get
	Set
		Setter("CCCity", Value)
	End Set
End Property

Public Overridable Property CCState() As String Implements ICustomerCreditCardProfile.CCState
	Get
		Return CType(Getter("CCState"),String)
	End Get
	Set
		Setter("CCState", Value)
	End Set
End Property

Public Overridable Property CCPostalCode() As String Implements ICustomerCreditCardProfile.CCPostalCode
	Get
		Return CType(Getter("CCPostalCode"),String)
	End Get
	Set
		Setter("CCPostalCode", Value)
	End Set
End Property

Public Overridable Property CCStartDate() As Date Implements ICustomerCreditCardProfile.CCStartDate
	Get
		Return CType(Getter("CCStartDate"),Date)
	End Get
	Set
		Setter("CCStartDate", Value)
	End Set
End Property

Public Overridable Property CCIssuerNumber() As Decimal Implements ICustomerCreditCardProfile.CCIssuerNumber
	Get
		Return CType(Getter("CCIssuerNumber"),Decimal)
	End Get
	Set
		Setter("CCIssuerNumber", Value)
	End Set
End Property

''' <summary>
''' The audit fields have no setter, so their values only come from the loaded data, never from
''' callers of this class.
''' </summary>
Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerCreditCardProfile.AddedBy
	Get
		Return CType(Getter("AddedBy"),String)
	End Get
End Property

Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerCreditCardProfile.AddedOn
	Get
		Return CType(Getter("AddedOn"),Date)
	End Get
End Property

Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerCreditCardProfile.ChangedBy
	Get
		Return CType(Getter("ChangedBy"),String)
	End Get
End Property

Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerCreditCardProfile.ChangedOn
	Get
		Return CType(Getter("ChangedOn"),Date)
	End Get
End Property

''' <summary>
''' ConcurrencyId is read-only here, so callers cannot change it directly.
''' </summary>
Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements ICustomerCreditCardProfile.ConcurrencyId
	Get
		Return CType(Getter("ConcurrencyId"),Int64)
	End Get
End Property

Public Overridable Property CCCountryCode() As ICode Implements ICustomerCreditCardProfile.CCCountryCode
	Get
		Return CType(Getter("CCCountryCode"),ICode)
	End Get
	Set
		Setter("CCCountryCode", Value)
	End Set
End Property

Public Property CCCountryCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile.CCCountryCodeString
	Get
		Return CType(Getter("CCCountryCode", true),String)
	End Get
	Set
		' The code list is reached through the current CCCountryCode object, so this setter needs
		' CCCountryCode to already hold a code before a string is assigned.
		Me.CCCountryCode = Me.CCCountryCode.List(Value).ToCodeObject()
	End Set
End Property

Public Overridable Property PartialCCAccountNumber() As String Implements ICustomerCreditCardProfile.PartialCCAccountNumber
	Get
		Return CType(Getter("PartialCCAccountNumber"),String)
	End Get
	Set
		Setter("PartialCCAccountNumber", Value)
	End Set
End Property

Public Overridable Property ProfileReferenceType() As String Implements ICustomerCreditCardProfile.ProfileReferenceType
	Get
		Return CType(Getter("ProfileReferenceType"),String)
	End Get
	Set
		Setter("ProfileReferenceType", Value)
	End Set
End Property

Public Overridable ReadOnly Property IsCardExpired() As Boolean Implements ICustomerCreditCardProfile.IsCardExpired
	Get
		Return _IsCardExpired
	End Get
End Property
''' <summary>
''' This flag is not read through Getter and has no stored field, so it stays False unless code in
''' this assembly sets it.
''' </summary>
Friend _IsCardExpired As Boolean

Public Overridable ReadOnly Property IsProfileExpired() As Boolean Implements ICustomerCreditCardProfile.IsProfileExpired
	Get
		Return _IsProfileExpired
	End Get
End Property
''' <summary>
''' Like _IsCardExpired, this is a plain field, so it is not loaded or saved with the row's data.
''' </summary>
Friend _IsProfileExpired As Boolean

Public Overridable ReadOnly Property IsExpirationDateChangeAllowed() As Boolean Implements ICustomerCreditCardProfile.IsExpirationDateChangeAllowed
	Get
		Return _IsExpirationDateChangeAllowed
	End Get
End Property
''' <summary>
''' This is a plain field set from within the assembly, and nothing in this class checks it before
''' CCExpirationDate is set.
''' </summary>
Friend _IsExpirationDateChangeAllowed As Boolean

Public Overridable Property CardType() As String Implements ICustomerCreditCardProfile.CardType
	Get
		Return CType(Getter("CardType"),String)
	End Get
	Set
		Setter("CardType", Value)
	End Set
End Property

Public Overridable Property PrepaidCardFlag() As Boolean Implements ICustomerCreditCardProfile.PrepaidCardFlag
	Get
		Return CType(Getter("PrepaidCardFlag"),Boolean)
	End Get
	Set
		Setter("PrepaidCardFlag", Value)
	End Set
End Property

Public Overridable Property AffluenceIndicator() As String Implements ICustomerCreditCardProfile.AffluenceIndicator
	Get
		Return CType(Getter("AffluenceIndicator"),String)
	End Get
	Set
		Setter("AffluenceIndicator", Value)
	End Set
End Property

Public Overridable Property CardholderType() As String Implements ICustomerCreditCardProfile.CardholderType
	Get
		Return CType(Getter("CardholderType"),String)
	End Get
	Set
		Setter("CardholderType", Value)
	End Set
End Property

Public Overridable Property SourceCountry() As String Implements ICustomerCreditCardProfile.SourceCountry
	Get
		Return CType(Getter("SourceCountry"),String)
	End Get
	Set
		Setter("SourceCountry", Value)
	End Set
End Property

#End Region

#Region "Property Descriptors"

Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
	Dim OrderBy(28) As String : dim Attributes(0) As Attribute
	' This list sets the order of the returned descriptors. Its entries must match the interface
	' property names exactly. It has 29 names, matching the upper bound of 28 above, but the
	' assignment replaces that array anyway. The string helpers and the Is... flags are left out
	' of the list.
	OrderBy = New String() {"CustomerCreditCardProfileId", "ProfileReference", "ProfileDate", "MasterCustomerId", "SubCustomerId", "PaymentHandler", "MerchantId", "CCReference", "CCExpirationDate", "CCName", "CCAddress1", "CCCity", "CCState", "CCPostalCode", "CCStartDate", "CCIssuerNumber", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "CCCountryCode", "PartialCCAccountNumber", "ProfileReferenceType", "CardType", "PrepaidCardFlag", "AffluenceIndicator", "CardholderType", "SourceCountry"}
	' Only properties marked Bindable(true) are returned, so an unmarked property will not show up
	' even if it is named in OrderBy.
	Attributes = New Attribute() {New BindableAttribute(true)}
	' The descriptors come from the API type registered for the interface rather than from this
	' class, so a registered subclass's properties are the ones that get sorted.
	Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerCreditCardProfile)), Attributes).Sort(OrderBy)
End Function

#End Region

End Class
End Namespace
