' Exposes one advertising contract contact record as typed properties, each reading and writing a
' named field through the inherited Getter and Setter. The field names used here must therefore
' match those the base object holds. Contacts live in an AdvertisingContractContacts collection,
' which the constructors accept as a container and ContainerType reports. The audit and
' concurrency fields have getters only. The shared PropertyDescriptors supplies the bindable
' properties in a fixed display order.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo
<Serializable()>
<Description("Advertising Contract Contact")>
Public Class AdvertisingContractContact
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact
	
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container,Row)
	End Sub
	
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub
	
	''' <summary>
	''' Deserialization constructor: the class is marked Serializable, so restoring a saved instance
	''' goes through here and hands the stored state to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info,context)
	End Sub
	
	''' <summary>
	''' Reports the collection class that holds contacts of this kind.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			Return GetType(AdvertisingContractContacts)
		End Get
	End Property
	
	Public Overridable Property ContractContactId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContractContactId
		Get
			Return CType(Getter("ContractContactId"), Long)
		End Get
		Set
			Setter("ContractContactId", Value)
		End Set
	End Property
	
	Public Overridable Property ContractId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContractId
		Get
			Return CType(Getter("ContractId"), Long)
		End Get
		Set
			Setter("ContractId", Value)
		End Set
	End Property
	
	Public Overridable Property ContactTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactTypeCode
		Get
			Return CType(Getter("ContactTypeCode"), CALNENIX.API.Core.ICode)
		End Get
		Set
			Setter("ContactTypeCode", Value)
		End Set
	End Property
	
	''' <summary>
	''' String view of the contact type: the getter reads the same ContactTypeCode field with an
	''' extra True flag and casts the result to String, so the field name must stay in step with
	''' ContactTypeCode.
	''' </summary>
	Public Property ContactTypeCodeString As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactTypeCodeString
		Get
			Return CType(Getter("ContactTypeCode", True), String)
		End Get
		Set
			' Looks Value up in the list attached to the current ContactTypeCode and stores the
			' code object found there. A code must already be set before this setter is used, and
			' Value must be a key that list holds.
			Me.ContactTypeCode = CType(Me.ContactTypeCode.List.Item(Value).ToCodeObject, CALNENIX.API.Core.ICode)
		End Set
	End Property
	
	Public Overridable Property ContactName As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactName
		Get
			Return CType(Getter("ContactName"), String)
		End Get
		Set
			Setter("ContactName", Value)
		End Set
	End Property
	
	Public Overridable Property ContactPhone As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactPhone
		Get
			Return CType(Getter("ContactPhone"), String)
		End Get
		Set
			Setter("ContactPhone", Value)
		End Set
	End Property
	
	Public Overridable Property ContactFax As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactFax
		Get
			Return CType(Getter("ContactFax"), String)
		End Get
		Set
			Setter("ContactFax", Value)
		End Set
	End Property
	
	Public Overridable Property ContactEmailAddress As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactEmailAddress
		Get
			Return CType(Getter("ContactEmailAddress"), String)
		End Get
		Set
			Setter("ContactEmailAddress", Value)
		End Set
	End Property
	
	Public Overridable Property ContactAddress As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ContactAddress
		Get
			Return CType(Getter("ContactAddress"), String)
		End Get
		Set
			Setter("ContactAddress", Value)
		End Set
	End Property
	
	''' <summary>
	''' The audit fields and ConcurrencyId have no setter, so their values come only from what the
	''' base object already holds.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property
	
	Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property
	
	Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property
	
	Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property
	
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property
	
	Public Overridable Property PrimaryContactFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact.PrimaryContactFlag
		Get
			Return CType(Getter("PrimaryContactFlag"), Boolean)
		End Get
		Set
			Setter("PrimaryContactFlag", Value)
		End Set
	End Property
	
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim retVal As PropertyDescriptorCollection
		' VB array bounds are upper bounds, so 13 gives 14 slots, one for each name below; adding
		' a property means raising this bound.
		Dim propertyList(13) As String 'This tells the array what size it will be
		Dim Attributes(0) As System.Attribute
		
		
		propertyList(0) = "ContractContactId"
		propertyList(1) = "ContractId"
		propertyList(2) = "ContactTypeCode"
		propertyList(3) = "ContactName"
		propertyList(4) = "ContactPhone"
		propertyList(5) = "ContactFax"
		propertyList(6) = "ContactEmailAddress"
		propertyList(7) = "ContactAddress"
		propertyList(8) = "AddedBy"
		propertyList(9) = "AddedOn"
		propertyList(10) = "ChangedBy"
		propertyList(11) = "ChangedOn"
		propertyList(12) = "ConcurrencyId"
		propertyList(13) = "PrimaryContactFlag"
		' The single attribute passed as the filter to the lookup below is Bindable(True).
		Attributes(0) = New System.ComponentModel.BindableAttribute(True)
		retVal = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractContact)), Attributes)
		' PropertyDescriptorCollection.Sort with a name array puts those names first, in array
		' order, so ContractContactId comes first and PrimaryContactFlag comes last among them.
		Return retVal.Sort(propertyList)
	End Function
	
End Class
End Namespace
