' Represents one customer CE record as a business object whose values are kept by the base class
' and read and written by field name through Getter and Setter. Each typed property converts the
' stored value with a VB cast. The three code-valued fields also have a String companion: it reads
' the text form of the same field, and it writes by looking that text up in the current code's
' list. The audit and concurrency fields have no setters. The shared PropertyDescriptors method
' gives data binding the bindable properties of the type App maps to ICustomerCE, in a fixed
' order.
#Region " Imports "

Imports CALNENIX.Common
Imports CALNENIX.API.Core

#End Region


Namespace CustomerInfo


<Global.System.Serializable(), System.ComponentModel.Description("Customer CE")>
Public Class [CustomerCE]
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerCE
	
	Public Sub New()
		MyBase.new
	End Sub
	''' <summary>
	''' Passes Nothing as the row, so the object is tied to its container without a backing DataRow.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.new(Container, Nothing)
	End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.new(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.new(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor required by the Serializable attribute; restoring state is left
	''' entirely to the base constructor.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub


	''' <summary>
	''' Overrides the base answer so that CustomerCEs is reported as the collection type for these
	''' objects.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CustomerCEs)
		End Get
    End Property
		
#Region " Public Instance Properties"


	Public Overridable Property [MasterCustomerId]() As String Implements CALNENIX.API.CustomerInfo.ICustomerCE.MasterCustomerId
		Get
			' CStr of Nothing gives Nothing, so an unset id reads back as Nothing rather than an
			' empty string.
			Return CStr(Getter("MasterCustomerId"))
		End Get

		Set(Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property [SubCustomerId]() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerCE.SubCustomerId
		Get
			' If Getter returns Nothing, CInt yields 0, so a zero here can mean either unset or a
			' real zero.
			Return CInt(Getter("SubCustomerId"))
		End Get

		Set(Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property [CEProgram]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerCE.CEProgram
		Get
			Return CType(Getter("CEProgram"), CALNENIX.API.Core.ICode)
		End Get

		Set(Value As CALNENIX.API.Core.ICode)
			Setter("CEProgram", Value)
		End Set
	End Property

	Public Property CEProgramString As String  Implements CALNENIX.API.CustomerInfo.ICustomerCE.CEProgramString
		Get
			' Reads the same CEProgram field as the typed property, passing True as Getter's
			' second argument, and casts the result to String.
			Return CStr(Getter("CEProgram", True))
		End Get
		Set(value As String)
			' Looks the text up in the List of the current CEProgram and stores the code object it
			' converts to. The current value must not be Nothing, or reading .List throws a
			' NullReferenceException. RelatedEventString and CECodeString follow the same pattern.
			Me.CEProgram = Me.CEProgram.List.Item(value).ToCodeObject
		End Set
	End Property

	Public Overridable Property [RelatedEvent]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerCE.RelatedEvent
		Get
			Return CType(Getter("RelatedEvent"), CALNENIX.API.Core.ICode)
		End Get

		Set(Value As CALNENIX.API.Core.ICode)
			Setter("RelatedEvent", Value)
		End Set
	End Property

	Public Property RelatedEventString As String  Implements CALNENIX.API.CustomerInfo.ICustomerCE.RelatedEventString
		Get
			Return CStr(Getter("RelatedEvent", True))
		End Get
		Set(value As String)
			Me.RelatedEvent = Me.RelatedEvent.List.Item(value).ToCodeObject
		End Set
	End Property

	Public Overridable Property [OrganizationId]() As String Implements CALNENIX.API.CustomerInfo.ICustomerCE.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get

		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property [DateGranted]() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCE.DateGranted
		Get
			' CDate of Nothing gives Date.MinValue, so an unset date reads as 1/1/0001 instead of
			' failing.
			Return CDate(Getter("DateGranted"))
		End Get

		Set(Value As Date)
			Setter("DateGranted", Value)
		End Set
	End Property

	Public Overridable Property [CECode]() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerCE.CECode
		Get
			Return CType(Getter("CECode"), CALNENIX.API.Core.ICode)
		End Get

		Set(Value As CALNENIX.API.Core.ICode)
			Setter("CECode", Value)
		End Set
	End Property

	Public Property CECodeString As String  Implements CALNENIX.API.CustomerInfo.ICustomerCE.CECodeString
		Get
			Return CStr(Getter("CECode", True))
		End Get
		Set(value As String)
			Me.CECode = Me.CECode.List.Item(value).ToCodeObject
		End Set
	End Property

	Public Overridable Property [CECredits]() As Decimal Implements CALNENIX.API.CustomerInfo.ICustomerCE.CECredits
		Get
			' CDec of Nothing yields 0D.
			Return CDec(Getter("CECredits"))
		End Get

		Set(Value As Decimal)
			Setter("CECredits", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId expose only getters, so callers of
	''' this class cannot assign them.
	''' </summary>
	Public Overridable ReadOnly Property [AddedBy]() As String Implements CALNENIX.API.CustomerInfo.ICustomerCE.AddedBy
		Get
			Return CStr(Getter("AddedBy"))
		End Get
		
	End Property

	Public Overridable ReadOnly Property [AddedOn]() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCE.AddedOn
		Get
			Return CDate(Getter("AddedOn"))
		End Get
		
	End Property

	Public Overridable ReadOnly Property [ChangedBy]() As String Implements CALNENIX.API.CustomerInfo.ICustomerCE.ChangedBy
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
		
	End Property

	Public Overridable ReadOnly Property [ChangedOn]() As Date Implements CALNENIX.API.CustomerInfo.ICustomerCE.ChangedOn
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
		
	End Property

	Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements CALNENIX.API.CustomerInfo.ICustomerCE.ConcurrencyId
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
		
	End Property


#End Region


#Region " Public Shared Methods "


    ''' <summary>
    ''' Builds the binding descriptor list in three steps: reflect over the mapped type, filter on
    ''' Bindable(True), then reorder by propertyNames.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim attributes As System.Attribute()
        Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
        ' VB array bounds are inclusive, so (12) gives 13 slots, one per name assigned below;
        ' adding a name means raising this bound.
        Dim propertyNames(12) As String
        attributes = New System.Attribute(0) {}
        propertyNames(0) = "MasterCustomerId"
        propertyNames(1) = "SubCustomerId"
        propertyNames(2) = "CEProgram"
        propertyNames(3) = "RelatedEvent"
        propertyNames(4) = "OrganizationId"
        propertyNames(5) = "DateGranted"
        propertyNames(6) = "CECode"
        propertyNames(7) = "CECredits"
        propertyNames(8) = "AddedBy"
        propertyNames(9) = "AddedOn"
        propertyNames(10) = "ChangedBy"
        propertyNames(11) = "ChangedOn"
        propertyNames(12) = "ConcurrencyId"
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Reflects over whatever type GetAPITypeForInterface returns for ICustomerCE, which need
        ' not be CustomerCE itself, keeping only properties carrying BindableAttribute(True).
        descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerCE)), attributes)
        ' Sort puts the listed names first, in array order, and any other surviving properties
        ' after them. For example, CEProgramString would follow ConcurrencyId if it passes the
        ' Bindable filter.
        Return descriptors.Sort(propertyNames)
    End Function

#End Region

End Class


End Namespace
