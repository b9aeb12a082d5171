' Exposes one order purchasing group detail record as typed properties, each of which reads or
' writes a named value through the base class Getter and Setter instead of its own field. The key,
' purchasing group and effective date properties can be set. The flag, audit, concurrency,
' related-object and name properties only have getters. ContainerType ties each instance to the
' OrderPurchasingGroupDetails collection, and the shared PropertyDescriptors function returns the
' bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core

Namespace OrderInfo

	<Serializable()> _
	<System.ComponentModel.Description("Order Purchasing Group Detail")> _
	Public Class OrderPurchasingGroupDetail
		Inherits BusinessObject
		Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail

#Region "constructors"

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates an instance owned by a collection but with no backing row; the base receives
		''' Nothing in place of a DataRow.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)

			MyBase.New(Container, Nothing)

		End Sub

		''' <summary>
		''' Passes both the owning collection and an existing DataRow to the base constructor; the
		''' overload above is this call with Nothing for the row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' Serialization constructor; the stored state is handed to the base class to restore.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region ' constructors

		''' <summary>
		''' Names the collection type that holds these details, which is OrderPurchasingGroupDetails
		''' rather than the group collection.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.ContainerType
			Get
				Return GetType(OrderPurchasingGroupDetails)
			End Get
		End Property

		''' <summary>
		''' Each property passes its own name as the key to Getter and Setter, so renaming a
		''' property means changing that string and the matching entry in PropertyDescriptors as
		''' well.
		''' </summary>
		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.SubCustomerId
			Get
				' If Getter yields Nothing, CType to Integer gives 0, so an unset value reads as
				' 0.
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' From here through Customer the properties have no setter, so flag, audit, concurrency
		''' and related-object values can be read but not assigned through this class.
		''' </summary>
		Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' The parent group and the customer are fetched by name through Getter as interface-typed
		''' objects; neither appears in the PropertyDescriptors ordering list.
		''' </summary>
		Public Overridable ReadOnly Property OrderPurchasingGroup() As CALNENIX.API.OrderInfo.IOrderPurchasingGroup Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.OrderPurchasingGroup
			Get
				Return CType(Getter("OrderPurchasingGroup"), CALNENIX.API.OrderInfo.IOrderPurchasingGroup)
			End Get
		End Property

		Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.Customer
			Get
				Return CType(Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
			End Get
		End Property

		Public Overridable Property PurchasingGroup() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.PurchasingGroup
			Get
				Return CType(Getter("PurchasingGroup"), String)
			End Get
			Set(ByVal Value As String)
				Setter("PurchasingGroup", Value)
			End Set
		End Property

		Public Overridable Property EffectiveBeginDate() As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.EffectiveBeginDate
			Get
				Return CType(Getter("EffectiveBeginDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("EffectiveBeginDate", Value)
			End Set
		End Property

		Public Overridable Property EffectiveEndDate() As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.EffectiveEndDate
			Get
				Return CType(Getter("EffectiveEndDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Setter("EffectiveEndDate", Value)
			End Set
		End Property

		Public Overridable ReadOnly Property LastFirstName() As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail.LastFirstName
			Get
				Return CType(Getter("LastFirstName"), String)
			End Get
		End Property

	
		''' <summary>
		''' Builds the data-binding property list by asking the type cache for the API type
		''' registered for the detail interface, keeping only descriptors that carry Bindable(True),
		''' and sorting them. PropertyDescriptorCollection.Sort puts the 14 listed names first in
		''' array order and any other descriptors after them alphabetically. Shadows hides the base
		''' class function of the same name.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' An upper bound of 13 gives 14 slots, one per name below; adding a name to the
			' ordering means raising this bound.
			Dim strProperties(13) As String
			Dim attributes(0) As Attribute
			strProperties(0) = "OrganizationId"
			strProperties(1) = "OrganizationUnitId"
			strProperties(2) = "MasterCustomerId"
			strProperties(3) = "SubCustomerId"
			strProperties(4) = "ActiveFlag"
			strProperties(5) = "AddedBy"
			strProperties(6) = "AddedOn"
			strProperties(7) = "ChangedBy"
			strProperties(8) = "ChangedOn"
			strProperties(9) = "ConcurrencyId"
			strProperties(10) = "PurchasingGroup"
			strProperties(11) = "EffectiveBeginDate"
			strProperties(12) = "EffectiveEndDate"
			strProperties(13) = "LastFirstName"

			attributes(0) = New System.ComponentModel.BindableAttribute(True)

			Dim c As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail)), attributes)

			Return c.Sort(strProperties)

		End Function

	End Class

End Namespace
