' Represents one customer biography record as a business object whose typed properties read and
' write named fields through the base class's Getter and Setter. The identifying and text fields
' are settable, while the audit fields and ConcurrencyId are read-only from this type. The
' constructors pass straight through to the base class for each way an instance is created.
' ContainerType names CustomerBiographies as the owning collection type, and PropertyDescriptors
' gives data binding the interface's properties in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

<Serializable(), _
   Description("Customer Biography")> _
Public Class CustomerBiography
	Inherits BusinessObject
	Implements ICustomerBiography

#Region " Factory Methods "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object joins the container without being backed by an
	''' existing DataRow.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Used when the object should wrap an existing DataRow inside its owning collection.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.new(Schema)
	End Sub

	''' <summary>
	''' Needed for the Serializable attribute: .NET calls this constructor when it rebuilds the
	''' object from serialized data.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Container Type "

	''' <summary>
	''' Tells the base framework which collection type owns this item, so it can relate a biography
	''' to CustomerBiographies.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(CustomerBiographies)
		End Get
	End Property

#End Region

#Region " Public Properties "

	''' <summary>
	''' Each property passes its own name as the field key, so that string must match the schema
	''' field name exactly. If Getter returns Nothing, CType yields 0 for a Long.
	''' </summary>
	Public Overridable Overloads Property CustomerBiographyId() As Long _
	 Implements ICustomerBiography.CustomerBiographyId
		Get
			Return CType(Getter("CustomerBiographyId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("CustomerBiographyId", Value)
		End Set
	End Property

	Public Overridable Overloads Property OrganizationId() As String _
	 Implements ICustomerBiography.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Overloads Property OrganizationUnitId() As String _
	 Implements ICustomerBiography.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Overloads Property MasterCustomerId() As String _
	 Implements ICustomerBiography.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Overloads Property SubCustomerId() As Integer _
	 Implements ICustomerBiography.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Overloads Property BiographyText() As String _
	 Implements ICustomerBiography.BiographyText
		Get
			Return CType(Getter("BiographyText"), String)
		End Get
		Set(ByVal Value As String)
			Setter("BiographyText", Value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency properties have no setter here, so callers can read these values
	''' but cannot assign them through this type.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String _
	 Implements ICustomerBiography.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date _
	 Implements ICustomerBiography.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String _
	 Implements ICustomerBiography.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date _
	 Implements ICustomerBiography.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long _
	 Implements ICustomerBiography.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

#End Region

#Region " Public Methods "

	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' VB array bounds are upper bounds, so New String(10) gives 11 slots, indexes 0 to 10, one
		' for each property listed below.
		Dim colSortOrder() As String = New String(10) {}
		Dim args(0) As Attribute
		colSortOrder(0) = "CustomerBiographyId"
		colSortOrder(1) = "OrganizationId"
		colSortOrder(2) = "OrganizationUnitId"
		colSortOrder(3) = "MasterCustomerId"
		colSortOrder(4) = "SubCustomerId"
		colSortOrder(5) = "BiographyText"
		colSortOrder(6) = "AddedBy"
		colSortOrder(7) = "AddedOn"
		colSortOrder(8) = "ChangedBy"
		colSortOrder(9) = "ChangedOn"
		colSortOrder(10) = "ConcurrencyId"

		' Passed as the attribute filter, so only properties marked Bindable(True) are asked for.
		args(0) = New ComponentModel.BindableAttribute(True)
		' The type is resolved from the interface through the App lookup, not hard-coded, so the
		' descriptors come from whichever class is registered for ICustomerBiography.
		Dim Props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerBiography)), args)
		' PropertyDescriptorCollection.Sort puts the named properties first in array order and
		' sorts any others alphabetically after them.
		Return Props.Sort(colSortOrder)
	End Function

#End Region

End Class

End Namespace
