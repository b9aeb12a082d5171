' Represents one order VAT tax rate record: a VAT percentage with effective begin and end dates
' for an organization, organization unit, company, country and VAT category, plus audit and
' concurrency values. Almost every property reads and writes through the inherited Getter and
' Setter, keyed by the property's name, so each name string must match the name used for that
' property elsewhere. The code properties also have String companions that resolve text through
' the current code's list. The liability account description and latest order date live in Friend
' fields instead, and outside callers can only read them. The shared PropertyDescriptors method
' supplies ordered bindable descriptors, and ContainerType ties each item to the OrderVATTaxes
' collection.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

<Serializable(),
 Description("Order VAT Tax")>
Public Class OrderVATTax
	Inherits BusinessObject
	Implements IOrderVATTax

	''' <summary>
	''' Held outside the Getter/Setter store and exposed only through a read-only property, so only
	''' code in the same assembly can assign it; it starts as an empty string rather than Nothing.
	''' </summary>
	Friend _LiabilityAccountDescription As String = String.Empty
	''' <summary>
	''' Also kept outside the property store, and it holds the default DateTime value until
	''' something assigns it.
	''' </summary>
	Friend _LatestOrderDate As DateTime

#Region "Object Properties"

#Region " Order VAT Tax Code Properties "
#Region " OrderVATTaxId "
	Public Overridable Property OrderVATTaxId() As Long Implements IOrderVATTax.OrderVATTaxId
		Get
			' If Getter returns Nothing, CType gives 0 here rather than throwing. The other Long,
			' Decimal and DateTime getters behave the same way, giving 0 or DateTime.MinValue.
			Return CType(Getter("OrderVATTaxId"), Long)
		End Get
		Set(Value As Long)
			Setter("OrderVATTaxId", Value)
		End Set
	End Property
#End Region


#Region " OrganizationId "
	Public Overridable Property OrganizationId() As String Implements IOrderVATTax.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property
#End Region


#Region " OrganizationUnitId "
	Public Overridable Property OrganizationUnitId() As String Implements IOrderVATTax.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property
#End Region


#Region " VATCategoryCode "
	Public Overridable Property VATCategoryCode() As ICode Implements IOrderVATTax.VATCategoryCode
		Get
			Return CType(Getter("VATCategoryCode"), ICode)
		End Get
		Set(Value As ICode)
			Setter("VATCategoryCode", Value)
		End Set
	End Property
	Public Property VATCategoryCodeString() As String Implements IOrderVATTax.VATCategoryCodeString
		Get
			' The True overload of Getter is read as a String, which gives the text form that
			' pairs with the ICode property above.
			Return CType(Getter("VATCategoryCode", True), String)
		End Get
		Set(Value As String)
			' Sets the code by lookup: the text is used as a key into the list of the current code
			' object, and the entry found is converted back to an ICode and stored through the
			' ICode property. VATCategoryCode must therefore already hold a code object, because
			' its List is what resolves the key.
			Me.VATCategoryCode = Me.VATCategoryCode.List.Item(Value).ToCodeObject
		End Set
	End Property
#End Region


#Region " CountryCode "
	Public Overridable Property CountryCode() As ICode Implements IOrderVATTax.CountryCode
		Get
			Return CType(Getter("CountryCode"), ICode)
		End Get
		Set(Value As ICode)
			Setter("CountryCode", Value)
		End Set
	End Property
	Public Property CountryCodeString() As String Implements IOrderVATTax.CountryCodeString
		Get
			Return CType(Getter("CountryCode", True), String)
		End Get
		Set(Value As String)
			' Follows the same lookup pattern, so CountryCode must already be set before this
			' string setter is used.
			Me.CountryCode = Me.CountryCode.List.Item(Value).ToCodeObject
		End Set
	End Property
#End Region


#Region " CompanyNumber "
	Public Overridable Property CompanyNumber() As ICode Implements IOrderVATTax.CompanyNumber
		Get
			Return CType(Getter("CompanyNumber"), ICode)
		End Get
		Set(Value As ICode)
			Setter("CompanyNumber", Value)
		End Set
	End Property
	Public Property CompanyNumberString() As String Implements IOrderVATTax.CompanyNumberString
		Get
			Return CType(Getter("CompanyNumber", True), String)
		End Get
		Set(Value As String)
			' Resolves the text through the current CompanyNumber's list, so that property must
			' already hold a code object.
			Me.CompanyNumber = Me.CompanyNumber.List.Item(Value).ToCodeObject
		End Set
	End Property
