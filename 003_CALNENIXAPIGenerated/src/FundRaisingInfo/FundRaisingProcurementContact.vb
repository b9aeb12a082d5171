' Represents one procurement contact record as a business object: who the contact is, by master
' and sub customer ids, which address and contact type apply, and the phone, email and credit
' details. Each property reads or writes a named field through the base class Getter and Setter,
' so the storage and change handling sit in BusinessObject. Audit fields and the linked customer
' and address objects are read-only here. ContainerType ties each instance to its
' FundRaisingProcurementContacts collection, and PropertyDescriptors supplies a fixed column order
' for data binding.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

	''' <summary>
	''' Fund Raising Procurement Contact
	''' </summary>
	<Serializable> _
	<System.ComponentModel.Description("Fund Raising Procurement Contact")> _
	Public Class FundRaisingProcurementContact
		Inherits CALNENIX.API.Core.BusinessObject
		Implements IFundRaisingProcurementContact

#Region " COMMON CODE "

	Public Sub New()
		MyBase.New
	End Sub

	''' <summary>
	''' Creates an object owned by the given collection with no backing data row, since Nothing is
	''' passed for the row.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Wraps an existing DataRow, so property reads come from that row's fields.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor, which the runtime calls when a Serializable type that
	''' implements ISerializable is rebuilt from a stream.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " CONTAINER "

	''' <summary>
	''' Names the collection type that holds these objects, so that code working from the base class
	''' can tell which container belongs to this type.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(FundRaisingProcurementContacts)
		End Get
	End Property

#End Region

