Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Namespace ApplicationInfo
''' <summary>
''' Record for one postal-code lookup row, keyed by postal code and city. Fields go through the base
''' Getter/Setter by property name.
''' </summary>
<Serializable> _
<Description("Application Postal Code")> _
Public Class ApplicationPostalCode
	Inherits BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode
#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' No data row yet. The item belongs to the container but has no stored values until a row
		' is attached.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub


	''' <summary>
	''' Lets the formatter rebuild the object from serialized state, passing that state on to the
	''' base.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region
#Region " Public Properties "
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Links this item type to its collection type, ApplicationPostalCodes.
			Return GetType(ApplicationPostalCodes)
		End Get
	End Property
#End Region
#Region " Value Properties "


	''' <summary>
	''' This value property displays the postal code.
	''' </summary>
	Public Overridable Property PostalCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.PostalCode
		Get
			Return CStr(Me.Getter("PostalCode"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("PostalCode", Value)
		End Set
	End Property
	''' <summary>
	''' This value property displays the city.
	''' </summary>
	Public Overridable Property City() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.City
		Get
			Return CStr(Me.Getter("City"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("City", Value)
		End Set
	End Property
	''' <summary>
	''' This value property displays the state code.
	''' </summary>
	Public Overridable Property StateCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.StateCode
		Get
			Return CStr(Me.Getter("StateCode"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("StateCode", Value)
		End Set
	End Property
	''' <summary>
	''' This value property displays the main city.
	''' </summary>
	Public Overridable Property MainCity() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.MainCity
		Get
			Return CStr(Me.Getter("MainCity"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("MainCity", Value)
		End Set
	End Property

	''' <summary>
	''' This value property displays the name of the person who added the record.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.AddedBy
		Get
			Return CStr(Me.Getter("AddedBy"))
		End Get
	End Property

	''' <summary>
	''' This value property displays the date the record was added.
	''' </summary>
	Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.AddedOn
		Get
			Return CDate(Me.Getter("AddedOn"))
		End Get
	End Property

	''' <summary>
	''' This value property displays the name of the person who last modified the record.
	''' </summary>
	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.ChangedBy
		Get
			Return CStr(Me.Getter("ChangedBy"))
		End Get
	End Property

	''' <summary>
	''' This value property displays the date the record was last modified.
	''' </summary>
	Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.ChangedOn
		Get
			Return CDate(Me.Getter("ChangedOn"))
		End Get
	End Property

	''' <summary>
	''' This value property displays the concurrency ID.
	''' </summary>
	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.ConcurrencyId
		Get
			Return CLng(Me.Getter("ConcurrencyId"))
		End Get
	End Property

#End Region
#Region " Code Properties "
	''' <summary>
	''' This code property displays the Country code.
	''' </summary>
	Public Overridable Property CountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.CountryCode
		Get
			Return CType(Me.Getter("CountryCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("CountryCode", Value)
		End Set
	End Property

	''' <summary>
	''' This code property displays the Country code.
	''' </summary>
	Public Property CountryCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationPostalCode.CountryCodeString
		Get
			' Passing True returns the country code as a string instead of an ICode object.
			Return CStr(Me.Getter("CountryCode", True))
		End Get
		Set(ByVal Value As String)
			' The lookup uses the list of the current CountryCode object, so CountryCode must
			' already hold a code before a string is assigned.
			Me.CountryCode = Me.CountryCode.List(Value).ToCodeObject()
		End Set
	End Property

#End Region

#Region "PropertyDescriptors"
	Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Upper bound 9 gives 10 slots, one per bindable property. Names must match the property
		' names exactly, or they cannot be placed in this order.
		Dim SortedList(9) As String
		Dim AttrList(0) As Attribute
		Dim propertylist As System.ComponentModel.PropertyDescriptorCollection
			SortedList(0) = "PostalCode"
			SortedList(1) = "City"
			SortedList(2) = "StateCode"
			SortedList(3) = "MainCity"
			SortedList(4) = "AddedBy"
			SortedList(5) = "AddedOn"
			SortedList(6) = "ChangedBy"
			SortedList(7) = "ChangedOn"
			SortedList(8) = "ConcurrencyId"
			SortedList(9) = "CountryCode"
			AttrList(0) = New BindableAttribute(True)
		' Resolving through the interface lets a registered replacement type supply its own
		' properties. Only those marked Bindable(True) are included.
		propertylist = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationPostalCode)), AttrList)
			Return propertylist.Sort(SortedList)

	End Function
#End Region
End Class
End Namespace