#End Region


#End Region


#Region " Order VAT Tax Value Properties "
#Region " EffectiveBeginDate "
	Public Overridable Property EffectiveBeginDate() As DateTime Implements IOrderVATTax.EffectiveBeginDate
		Get
			Return CType(Getter("EffectiveBeginDate"), DateTime)
		End Get
		Set(Value As DateTime)
			Setter("EffectiveBeginDate", Value)
		End Set
	End Property
#End Region


#Region " EffectiveEndDate "
	Public Overridable Property EffectiveEndDate() As DateTime Implements IOrderVATTax.EffectiveEndDate
		Get
			Return CType(Getter("EffectiveEndDate"), DateTime)
		End Get
		Set(Value As DateTime)
			Setter("EffectiveEndDate", Value)
		End Set
	End Property
#End Region


#Region " VATPct "
	Public Overridable Property VATPct() As Decimal Implements IOrderVATTax.VATPct
		Get
			Return CType(Getter("VATPct"), Decimal)
		End Get
		Set(Value As Decimal)
			Setter("VATPct", Value)
		End Set
	End Property
#End Region


#Region " AddedBy "
	''' <summary>
	''' The audit and concurrency values have no setter in this class, so they change only through
	''' the inherited property store.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IOrderVATTax.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property
#End Region


#Region " AddedOn "
	Public Overridable ReadOnly Property AddedOn() As DateTime Implements IOrderVATTax.AddedOn
		Get
			Return CType(Getter("AddedOn"), DateTime)
		End Get
	End Property
#End Region


#Region " ChangedBy "
	Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderVATTax.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property
#End Region


#Region " ChangedOn "
	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IOrderVATTax.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), DateTime)
		End Get
	End Property
#End Region


#Region " ConcurrencyId "
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderVATTax.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property
#End Region


#Region " LiabilityAccount "
	Public Overridable Property LiabilityAccount() As String Implements IOrderVATTax.LiabilityAccount
		Get
			Return CType(Getter("LiabilityAccount"), String)
		End Get
		Set(Value As String)
			Setter("LiabilityAccount", Value)
		End Set
	End Property
#End Region


#Region " LiabilityAccountDescription "
	Public Overridable ReadOnly Property LiabilityAccountDescription() As String Implements IOrderVATTax.LiabilityAccountDescription
		Get
			Return _LiabilityAccountDescription
		End Get
	End Property
#End Region


#Region " LatestOrderDate "
	Public Overridable ReadOnly Property LatestOrderDate() As DateTime Implements IOrderVATTax.LatestOrderDate
		Get
			Return _LatestOrderDate
		End Get
	End Property
#End Region


#End Region


#End Region

#Region "Initialize Properties and Defaults"
    ''' <summary>
    ''' Builds the descriptors used for data binding. It asks the type cache for the properties of
    ''' the concrete type behind IOrderVATTax that carry BindableAttribute(True). It then sorts them
    ''' so the fifteen named properties come first, in the order listed. Any other descriptors the
    ''' cache returns, such as the String companions, follow in the collection's default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attributes(0) As Attribute
        Dim properties As PropertyDescriptorCollection
        ' An upper bound of 14 gives fifteen slots, one for each name assigned below, so adding a
        ' name to the order means raising this bound.
        Dim propertyNames(14) As String
		attributes(0) = New BindableAttribute(True)
		propertyNames(0) = "OrderVATTaxId"
		propertyNames(1) = "OrganizationId"
		propertyNames(2) = "OrganizationUnitId"
		propertyNames(3) = "VATCategoryCode"
		propertyNames(4) = "EffectiveBeginDate"
		propertyNames(5) = "EffectiveEndDate"
		propertyNames(6) = "VATPct"
		propertyNames(7) = "AddedBy"
		propertyNames(8) = "AddedOn"
		propertyNames(9) = "ChangedBy"
		propertyNames(10) = "ChangedOn"
		propertyNames(11) = "ConcurrencyId"
		propertyNames(12) = "CountryCode"
		propertyNames(13) = "CompanyNumber"
		propertyNames(14) = "LiabilityAccount"
		properties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IOrderVATTax)), attributes)
		Return properties.Sort(propertyNames)
    End Function
#End Region

#Region "Constructors, Initialization and Persistence"
	Sub New()
	End Sub
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
	context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
	''' <summary>
	''' Names OrderVATTaxes as the collection type that holds these items.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(OrderVATTaxes)
		End Get
	End Property
#End Region

End Class
End Namespace
