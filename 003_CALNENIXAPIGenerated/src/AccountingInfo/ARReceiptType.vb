' ARReceiptType is a serializable business object for an accounts-receivable receipt type, and it
' keeps almost none of its own state. Most properties pass a field name to the base class's Getter
' and Setter, so the base owns where values live. Three code-valued fields (Availability,
' PaymentHandler, CreditCardTypeCode) each have a String companion: it reads the text form through
' Getter(name, True) and writes by looking the text up in the current code's List. Two flags sit
' in Friend fields outside that store. The shared PropertyDescriptors function gives binding code
' a fixed property order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AccountingInfo
	''' <summary>
	''' The Description attribute supplies the display name, and Serializable works with the
	''' serialization constructor below so instances can round-trip through a formatter.
	''' </summary>
	<Global.System.ComponentModel.Description("AR Receipt Type")> <Global.System.Serializable> _
	Public Class ARReceiptType
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.AccountingInfo.IARReceiptType

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing for the row, so the base starts this object without a backing DataRow.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Use this overload when the container already holds the DataRow whose values the Getter
		''' and Setter calls will read and write.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' The runtime calls this when deserializing, and it forwards info and context to the base,
		''' which rebuilds the stored field values.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Gives the base the collection type that holds ARReceiptType instances, which is the
		''' generated ARReceiptTypes class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(CALNENIX.API.Generated.AccountingInfo.ARReceiptTypes)
			End Get
		End Property
#End Region

#Region " Properties "

		''' <summary>
		''' Each property's string key must match the field name the base knows, because a typo
		''' compiles and only fails at runtime. DirectCast needs the stored value to already be the
		''' declared type, since it does no conversion.
		''' </summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.OrganizationId
			Get
				Return DirectCast(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.OrganizationUnitId
			Get
				Return DirectCast(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property Description() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.Description
			Get
				Return DirectCast(Getter("Description"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Description", Value)
			End Set
		End Property

		Public Overridable Property WebDescription() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.WebDescription
			Get
				Return DirectCast(Getter("WebDescription"), String)
			End Get
			Set(ByVal Value As String)
				Setter("WebDescription", Value)
			End Set
		End Property

		Public Overridable Property Availability() As ICode Implements CALNENIX.API.AccountingInfo.IARReceiptType.Availability
			Get
				Return DirectCast(Getter("Availability"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("Availability", Value)
			End Set
		End Property

		''' <summary>
		''' The getter asks Getter for the text form of Availability, not the ICode object. The
		''' setter reaches the code list through the current Availability object, so Availability
		''' must not be Nothing when this is assigned.
		''' </summary>
		Public Property AvailabilityString() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.AvailabilityString
			Get
				Return DirectCast(Getter("Availability", True), String)
			End Get
			Set(ByVal Value As String)
				' Finds Value in the list of allowed codes, turns the match into a code object,
				' and stores it through the Availability property, so the write goes through
				' Setter.
				Me.Availability = Me.Availability.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property WebUsage() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptType.WebUsage
			Get
				Return DirectCast(Getter("WebUsage"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("WebUsage", Value)
			End Set
		End Property

		Public Overridable Property DisplayOrder() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptType.DisplayOrder
			Get
				Return DirectCast(Getter("DisplayOrder"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("DisplayOrder", Value)
			End Set
		End Property

		Public Overridable Property CCStartDigits() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.CCStartDigits
			Get
				Return DirectCast(Getter("CCStartDigits"), String)
			End Get
			Set(ByVal Value As String)
				Setter("CCStartDigits", Value)
			End Set
		End Property

		Public Overridable Property CCLength() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.CCLength
			Get
				Return DirectCast(Getter("CCLength"), String)
			End Get
			Set(ByVal Value As String)
				Setter("CCLength", Value)
			End Set
		End Property

		''' <summary>
		''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter here, so this
		''' class offers no public way to change them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.AddedBy
			Get
				Return DirectCast(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptType.AddedOn
			Get
				Return DirectCast(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.ChangedBy
			Get
				Return DirectCast(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptType.ChangedOn
			Get
				Return DirectCast(Getter("ChangedOn"), Date)
			End Get
		End Property

		''' <summary>
		''' ConcurrencyId is read-only, and nothing in this class changes it.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AccountingInfo.IARReceiptType.ConcurrencyId
			Get
				Return DirectCast(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Overridable Property CreditCardReceiptFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.CreditCardReceiptFlag
			Get
				Return DirectCast(Getter("CreditCardReceiptFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("CreditCardReceiptFlag", Value)
			End Set
		End Property

		Public Overridable Property DefaultForNewBatchFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.DefaultForNewBatchFlag
			Get
				Return DirectCast(Getter("DefaultForNewBatchFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("DefaultForNewBatchFlag", Value)
			End Set
		End Property

		Public Overridable Property ReceiptTypeCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.ReceiptTypeCode
			Get
				Return DirectCast(Getter("ReceiptTypeCode"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ReceiptTypeCode", Value)
			End Set
		End Property

		Public Overridable Property PaymentHandler() As ICode Implements CALNENIX.API.AccountingInfo.IARReceiptType.PaymentHandler
			Get
				Return DirectCast(Getter("PaymentHandler"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("PaymentHandler", Value)
			End Set
		End Property

		Public Property PaymentHandlerString() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.PaymentHandlerString
			Get
				Return DirectCast(Getter("PaymentHandler", True), String)
			End Get
			Set(ByVal Value As String)
				' Works like AvailabilityString: it needs a current PaymentHandler object to reach
				' the list from.
				Me.PaymentHandler = Me.PaymentHandler.List(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' Returns the child collection that the base holds under the "GLCashAccounts" key. The
		''' property has no setter, so callers change the collection's contents rather than replace
		''' it.
		''' </summary>
		Public Overridable ReadOnly Property GLCashAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts Implements CALNENIX.API.AccountingInfo.IARReceiptType.GLCashAccounts
			Get
				Return DirectCast(Getter("GLCashAccounts"), CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts)
			End Get
		End Property

		Public Overridable Property ValidateCheckDigitFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.ValidateCheckDigitFlag
			Get
				Return DirectCast(Getter("ValidateCheckDigitFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ValidateCheckDigitFlag", Value)
			End Set
		End Property

		''' <summary>
		''' This flag is kept in a field rather than the Getter store, and code outside the assembly
		''' can only read it. Because it is not in the Names list, it gets no fixed position in
		''' PropertyDescriptors.
		''' </summary>
		Friend _SwitchOrSoloCardFlag As Boolean

		Public Overridable ReadOnly Property SwitchOrSoloCardFlag As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.SwitchOrSoloCardFlag
			Get
				Return _SwitchOrSoloCardFlag
			End Get
		End Property

		Public Overridable Property CreditCardTypeCode() As ICode Implements CALNENIX.API.AccountingInfo.IARReceiptType.CreditCardTypeCode
			Get
				Return DirectCast(Getter("CreditCardTypeCode"), ICode)
			End Get
			Set(ByVal Value As ICode)
				Setter("CreditCardTypeCode", Value)
			End Set
		End Property

		Public Property CreditCardTypeCodeString() As String Implements CALNENIX.API.AccountingInfo.IARReceiptType.CreditCardTypeCodeString
			Get
				Return DirectCast(Getter("CreditCardTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Looks up the text in the list reached through the current CreditCardTypeCode, so
				' that property must be set first.
				Me.CreditCardTypeCode = Me.CreditCardTypeCode.List(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable ReadOnly Property Merchants() As CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMasters Implements CALNENIX.API.AccountingInfo.IARReceiptType.Merchants
			Get
				Return DirectCast(Getter("Merchants"), CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterMasters)
			End Get
		End Property

		Public Overridable Property eCheckReceiptFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.eCheckReceiptFlag
			Get
				Return DirectCast(Getter("eCheckReceiptFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("eCheckReceiptFlag", Value)
			End Set
		End Property

		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.ActiveFlag
			Get
				Return DirectCast(Getter("ActiveFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The PayPal flag is a plain field, so writes skip Setter and never touch the base's field
		''' store.
		''' </summary>
		Friend _PayPalReceiptFlag As Boolean

		Public Overridable Property PayPalReceiptFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.PayPalReceiptFlag
			Get
				Return _PayPalReceiptFlag
			End Get
			Set(ByVal Value As Boolean)
				_PayPalReceiptFlag = Value
			End Set
		End Property

#End Region

#Region " Methods		"

		''' <summary>
		''' Throws NotImplementedException on every call at this level, so callers need a type that
		''' overrides it.
		''' </summary>
		Public Overridable Function IsCreditCardNumberValidForReceiptType(ByVal CreditCardNumber As String) As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptType.IsCreditCardNumberValidForReceiptType
			Throw New System.NotImplementedException(" IsCreditCardNumberValidForReceiptType is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

#End Region

#Region " Statics "
		''' <summary>
		''' Returns descriptors for the properties of the API type mapped to IARReceiptType,
		''' reordered so the 22 named fields come first in the order given. Properties not named
		''' here, such as the String companions, GLCashAccounts, Merchants and the two field-backed
		''' flags, come after them in the collection's default order, if they are returned at all.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' A VB array bound is its upper index, so Names(21) holds 22 entries, indices 0 to 21,
			' one per assignment below.
			Dim Names(21) As String
			Dim Attributes(0) As System.Attribute
			Names(0) = "OrganizationId"
			Names(1) = "OrganizationUnitId"
			Names(2) = "Description"
			Names(3) = "WebDescription"
			Names(4) = "Availability"
			Names(5) = "WebUsage"
			Names(6) = "DisplayOrder"
			Names(7) = "CCStartDigits"
			Names(8) = "CCLength"
			Names(9) = "AddedBy"
			Names(10) = "AddedOn"
			Names(11) = "ChangedBy"
			Names(12) = "ChangedOn"
			Names(13) = "ConcurrencyId"
			Names(14) = "CreditCardReceiptFlag"
			Names(15) = "DefaultForNewBatchFlag"
			Names(16) = "ReceiptTypeCode"
			Names(17) = "PaymentHandler"
			Names(18) = "ValidateCheckDigitFlag"
			Names(19) = "CreditCardTypeCode"
			Names(20) = "eCheckReceiptFlag"
			Names(21) = "ActiveFlag"

			' Passes a single BindableAttribute(True) with the type to TypeCache.GetProperties as
			' the attribute set for the lookup.
			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' Resolves the type through GetAPITypeForInterface instead of using
			' GetType(ARReceiptType), so the descriptors describe whatever class the application
			' maps the interface to. That class may be a derived type with more properties.
			Dim Props As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceiptType)), Attributes)
			' Sort returns a new collection in the order of Names, and a name with no matching
			' descriptor is skipped.
			Return Props.Sort(Names)
		End Function

#End Region


	End Class
End Namespace
