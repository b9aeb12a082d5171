' Models one application parameter record as a business object. Each typed property reads or
' writes a named field through the inherited Getter and Setter, so the base class holds the
' values. ContainerType ties the item to the ApplicationParameters collection type. The shared
' PropertyDescriptors function gives data binding a fixed order of bindable properties. Subsystem
' is a code object, and SubsystemString exposes it as text.
Option Explicit On
Option Strict On
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.ComponentModel
Namespace ApplicationInfo
<Serializable> _
<Description("Application Parameter")> _
Public Class ApplicationParameter
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationParameter
#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object joins the container without a data row behind it.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub


	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region
#Region " Public Properties "
	''' <summary>
	''' Overrides the base member to name ApplicationParameters as the collection type for this
	''' item.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(ApplicationParameters)
		End Get
	End Property
#End Region
#Region " Value Properties "


	Public Overridable Property ParameterName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.ParameterName
		Get
			Return CStr(Me.Getter("ParameterName"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("ParameterName", Value)
		End Set
	End Property

	Public Overridable Property ParameterValue() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.ParameterValue
		Get
			Return CStr(Me.Getter("ParameterValue"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("ParameterValue", Value)
		End Set
	End Property

	Public Overridable Property Description() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.Description
		Get
			Return CStr(Me.Getter("Description"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("Description", Value)
		End Set
	End Property

	Public Overridable Property Comments() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.Comments
		Get
			Return CStr(Me.Getter("Comments"))
		End Get
		Set(ByVal Value As String)
			Me.Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency properties from here on have no setters, so callers can only read
	''' them. If Getter returns Nothing, CDate yields DateTime.MinValue and CLng yields 0.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.AddedBy
		Get
			Return CStr(Me.Getter("AddedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.AddedOn
		Get
			Return CDate(Me.Getter("AddedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.ChangedBy
		Get
			Return CStr(Me.Getter("ChangedBy"))
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.ChangedOn
		Get
			Return CDate(Me.Getter("ChangedOn"))
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.ConcurrencyId
		Get
			Return CLng(Me.Getter("ConcurrencyId"))
		End Get
	End Property

#End Region
#Region " Code Properties "
	Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.Subsystem
		Get
			Return CType(Me.Getter("Subsystem"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Me.Setter("Subsystem", Value)
		End Set
	End Property

	''' <summary>
	''' Reading and writing take different routes. The getter calls the two-argument Getter overload
	''' with True on the Subsystem field, while the setter goes through the code list.
	''' </summary>
	Public Property SubsystemString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationParameter.SubsystemString
		Get
			Return CStr(Me.Getter("Subsystem", True))
		End Get
		Set(ByVal Value As String)
			' Looks the text up in the code list of the current Subsystem value and stores the
			' resulting code object. Subsystem must therefore already hold a code before this
			' setter runs, or the List call is made on Nothing.
			Me.Subsystem = Me.Subsystem.List(Value).ToCodeObject()
		End Set
	End Property

#End Region
#Region "PropertyDescriptors"
	''' <summary>
	''' Returns the properties of the API type resolved for IApplicationParameter, filtered by
	''' attribute and sorted into a fixed display order.
	''' </summary>
	Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Holds ten names in slots 0 to 9. PropertyDescriptorCollection.Sort puts these first, in
		' this order, and places any other returned descriptor after them alphabetically.
		Dim SortedList(9) As String
		Dim AttrList(0) As Attribute
		Dim propertylist As System.ComponentModel.PropertyDescriptorCollection

		SortedList(0) = "ParameterName"
		SortedList(1) = "ParameterValue"
		SortedList(2) = "Description"
		SortedList(3) = "Comments"
		SortedList(4) = "AddedBy"
		SortedList(5) = "AddedOn"
		SortedList(6) = "ChangedBy"
		SortedList(7) = "ChangedOn"
		SortedList(8) = "ConcurrencyId"
		SortedList(9) = "Subsystem"
		' This single Bindable(True) attribute is the filter passed to GetProperties.
		AttrList(0) = New BindableAttribute(True)
		propertylist = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationParameter)), AttrList)
		Return propertylist.Sort(SortedList)

	End Function

#End Region
End Class
End Namespace