#Region " PROPERTIES "

		''' <summary>
		''' Each property below maps to the base-class field with the same name string, so renaming
		''' a property without its string would break the link to the stored data.
		''' </summary>
		Public Overridable Property FundRaisingProcurementId() As Long Implements IFundRaisingProcurementContact.FundRaisingProcurementId
			Get
				Return Getter(Of Int64)("FundRaisingProcurementId")
			End Get
			Set
				Setter("FundRaisingProcurementId", value)
			End Set
		End Property

		Public Overridable Property FundRaisingProcurementContactId() As Long Implements IFundRaisingProcurementContact.FundRaisingProcurementContactId
			Get
				Return Getter(Of Int64)("FundRaisingProcurementContactId")
			End Get
			Set
				Setter("FundRaisingProcurementContactId", value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements IFundRaisingProcurementContact.MasterCustomerId
			Get
				Return Getter(Of String)("MasterCustomerId")
			End Get
			Set
				Setter("MasterCustomerId", value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingProcurementContact.SubCustomerId
			Get
				Return Getter(Of Int32)("SubCustomerId")
			End Get
			Set
				Setter("SubCustomerId", value)
			End Set
		End Property

		Public Overridable Property ContactTypeCode() As ICode Implements IFundRaisingProcurementContact.ContactTypeCode
			Get
				Return Getter(Of ICode)("ContactTypeCode")
			End Get
			Set
				Setter("ContactTypeCode", value)
			End Set
		End Property
		''' <summary>
		''' Text form of ContactTypeCode; the getter asks for the same field with True as a second
		''' argument to Getter.
		''' </summary>
		Public Property ContactTypeCodeString() As String Implements IFundRaisingProcurementContact.ContactTypeCodeString
			Get
				Return Getter(Of String)("ContactTypeCode", True)
			End Get
			Set(Value As String)
				' Looks up Value in the List of the current ContactTypeCode and stores the
				' resulting code object through the ContactTypeCode property, so the same Setter
				' path runs as for a direct assignment.
				ContactTypeCode = ContactTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property CustomerAddressId() As Long Implements IFundRaisingProcurementContact.CustomerAddressId
			Get
				Return Getter(Of Int64)("CustomerAddressId")
			End Get
			Set
				Setter("CustomerAddressId", value)
			End Set
		End Property

		Public Overridable Property CustomerAddressTypeCode() As ICode Implements IFundRaisingProcurementContact.CustomerAddressTypeCode
			Get
				Return Getter(Of ICode)("CustomerAddressTypeCode")
			End Get
			Set
				Setter("CustomerAddressTypeCode", value)
			End Set
		End Property
		Public Property CustomerAddressTypeCodeString() As String Implements IFundRaisingProcurementContact.CustomerAddressTypeCodeString
			Get
				Return Getter(Of String)("CustomerAddressTypeCode", True)
			End Get
			Set(Value As String)
				' Resolves the string through the List of the current CustomerAddressTypeCode, in
				' the same way as ContactTypeCode.
				CustomerAddressTypeCode = CustomerAddressTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property PrimaryPhone() As String Implements IFundRaisingProcurementContact.PrimaryPhone
			Get
				Return Getter(Of String)("PrimaryPhone")
			End Get
			Set
				Setter("PrimaryPhone", value)
			End Set
		End Property

		Public Overridable Property PrimaryEmailAddress() As String Implements IFundRaisingProcurementContact.PrimaryEmailAddress
			Get
				Return Getter(Of String)("PrimaryEmailAddress")
			End Get
			Set
				Setter("PrimaryEmailAddress", value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency properties from here to ConcurrencyId have no setter, so
		''' callers can read them but can't assign them through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingProcurementContact.AddedBy
			Get
				Return Getter(Of String)("AddedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingProcurementContact.AddedOn
			Get
				Return Getter(Of Date)("AddedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingProcurementContact.ChangedBy
			Get
				Return Getter(Of String)("ChangedBy")
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingProcurementContact.ChangedOn
			Get
				Return Getter(Of Date)("ChangedOn")
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingProcurementContact.ConcurrencyId
			Get
				Return Getter(Of Int64)("ConcurrencyId")
			End Get
		End Property

		''' <summary>
		''' Linked customer and address objects come from the same Getter by field name and have no
		''' setter here.
		''' </summary>
		Public Overridable ReadOnly Property ContactConstituentInfo() As ICustomer Implements IFundRaisingProcurementContact.ContactConstituentInfo
			Get
				Return Getter(Of ICustomer)("ContactConstituentInfo")
			End Get
		End Property

		Public Overridable ReadOnly Property ContactAddressDetail() As ICustomerAddressDetail Implements IFundRaisingProcurementContact.ContactAddressDetail
			Get
				Return Getter(Of ICustomerAddressDetail)("ContactAddressDetail")
			End Get
		End Property

		Public Overridable Property ListDonorAs() As String Implements IFundRaisingProcurementContact.ListDonorAs
			Get
				Return Getter(Of String)("ListDonorAs")
			End Get
			Set
				Setter("ListDonorAs", value)
			End Set
		End Property

		Public Overridable Property FundRaisingCreditId() As Long Implements IFundRaisingProcurementContact.FundRaisingCreditId
			Get
				Return Getter(Of Int64)("FundRaisingCreditId")
			End Get
			Set
				Setter("FundRaisingCreditId", value)
			End Set
		End Property


#End Region

#Region "Property Descriptors"

''' <summary>
''' Returns the bindable property descriptors of the API type behind IFundRaisingProcurementContact,
''' in a fixed display order.
''' </summary>
Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

	Dim attributes() As Attribute
	Dim descriptors As ComponentModel.PropertyDescriptorCollection
	' The bound is 15, so the array holds 16 names, indices 0 to 15; adding a name means raising
	' the bound.
	Dim propertyNames(15) As String
	attributes = New Attribute(0) {}
	propertyNames(0) = "FundRaisingProcurementId"
	propertyNames(1) = "FundRaisingProcurementContactId"
	propertyNames(2) = "MasterCustomerId"
	propertyNames(3) = "SubCustomerId"
	propertyNames(4) = "ContactTypeCode"
	propertyNames(5) = "CustomerAddressId"
	propertyNames(6) = "CustomerAddressTypeCode"
	propertyNames(7) = "PrimaryPhone"
	propertyNames(8) = "PrimaryEmailAddress"
	propertyNames(9) = "AddedBy"
	propertyNames(10) = "AddedOn"
	propertyNames(11) = "ChangedBy"
	propertyNames(12) = "ChangedOn"
	propertyNames(13) = "ConcurrencyId"
	propertyNames(14) = "ListDonorAs"
	propertyNames(15) = "FundRaisingCreditId"
	' Only properties marked Bindable(True) are returned by the filtered GetProperties call.
	attributes(0) = New ComponentModel.BindableAttribute(True)
	descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingProcurementContact)), attributes)
	' PropertyDescriptorCollection.Sort returns a new collection with the listed names first, in
	' array order, and any other returned properties after them in alphabetical order, such as the
	' string code forms and the linked objects if they are bindable.
	Return descriptors.Sort(propertyNames)

End Function

#End Region

	End Class

End Namespace
