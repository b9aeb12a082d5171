' Wraps one data row of an order detail's advertising product service record as a business object,
' exposing each column as a typed property that is read and written by column name through the
' base class's Getter and Setter. The two code-typed columns each have a String companion property
' that sets the value by looking it up in the current code's list. The audit and concurrency
' columns have getters only. PropertyDescriptors gives data binding the interface type's bindable
' properties in a fixed column order.
Imports System.ComponentModel
Imports App
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
<Serializable(), Description("Order Det Advertising Product Service")> _
Public Class OrderDetAdvertisingProductService
	Inherits BusinessObject
	Implements IOrderDetAdvertisingProductService

#Region " With fields "

	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' The cast makes the base constructor taking a DataRow the target, since an untyped
		' Nothing could match more than one two-argument overload.
		MyBase.New(Container, CType(Nothing, DataRow))
	End Sub
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor for the Serializable attribute, handing the stored state to the
	''' base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Names the collection type that holds these objects, so the base class can tie an
			' instance to its container type.
			Return GetType(OrderDetAdvertisingProductServices)
		End Get
	End Property
	Public Overridable Property AdvertisingCustomerProductServiceId() As Long Implements IOrderDetAdvertisingProductService.AdvertisingCustomerProductServiceId
		Get
			' Getter looks the value up by column name, and the result is converted implicitly to
			' Long on return; the other typed properties work the same way.
			Return Getter("AdvertisingCustomerProductServiceId")
		End Get
		Set(ByVal Value As Long)
			Setter("AdvertisingCustomerProductServiceId", Value)
		End Set
	End Property
	Public Overridable Property OrderNumber() As String Implements IOrderDetAdvertisingProductService.OrderNumber
		Get
			Return Getter("OrderNumber")
		End Get
		Set(ByVal Value As String)
			Setter("OrderNumber", Value)
		End Set
	End Property
	Public Overridable Property OrderLineNumber() As Decimal Implements IOrderDetAdvertisingProductService.OrderLineNumber
		Get
			Return Getter("OrderLineNumber")
		End Get
		Set(ByVal Value As Decimal)
			Setter("OrderLineNumber", Value)
		End Set
	End Property
	Public Overridable Property ShipMasterCustomerId() As String Implements IOrderDetAdvertisingProductService.ShipMasterCustomerId
		Get
			Return Getter("ShipMasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter("ShipMasterCustomerId", Value)
		End Set
	End Property
	Public Overridable Property ShipSubCustomerId() As Integer Implements IOrderDetAdvertisingProductService.ShipSubCustomerId
		Get
			Return Getter("ShipSubCustomerId")
		End Get
		Set(ByVal Value As Integer)
			Setter("ShipSubCustomerId", Value)
		End Set
	End Property
	Public Overridable Property ProductCategoryCode() As ICode Implements IOrderDetAdvertisingProductService.ProductCategoryCode
		Get
			Return Getter("ProductCategoryCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("ProductCategoryCode", Value)
		End Set
	End Property
	Public Property ProductCategoryCodeString() As String
		Get
			' Reads the same column as ProductCategoryCode, but through the Getter overload with a
			' True flag, which returns a String here.
			Return Getter("ProductCategoryCode", True)
		End Get
		Set(ByVal Value As String)
			' Finds Value in the current code's List and turns the match into a code object, then
			' assigns it through ProductCategoryCode so the normal Setter path runs.
			ProductCategoryCode = ProductCategoryCode.List(Value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property ProductCategorySubcode() As ICode Implements IOrderDetAdvertisingProductService.ProductCategorySubcode
		Get
			Return Getter("ProductCategorySubcode")
		End Get
		Set(ByVal Value As ICode)
			Setter("ProductCategorySubcode", Value)
		End Set
	End Property
	Public Property ProductCategorySubcodeString() As String
		Get
			Return Getter("ProductCategorySubcode", True)
		End Get
		Set(ByVal Value As String)
			ProductCategorySubcode = ProductCategorySubcode.List(Value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property ProductBrandName() As String Implements IOrderDetAdvertisingProductService.ProductBrandName
		Get
			Return Getter("ProductBrandName")
		End Get
		Set(ByVal Value As String)
			Setter("ProductBrandName", Value)
		End Set
	End Property
	''' <summary>
	''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so callers can read these audit
	''' columns but not change them here.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements IOrderDetAdvertisingProductService.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property
	Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderDetAdvertisingProductService.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderDetAdvertisingProductService.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property
	Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderDetAdvertisingProductService.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property
	''' <summary>
	''' Read-only here, so callers cannot overwrite the stored concurrency value through this class.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderDetAdvertisingProductService.ConcurrencyId
		Get
			Return Getter("ConcurrencyId")
		End Get
	End Property
#End Region

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' The order of this array sets the order of the returned descriptors; a new column added
		' here should match its property name exactly.
		Dim propertyNames As String() = New String() _
				{"AdvertisingCustomerProductServiceId", _
				"OrderNumber", _
				"OrderLineNumber", _
				"ShipMasterCustomerId", _
				"ShipSubCustomerId", _
				"ProductCategoryCode", _
				"ProductCategorySubcode", _
				"ProductBrandName", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId"}
		' Only properties marked Bindable(True) on the API type mapped from the interface are
		' included.
		Dim properties As PropertyDescriptorCollection = App.TypeCache.GetProperties( _
				GetAPITypeForInterface(GetType(IOrderDetAdvertisingProductService)), _
				New Attribute() {New BindableAttribute(True)})
		' Sort places the descriptors named in the array first, in array order, and sorts any
		' others after them by the default order.
		Return properties.Sort(propertyNames)
	End Function
End Class

End Namespace
