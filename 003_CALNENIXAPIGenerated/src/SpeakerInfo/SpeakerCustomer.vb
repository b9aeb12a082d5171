' Exposes one speaker-customer record as typed properties, each reading or writing a field by its
' string name through the inherited Getter and Setter and converting the raw value with the
' Utility helpers. The property names must match the names that SpeakerCustomers gives its schema
' entries, and ContainerType ties every item back to that collection class. Customer is not a
' column: it reads the related customer that the schema defines as a lookup on MasterCustomerId
' and SubCustomerId. The shared PropertyDescriptors method gives data binding the bindable
' properties in a fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Shared.Utils

Namespace SpeakerInfo
 <Serializable(), Description("Speaker Customer")> _
 Public Class SpeakerCustomer
	Inherits BusinessObject
	Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer

	Public Sub New()
	End Sub
	''' <summary>
	''' Passes Nothing as the row, so the item joins the collection without any backing row data.
	''' </summary>
	Public Sub New(ByVal Container as IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

#Region " Business Methods "

	''' <summary>
	''' Wraps an existing DataRow, which is how items are built from rows that were already loaded.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor, which the Serializable item needs; all stored state is restored
	''' by the base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Names the collection class that owns items of this type, linking the item to the schema
	''' built in SpeakerCustomers.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(SpeakerCustomers)
		End Get
	End Property

	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.MasterCustomerId
		Get
			Return Utility.ToString(Getter("MasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.SubCustomerId
		Get
			Return Utility.ToInteger(Getter("SubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property AllowPublishFlag() As Boolean Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AllowPublishFlag
		Get
			Return Utility.ToBoolean(Getter("AllowPublishFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowPublishFlag", Value)
		End Set
	End Property

	Public Overridable Property AllowRecordFlag() As Boolean Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AllowRecordFlag
		Get
			Return Utility.ToBoolean(Getter("AllowRecordFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowRecordFlag", Value)
		End Set
	End Property

	Public Overridable Property AllowPhotographFlag() As Boolean Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AllowPhotographFlag
		Get
			Return Utility.ToBoolean(Getter("AllowPhotographFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowPhotographFlag", Value)
		End Set
	End Property

	Public Overridable Property AllowInterviewFlag() As Boolean Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AllowInterviewFlag
		Get
			Return Utility.ToBoolean(Getter("AllowInterviewFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("AllowInterviewFlag", Value)
		End Set
	End Property

	Public Overridable Property StandardHonorarium() As String Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.StandardHonorarium
		Get
			Return Utility.ToString(Getter("StandardHonorarium"))
		End Get
		Set(ByVal Value As String)
			Setter("StandardHonorarium", Value)
		End Set
	End Property

	Public Overridable Property AddedBy() As String Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AddedBy
		Get
			Return Utility.ToString(Getter("AddedBy"))
		End Get
		Set(ByVal Value As String)
			Setter("AddedBy", Value)
		End Set
	End Property

	''' <summary>
	''' Has no setter, unlike ChangedOn, so callers cannot change the added date through this
	''' interface.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.AddedOn
		Get
			Return Utility.ToDate(Getter("AddedOn"))
		End Get
	End Property

	Public Overridable Property ChangedBy() As String Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.ChangedBy
		Get
			Return Utility.ToString(Getter("ChangedBy"))
		End Get
		Set(ByVal Value As String)
			Setter("ChangedBy", Value)
		End Set
	End Property

	Public Overridable Property ChangedOn() As Date Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.ChangedOn
		Get
			Return Utility.ToDate(Getter("ChangedOn"))
		End Get
		Set(ByVal Value As Date)
			Setter("ChangedOn", Value)
		End Set
	End Property

	Public Overridable Property ConcurrencyId() As Long Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.ConcurrencyId
		Get
			Return Utility.ToLong(Getter("ConcurrencyId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ConcurrencyId", Value)
		End Set
	End Property

	Public Overridable ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.SpeakerInfo.ISpeakerCustomer.Customer
		Get
			' DirectCast lets Nothing pass through but throws InvalidCastException if the stored
			' value is anything other than an ICustomer.
			Return DirectCast(Me.Getter("Customer"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

#End Region

	''' <summary>
	''' Return the Property Descriptors for the business objects
	''' </summary>
	''' <remarks></remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' A VB array bound of 11 gives twelve slots, 0 through 11, one for each value property;
		' Customer is left out of this order.
		Dim ColumnNames(11) As String
		Dim values(0) As System.Attribute
		ColumnNames(0) = "MasterCustomerId"
		ColumnNames(1) = "SubCustomerId"
		ColumnNames(2) = "AllowPublishFlag"
		ColumnNames(3) = "AllowRecordFlag"
		ColumnNames(4) = "AllowPhotographFlag"
		ColumnNames(5) = "AllowInterviewFlag"
		ColumnNames(6) = "StandardHonorarium"
		ColumnNames(7) = "AddedBy"
		ColumnNames(8) = "AddedOn"
		ColumnNames(9) = "ChangedBy"
		ColumnNames(10) = "ChangedOn"
		ColumnNames(11) = "ConcurrencyId"
		values(0) = New BindableAttribute(True)
		' Resolves the concrete class mapped to the interface and keeps only the properties that
		' match Bindable(True).
		Dim descriptors As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.SpeakerInfo.ISpeakerCustomer)), values)
		' PropertyDescriptorCollection.Sort puts the named properties first in array order, then
		' sorts the rest by its default order.
		Return descriptors.Sort(ColumnNames)
	End Function

 End Class
End Namespace
