' Wraps one customer communication history record as typed properties, each reading or writing one
' named field through the base BusinessObject's getter and Setter. A record pairs New and Old
' values for a phone-style communication entry, shares one CommTypeCode, and exposes audit and
' do-not-call values read-only. Code-typed fields are ICode objects, and each has a companion
' String property that reads the code text and writes by looking the text up in the current code's
' list. The shared PropertyDescriptors returns the bindable properties of the interface's API type
' in a fixed order, and RevertToOldCommunication throws at this level.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared.Util

Namespace CustomerInfo

''' <summary>
''' Serializable, together with the SerializationInfo constructor, lets instances round-trip through
''' .NET binary serialization; Description gives the display text "Customer Comm History".
''' </summary>
<Serializable()> _
<Description("Customer Comm History")> _
Public Class CustomerCommunicationHistory
	Inherits API.Core.BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory


#Region "generated constructors"


	''' <summary>
	''' Leaves all setup to the base class's parameterless constructor, so there is no container,
	''' row or schema.
	''' </summary>
	Public Sub New()

	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing as the row, so the record belongs to Container without an existing
		' DataRow behind it.
		MyBase.New(Container,Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		' Binds the record to Container and an existing DataRow, whose values the property getters
		' then read.
		MyBase.new(Container,Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		' Builds the record from a schema alone, with no owning collection.
		MyBase.New(Schema)
	End Sub

	Public Sub New(info As SerializationInfo, context As StreamingContext)
		' The serializer calls this constructor when deserializing, and it forwards both arguments
		' so the base restores the field state.
		MyBase.new(info, context)
	End Sub

#End Region


#Region "generated properties"

	''' <summary>
	''' Tells the base which collection type holds these records, so it must stay in step with
	''' CustomerCommunicationHistories.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CustomerCommunicationHistories)
		End Get
	End Property


	''' <summary>
	''' Every property passes a field-name string that must match the names sorted in
	''' PropertyDescriptors. CType converts the Object result, so a Nothing value becomes 0 for Long
	''' and Int32, False for Boolean and #1/1/0001# for Date.
	''' </summary>
	Public Overridable Property CustomerCommHistoryId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.CustomerCommHistoryId
		Get
			Return CType(getter("CustomerCommHistoryId"),Long)
		End Get
		Set(ByVal Value As Long )
			Setter("CustomerCommHistoryId", Value)
		End Set
	End Property
	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.MasterCustomerId
		Get
			Return CType(getter("MasterCustomerId"),String)
		End Get
		Set(ByVal Value As String )
			Setter("MasterCustomerId", Value)
		End Set
	End Property
	Public Overridable Property SubCustomerId() As Int32 Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.SubCustomerId
		Get
			Return CType(getter("SubCustomerId"),Int32)
		End Get
		Set(ByVal Value As Int32 )
			Setter("SubCustomerId", Value)
		End Set
	End Property
	''' <summary>
	''' Holds the code object itself; the matching String property at 88 works on its text.
	''' </summary>
	Public Overridable Property CommTypeCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.CommTypeCode
		Get
			Return CType(getter("CommTypeCode"),ICode)
		End Get
		Set(ByVal Value As ICode )
			Setter("CommTypeCode", Value)
		End Set
	End Property
	''' <summary>
	''' The getter passes True to getter to get the code's text rather than the object. The setter
	''' looks Value up in the list of the current CommTypeCode, so CommTypeCode must already be
	''' non-Nothing or the call throws NullReferenceException.
	''' </summary>
	Public Property CommTypeCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.CommTypeCodeString
		Get
			Return CType(getter("CommTypeCode",True),String)
		End Get
		Set(ByVal Value As String )
			Me.CommTypeCode = Me.CommTypeCode.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property CommLocationCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.CommLocationCode
		Get
			Return CType(getter("CommLocationCode"),ICode)
		End Get
		Set(ByVal Value As ICode )
			Setter("CommLocationCode", Value)
		End Set
	End Property
	''' <summary>
	''' Same read-text, set-by-list-lookup pattern as CommTypeCodeString, so CommLocationCode must
	''' be set before a string is assigned.
	''' </summary>
	Public Property CommLocationCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.CommLocationCodeString
		Get
			Return CType(getter("CommLocationCode",True),String)
		End Get
		Set(ByVal Value As String )
			Me.CommLocationCode = Me.CommLocationCode.List(Value).ToCodeObject
		End Set
	End Property
	''' <summary>
	''' New-prefixed fields describe the entry after the change, and the Old-prefixed fields from
	''' 192 hold the values before it.
	''' </summary>
	Public Overridable Property NewPhoneCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPhoneCountryCode
		Get
			Return CType(getter("NewPhoneCountryCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewPhoneCountryCode", Value)
		End Set
	End Property
	Public Overridable Property NewPhoneAreaCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPhoneAreaCode
		Get
			Return CType(getter("NewPhoneAreaCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewPhoneAreaCode", Value)
		End Set
	End Property
	Public Overridable Property NewPhoneNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPhoneNumber
		Get
			Return CType(getter("NewPhoneNumber"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewPhoneNumber", Value)
		End Set
	End Property
	Public Overridable Property NewPhoneExtension() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPhoneExtension
		Get
			Return CType(getter("NewPhoneExtension"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewPhoneExtension", Value)
		End Set
	End Property
	''' <summary>
	''' The formatted address is its own field, and setting the country code, area code, number or
	''' extension here writes only that one field.
	''' </summary>
	Public Overridable Property NewFormattedPhoneAddress() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewFormattedPhoneAddress
		Get
			Return CType(getter("NewFormattedPhoneAddress"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewFormattedPhoneAddress", Value)
		End Set
	End Property
	Public Overridable Property NewPrimaryFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPrimaryFlag
		Get
			Return CType(getter("NewPrimaryFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("NewPrimaryFlag", Value)
		End Set
	End Property
	Public Overridable Property NewActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewActiveFlag
		Get
			Return CType(getter("NewActiveFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("NewActiveFlag", Value)
		End Set
	End Property
	Public Overridable Property NewComments() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewComments
		Get
			Return CType(getter("NewComments"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewComments", Value)
		End Set
	End Property
	Public Overridable Property NewPublishFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewPublishFlag
		Get
			Return CType(getter("NewPublishFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("NewPublishFlag", Value)
		End Set
	End Property
	Public Overridable Property NewCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewCountryCode
		Get
			Return CType(getter("NewCountryCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("NewCountryCode", Value)
		End Set
	End Property
	''' <summary>
	''' The old side keeps its own location code, but there is no old type code, so CommTypeCode
	''' describes both sides.
	''' </summary>
	Public Overridable Property OldLocationCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldLocationCode
		Get
			Return CType(getter("OldLocationCode"),ICode)
		End Get
		Set(ByVal Value As ICode )
			Setter("OldLocationCode", Value)
		End Set
	End Property
	Public Property OldLocationCodeString() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldLocationCodeString
		Get
			Return CType(getter("OldLocationCode",True),String)
		End Get
		Set(ByVal Value As String )
			' Looks the text up in the current OldLocationCode's list, so OldLocationCode must be
			' non-Nothing first.
			Me.OldLocationCode = Me.OldLocationCode.List(Value).ToCodeObject
		End Set
	End Property
	Public Overridable Property OldPhoneCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPhoneCountryCode
		Get
			Return CType(getter("OldPhoneCountryCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldPhoneCountryCode", Value)
		End Set
	End Property
	Public Overridable Property OldPhoneAreaCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPhoneAreaCode
		Get
			Return CType(getter("OldPhoneAreaCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldPhoneAreaCode", Value)
		End Set
	End Property
	Public Overridable Property OldPhoneNumber() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPhoneNumber
		Get
			Return CType(getter("OldPhoneNumber"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldPhoneNumber", Value)
		End Set
	End Property
	Public Overridable Property OldPhoneExtension() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPhoneExtension
		Get
			Return CType(getter("OldPhoneExtension"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldPhoneExtension", Value)
		End Set
	End Property
	Public Overridable Property OldFormattedPhoneAddress() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldFormattedPhoneAddress
		Get
			Return CType(getter("OldFormattedPhoneAddress"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldFormattedPhoneAddress", Value)
		End Set
	End Property
	Public Overridable Property OldPrimaryFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPrimaryFlag
		Get
			Return CType(getter("OldPrimaryFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("OldPrimaryFlag", Value)
		End Set
	End Property
	Public Overridable Property OldActiveFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldActiveFlag
		Get
			Return CType(getter("OldActiveFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("OldActiveFlag", Value)
		End Set
	End Property
	Public Overridable Property OldComments() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldComments
		Get
			Return CType(getter("OldComments"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldComments", Value)
		End Set
	End Property
	Public Overridable Property OldPublishFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldPublishFlag
		Get
			Return CType(getter("OldPublishFlag"),Boolean)
		End Get
		Set(ByVal Value As Boolean )
			Setter("OldPublishFlag", Value)
		End Set
	End Property
	Public Overridable Property OldCountryCode() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldCountryCode
		Get
			Return CType(getter("OldCountryCode"),String)
		End Get
		Set(ByVal Value As String )
			Setter("OldCountryCode", Value)
		End Set
	End Property
	''' <summary>
	''' AddedBy and AddedOn have no Setter, so callers of this class can only read them.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.AddedBy
		Get
			Return CType(getter("AddedBy"),String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.AddedOn
		Get
			Return CType(getter("AddedOn"),Date)
		End Get
	End Property

	''' <summary>
	''' The do-not-call flags and dates are read-only too. An unset date reads as #1/1/0001# through
	''' CType.
	''' </summary>
	Public Overridable ReadOnly Property NewDoNotCallFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewDoNotCallFlag
		Get
			Return CType(getter("NewDoNotCallFlag"),Boolean)
		End Get
	End Property
	Public Overridable ReadOnly Property OldDoNotCallFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldDoNotCallFlag
		Get
			Return CType(getter("OldDoNotCallFlag"),Boolean)
		End Get
	End Property
	Public Overridable ReadOnly Property NewDoNotCallDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.NewDoNotCallDate
		Get
			Return CType(getter("NewDoNotCallDate"),Date)
		End Get
	End Property
	Public Overridable ReadOnly Property OldDoNotCallDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory.OldDoNotCallDate
		Get
			Return CType(getter("OldDoNotCallDate"),Date)
		End Get
	End Property

	''' <summary>
	''' Throws NotImplementedException on every call at this level. Being Overridable, a derived
	''' class can replace it.
	''' </summary>
	Public Overridable Function RevertToOldCommunication() As Boolean Implements ICustomerCommunicationHistory.RevertToOldCommunication
		Throw New System.NotImplementedException(" RevertToOldCommunication is not implemeted in the generated layer.  Please use the base layer method.")
	End Function


#End Region


	''' <summary>
	''' Shadows Shared hides any base PropertyDescriptors for code that calls it through this type.
	''' It returns the descriptors meant for data binding.
	''' </summary>
	Public Shadows Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' VB array bounds are inclusive, so sort(31) gives 32 slots, one per field name below.
		Dim sort(31) As String : Dim att(0) As Attribute
		sort(0) = "CustomerCommHistoryId"
		sort(1) = "MasterCustomerId"
		sort(2) = "SubCustomerId"
		sort(3) = "CommTypeCode"
		sort(4) = "CommLocationCode"
		sort(5) = "NewPhoneCountryCode"
		sort(6) = "NewPhoneAreaCode"
		sort(7) = "NewPhoneNumber"
		sort(8) = "NewPhoneExtension"
		sort(9) = "NewFormattedPhoneAddress"
		sort(10) = "NewPrimaryFlag"
		sort(11) = "NewActiveFlag"
		sort(12) = "NewComments"
		sort(13) = "NewPublishFlag"
		sort(14) = "NewCountryCode"
		sort(15) = "OldLocationCode"
		sort(16) = "OldPhoneCountryCode"
		sort(17) = "OldPhoneAreaCode"
		sort(18) = "OldPhoneNumber"
		sort(19) = "OldPhoneExtension"
		sort(20) = "OldFormattedPhoneAddress"
		sort(21) = "OldPrimaryFlag"
		sort(22) = "OldActiveFlag"
		sort(23) = "OldComments"
		sort(24) = "OldPublishFlag"
		sort(25) = "OldCountryCode"
		sort(26) = "AddedBy"
		sort(27) = "AddedOn"
		sort(28) = "NewDoNotCallFlag"
		sort(29) = "OldDoNotCallFlag"
		sort(30) = "NewDoNotCallDate"
		sort(31) = "OldDoNotCallDate"
		' Only properties marked Bindable(True) pass this filter when the properties are
		' collected.
		att(0) = New BindableAttribute(True)
		' The properties come from the API type resolved for ICustomerCommunicationHistory, not
		' from this class. PropertyDescriptorCollection.Sort places the named properties first in
		' this array's order, and any others, such as CommTypeCodeString, follow alphabetically.
		Return App.TypeCache.GetProperties(GetApiTypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCommunicationHistory)), att).sort(sort)
	End Function

End Class
End Namespace
