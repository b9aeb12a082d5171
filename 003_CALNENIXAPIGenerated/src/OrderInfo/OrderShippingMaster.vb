' Holds one order shipping master record as a business object. Scalar and code properties keep
' their values in the inherited store through Getter and Setter. Each code field is typed as ICode
' and has a String twin that reads the same stored field as text; on write, the twin resolves the
' text through the current code's List and stores the result back through the typed property.
' Three of the simple-detail lists live in Friend fields outside that store, and
' PropertyDescriptors gives the bindable properties in a fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
<Serializable()>
<Description("Order Shipping Master")>
Public Class OrderShippingMaster
	Inherits BusinessObject
	Implements IOrderShippingMaster

	Sub New()
		MyBase.New
	End Sub

	Sub New(ByVal Container As IBusinessObjectCollection)
		' Creates an object inside a collection with no data row passed to the base.
		MyBase.New(Container, Nothing)
	End Sub

	Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Serialization constructor that hands the saved state to the base class, which goes with
		' the Serializable attribute on the class.
		MyBase.new(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Tells the base class which collection type holds instances of this object.
			Return GetType(OrderShippingMasters)
		End Get
	End Property

	Public Overridable Property OrganizationId() As String Implements IOrderShippingMaster.OrganizationId
		Get
			Return Getter(Of String)()
		End Get
		Set(ByVal Value As String)
			' The Setter gets the field name as a string literal, so renaming the property means
			' this literal must change with it.
			Setter(Of String)("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements IOrderShippingMaster.OrganizationUnitId
		Get
			Return Getter(Of String)()
		End Get
		Set(ByVal Value As String)
			Setter(Of String)("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property ShipViaCode() As ICode Implements IOrderShippingMaster.ShipViaCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("ShipViaCode", Value)
		End Set
	End Property

	Public Property ShipViaCodeString() As String Implements IOrderShippingMaster.ShipViaCodeString
		Get
			' Reads the same stored ShipViaCode field as the typed property, but as a String, so
			' the two views always come from one value.
			Return Getter(Of String)("ShipViaCode", True)
		End Get
		Set(Value As String)
			' Resolves the text through the List of the code object already held, so ShipViaCode
			' must be set before this setter runs. The result is assigned through ShipViaCode, so
			' it takes the same Setter path as a direct assignment.
			Me.ShipViaCode = Me.ShipViaCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property VATRateCode() As ICode Implements IOrderShippingMaster.VATRateCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("VATRateCode", Value)
		End Set
	End Property

	Public Property VATRateCodeString() As String Implements IOrderShippingMaster.VATRateCodeString
		Get
			Return Getter(Of String)("VATRateCode", True)
		End Get
		Set(Value As String)
			' Same lookup as ShipViaCodeString, through the VAT rate code object already held.
			Me.VATRateCode = Me.VATRateCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property VATDeliveryTermCode() As ICode Implements IOrderShippingMaster.VATDeliveryTermCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("VATDeliveryTermCode", Value)
		End Set
	End Property

	Public Property VATDeliveryTermCodeString() As String Implements IOrderShippingMaster.VATDeliveryTermCodeString
		Get
			Return Getter(Of String)("VATDeliveryTermCode", True)
		End Get
		Set(Value As String)
			' Same lookup pattern, through the VAT delivery term code object already held.
			Me.VATDeliveryTermCode = Me.VATDeliveryTermCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property VATTransportModeCode() As ICode Implements IOrderShippingMaster.VATTransportModeCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("VATTransportModeCode", Value)
		End Set
	End Property

	Public Property VATTransportModeCodeString() As String Implements IOrderShippingMaster.VATTransportModeCodeString
		Get
			Return Getter(Of String)("VATTransportModeCode", True)
		End Get
		Set(Value As String)
			' Same lookup pattern, through the VAT transport mode code object already held.
			Me.VATTransportModeCode = Me.VATTransportModeCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property VATTaxableFlag() As Boolean Implements IOrderShippingMaster.VATTaxableFlag
		Get
			Return Getter(Of Boolean)()
		End Get
		Set(ByVal Value As Boolean)
			Setter(Of Boolean)("VATTaxableFlag", Value)
		End Set
	End Property

	Public Overridable Property AvailableToWebFlag() As Boolean Implements IOrderShippingMaster.AvailableToWebFlag
		Get
			Return Getter(Of Boolean)()
		End Get
		Set(ByVal Value As Boolean)
			Setter(Of Boolean)("AvailableToWebFlag", Value)
		End Set
	End Property

	''' <summary>
	''' The audit properties from here to ConcurrencyId have no setter, so their values only come
	''' from the stored record.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IOrderShippingMaster.AddedBy
		Get
			Return Getter(Of String)()
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderShippingMaster.AddedOn
		Get
			Return Getter(Of Date)()
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderShippingMaster.ChangedBy
		Get
			Return Getter(Of String)()
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderShippingMaster.ChangedOn
		Get
			Return Getter(Of Date)()
		End Get
	End Property

	''' <summary>
	''' Read-only like the audit fields; callers can read it but cannot assign it through this
	''' class.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderShippingMaster.ConcurrencyId
		Get
			Return Getter(Of Long)()
		End Get
	End Property

	''' <summary>
	''' Child collections are read through the Getter like scalar fields and cannot be replaced from
	''' outside.
	''' </summary>
	Public Overridable ReadOnly Property Accounts() As IOrderShippingAccounts Implements IOrderShippingMaster.Accounts
		Get
			Return Getter(Of IOrderShippingAccounts)()
		End Get
	End Property

	Public Overridable ReadOnly Property SimpleDetails() As IOrderShippingSimpleDetails Implements IOrderShippingMaster.SimpleDetails
		Get
			Return Getter(Of IOrderShippingSimpleDetails)()
		End Get
	End Property


	Public Overridable Property CountryCode() As ICode Implements IOrderShippingMaster.CountryCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("CountryCode", Value)
		End Set
	End Property

	Public Property CountryCodeString() As String Implements IOrderShippingMaster.CountryCodeString
		Get
			Return Getter(Of String)("CountryCode", True)
		End Get
		Set(Value As String)
			' Resolves the text through the current CountryCode object, so CountryCode must
			' already hold a code.
			Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject
		End Set
	End Property

''' <summary>
''' Kept outside the Getter store and assigned only by code in the same assembly; it stays Nothing
''' until something sets it.
''' </summary>
Friend _SimpleDetailsByWeight As IOrderShippingSimpleDetails
	''' <summary>
	''' This attribute, and the same one on the by-price and by-flat-rate lists, marks them so they
	''' are excluded from change checking.
	''' </summary>
	<IgnoreChangeChecking()>
	Public Overridable ReadOnly Property SimpleDetailsByWeight() As IOrderShippingSimpleDetails Implements IOrderShippingMaster.SimpleDetailsByWeight
		Get
			Return _SimpleDetailsByWeight
		End Get
	End Property

Friend _SimpleDetailsByPrice As IOrderShippingSimpleDetails
	<IgnoreChangeChecking()>
	Public Overridable ReadOnly Property SimpleDetailsByPrice() As IOrderShippingSimpleDetails Implements IOrderShippingMaster.SimpleDetailsByPrice
		Get
			Return _SimpleDetailsByPrice
		End Get
	End Property

Friend _SimpleDetailsByFlatRate As IOrderShippingSimpleDetails
	<IgnoreChangeChecking()>
	Public Overridable ReadOnly Property SimpleDetailsByFlatRate() As IOrderShippingSimpleDetails Implements IOrderShippingMaster.SimpleDetailsByFlatRate
		Get
			Return _SimpleDetailsByFlatRate
		End Get
	End Property

	''' <summary>
	''' Unlike the three lists above, the schedule list comes from the Getter store and uses its own
	''' collection type.
	''' </summary>
	Public Overridable ReadOnly Property SimpleDetailsBySchedule() As IOrderShippingSchedules Implements IOrderShippingMaster.SimpleDetailsBySchedule
		Get
			Return Getter(Of IOrderShippingSchedules)()
		End Get
	End Property

	Public Overridable Property InternationalOnly() As Boolean Implements IOrderShippingMaster.InternationalOnly
		Get
			Return Getter(Of Boolean)()
		End Get
		Set(ByVal Value As Boolean)
			Setter(Of Boolean)("InternationalOnly", Value)
		End Set
	End Property

	Public Overridable Property FixedShipFeeZeroLineCode() As ICode Implements IOrderShippingMaster.FixedShipFeeZeroLineCode
		Get
			Return Getter(Of ICode)()
		End Get
		Set(ByVal Value As ICode)
			Setter(Of ICode)("FixedShipFeeZeroLineCode", Value)
		End Set
	End Property

	Public Property FixedShipFeeZeroLineCodeString() As String Implements IOrderShippingMaster.FixedShipFeeZeroLineCodeString
		Get
			Return Getter(Of String)("FixedShipFeeZeroLineCode", True)
		End Get
		Set(Value As String)
			' Same lookup pattern as the other code strings, through the FixedShipFeeZeroLineCode
			' object already held.
			Me.FixedShipFeeZeroLineCode = Me.FixedShipFeeZeroLineCode.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Function ResetSimpleDetails(ByVal CalculationCode As String) As Boolean Implements IOrderShippingMaster.ResetSimpleDetails
		' Always throws at this level, so any call must reach an override in the base layer.
		Throw New NotImplementedException(" ResetSimpleDetails is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

	''' <summary>
		''' Generated sort of properties, based on the current order in the generated code above.
		''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Upper bound 15 gives 16 slots, one for each name below. The String twins, child
			' collections and simple-detail lists are not in this order list.
			Dim strOrder(15) As String
			strOrder(0) = "OrganizationId"
			strOrder(1) = "OrganizationUnitId"
			strOrder(2) = "ShipViaCode"
			strOrder(3) = "VATRateCode"
			strOrder(4) = "VATDeliveryTermCode"
			strOrder(5) = "VATTransportModeCode"
			strOrder(6) = "VATTaxableFlag"
			strOrder(7) = "AvailableToWebFlag"
			strOrder(8) = "AddedBy"
			strOrder(9) = "AddedOn"
			strOrder(10) = "ChangedBy"
			strOrder(11) = "ChangedOn"
			strOrder(12) = "ConcurrencyId"
			strOrder(13) = "CountryCode"
			strOrder(14) = "InternationalOnly"
			strOrder(15) = "FixedShipFeeZeroLineCode"
			' Only properties carrying BindableAttribute(True) are requested, so this attribute
			' filters what the collection returns.
			Dim attrs() As Attribute = {New Global.System.ComponentModel.BindableAttribute(True)}
            ' Maps the interface to its API type, fetches its bindable property descriptors, then
            ' sorts them by the names in strOrder.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderShippingMaster)), attrs).Sort(strOrder)
		End Function 
End Class

End Namespace
