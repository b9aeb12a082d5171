' Exposes one customer address structure record as a typed business object whose sixteen
' properties read and write named values through the inherited Getter and Setter, keyed by strings
' equal to the property names. The editable values cover line, position, delimiter, caption,
' length and flag settings, while the audit fields and concurrency id are read-only here. The
' constructors only forward to BusinessObject, so how a record is backed (collection and row,
' schema, or serialized data) is decided there. PropertyDescriptors gives binding code the
' bindable properties of the API type mapped to the interface, in a fixed order.
Imports CALNENIX.API.Core
Imports System.Data.SqlTypes
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace CustomerInfo
#Region " CustomerAddressStructure "


	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, which the runtime
	''' calls when it rebuilds an instance from serialized data.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Customer Address Structure")> _
	Public Class CustomerAddressStructure
		Inherits BusinessObject
		Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure


#Region " Constructors / Finalizers "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing for the row, so the record is attached to a container without any row
		''' data being supplied.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor; removing it would break restoring serialized instances,
		''' because the base class does the actual reading.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " ContainerType "
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Always reports the collection class CustomerAddressStructures, whatever
				' container was passed in; a subclass gets the same answer unless it overrides
				' this property.
				Return GetType(CustomerAddressStructures)
			End Get
		End Property
#End Region

#Region " Property Definitions "

		Public Overridable Property CountryCode As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.CountryCode
			Get
				' The string key is what Getter receives, so renaming the property alone does not
				' change the stored value it reads; the key and the sort list in
				' PropertyDescriptors must change together.
				Return CType(Getter("CountryCode"), System.String)
			End Get
			Set(value As System.String)
				Setter("CountryCode", value)
			End Set
		End Property

		Public Overridable Property FieldName As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.FieldName
			Get
				Return CType(Getter("FieldName"), System.String)
			End Get
			Set(value As System.String)
				Setter("FieldName", value)
			End Set
		End Property

		Public Overridable Property ActiveFlag As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.ActiveFlag
			Get
				' If Getter returns Nothing, CType gives False, so a missing value reads as
				' inactive rather than failing.
				Return CType(Getter("ActiveFlag"), System.Boolean)
			End Get
			Set(value As System.Boolean)
				Setter("ActiveFlag", value)
			End Set
		End Property

		Public Overridable Property Caption As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.Caption
			Get
				Return CType(Getter("Caption"), System.String)
			End Get
			Set(value As System.String)
				Setter("Caption", value)
			End Set
		End Property

		Public Overridable Property LineNumber As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.LineNumber
			Get
				' A Nothing from Getter converts to 0 here, which cannot be told apart from a real
				' line number of zero.
				Return CType(Getter("LineNumber"), System.Int32)
			End Get
			Set(value As System.Int32)
				Setter("LineNumber", value)
			End Set
		End Property

		Public Overridable Property Position As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.Position
			Get
				Return CType(Getter("Position"), System.Int32)
			End Get
			Set(value As System.Int32)
				Setter("Position", value)
			End Set
		End Property

		Public Overridable Property Delimiter As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.Delimiter
			Get
				Return CType(Getter("Delimiter"), System.String)
			End Get
			Set(value As System.String)
				Setter("Delimiter", value)
			End Set
		End Property

		Public Overridable Property ScreenFlag As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.ScreenFlag
			Get
				Return CType(Getter("ScreenFlag"), System.Boolean)
			End Get
			Set(value As System.Boolean)
				Setter("ScreenFlag", value)
			End Set
		End Property

		Public Overridable Property LabelFlag As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.LabelFlag
			Get
				Return CType(Getter("LabelFlag"), System.Boolean)
			End Get
			Set(value As System.Boolean)
				Setter("LabelFlag", value)
			End Set
		End Property

		Public Overridable Property RequiredFlag As System.Boolean Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.RequiredFlag
			Get
				Return CType(Getter("RequiredFlag"), System.Boolean)
			End Get
			Set(value As System.Boolean)
				Setter("RequiredFlag", value)
			End Set
		End Property

		Public Overridable Property MaxLength As System.Int32 Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.MaxLength
			Get
				Return CType(Getter("MaxLength"), System.Int32)
			End Get
			Set(value As System.Int32)
				Setter("MaxLength", value)
			End Set
		End Property

		''' <summary>
		''' There is no setter, so neither this class nor the interface lets callers assign the
		''' value; it only ever comes back through Getter.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.AddedBy
			Get
				Return CType(Getter("AddedBy"), System.String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.AddedOn
			Get
				' A Nothing from Getter yields DateTime.MinValue instead of an error.
				Return CType(Getter("AddedOn"), System.DateTime)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As System.String Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), System.String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), System.DateTime)
			End Get
		End Property

		''' <summary>
		''' Int64 rather than Int32, matching the wide concurrency counter; a Nothing value reads as
		''' 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements CALNENIX.API.CustomerInfo.ICustomerAddressStructure.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), System.Int64)
			End Get
		End Property

#End Region

#Region " Static PropertyDescriptorCollection "

		''' <summary>
		''' Shared, so binding code can get the descriptors without an instance; Sort with a name
		''' array returns a new collection with those names first in the listed order, and any
		''' bindable property not in the array follows them alphabetically.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim Properties As System.ComponentModel.PropertyDescriptorCollection

			' Get the default properties
			Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerAddressStructure)),
							New System.Attribute() {New System.ComponentModel.BindableAttribute(True)})

			' setup the properties order. Not just the dislay order but the actual order its defined.	

			Return Properties.Sort(New String() {"CountryCode", "FieldName", "ActiveFlag", "Caption", "LineNumber", "Position", "Delimiter", "ScreenFlag", "LabelFlag", "RequiredFlag", "MaxLength", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})
		End Function

#End Region

	End Class

#End Region

End Namespace
