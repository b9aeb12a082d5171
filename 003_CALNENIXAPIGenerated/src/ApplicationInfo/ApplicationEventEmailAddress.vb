' Represents one application-event email recipient as a business object whose properties read and
' write values by name through the inherited Getter and Setter. The names it passes are the Names
' that ApplicationEventEmailAddresses, the type returned by ContainerType, registers in its
' schema. The two code properties each have a String companion that reads the text form and writes
' by looking the text up in the current code's list. The shared PropertyDescriptors function
' returns bindable properties in a fixed column order, and the collection's PropertyDescriptors
' reaches it through reflection.
Imports System.Runtime.Serialization

Namespace ApplicationInfo

	<Serializable()> _
	<System.ComponentModel.Description("Application Event Email Address")> _
	Public Class ApplicationEventEmailAddress
		Inherits API.Core.BusinessObject
		Implements API.ApplicationInfo.IApplicationEventEmailAddress


		#Region " New / Initialization "

		''' <summary>
		''' Each constructor only forwards to BusinessObject; the overloads differ in what the
		''' object starts from: nothing, a container, a container plus a DataRow, a schema, or
		''' serialized state.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
			' Passing Nothing as the row makes this the same as the container-and-row form with no
			' existing DataRow.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As API.Core.ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region ' New / Initialization

		#Region " Shared Methods "

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' The collection named here builds the schema that defines the table, columns and
				' rules behind every name used with Getter and Setter below.
				Return GetType(ApplicationEventEmailAddresses)
			End Get
		End Property

		#End Region ' Shared Methods

		#Region " Properties - Value "

		Public Overridable Property ApplicationEventEmailAddressId() As Long Implements API.ApplicationInfo.IApplicationEventEmailAddress.ApplicationEventEmailAddressId
			Get
				' The name given to Getter must match a schema Name exactly, and the result is
				' cast to Long; the schema declares this key as auto-numbered with range 0 to
				' 999999999999.
				Return CType(Getter("ApplicationEventEmailAddressId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("ApplicationEventEmailAddressId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationId() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property Subsystem() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.Subsystem
			Get
				Return CType(Getter("Subsystem"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Subsystem", Value)
			End Set
		End Property

		Public Overridable Property EventCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationEventEmailAddress.EventCode
			Get
				Return CType(Getter("EventCode"), API.Core.ICode)
			End Get
			Set(ByVal Value As API.Core.ICode)
				Setter("EventCode", Value)
			End Set
		End Property

		Public Property EventCodeString() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.EventCodeString
			Get
				' Calling Getter with True as a second argument and casting the result to String
				' gives a text form of the stored event code, unlike EventCode, which returns the
				' ICode object.
				Return CType(Getter("EventCode", True), String)
			End Get
			Set(ByVal Value As String)
				' The list used for the lookup is reached through the current EventCode, so
				' EventCode must already hold a code object, and Value must be an item that list
				' can find.
				EventCode = EventCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property RecipientTypeCode() As API.Core.ICode Implements API.ApplicationInfo.IApplicationEventEmailAddress.RecipientTypeCode
			Get
				Return CType(Getter("RecipientTypeCode"), API.Core.ICode)
			End Get
			Set(ByVal Value As API.Core.ICode)
				Setter("RecipientTypeCode", Value)
			End Set
		End Property

		Public Property RecipientTypeCodeString() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.RecipientTypeCodeString
			Get
				Return CType(Getter("RecipientTypeCode", True), String)
			End Get
			Set(ByVal Value As String)
				' This uses the same lookup as EventCodeString, so RecipientTypeCode must already
				' be set before it is assigned by string.
				RecipientTypeCode = RecipientTypeCode.List.Item(Value).ToCodeObject()
			End Set
		End Property

		Public Overridable Property EmailAddress() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.EmailAddress
			Get
				Return CType(Getter("EmailAddress"), String)
			End Get
			Set(ByVal Value As String)
				Setter("EmailAddress", Value)
			End Set
		End Property

		Public Overridable Property InternalFlag() As Boolean Implements API.ApplicationInfo.IApplicationEventEmailAddress.InternalFlag
			Get
				Return CType(Getter("InternalFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("InternalFlag", Value)
			End Set
		End Property

		#End Region ' Properties - Value

		#Region " Properties - System Columns "

		Public Overridable ReadOnly Property AddedBy() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.AddedBy
			Get
				' The audit columns from here to ConcurrencyId have only getters, so this class
				' never writes them.
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements API.ApplicationInfo.IApplicationEventEmailAddress.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements API.ApplicationInfo.IApplicationEventEmailAddress.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements API.ApplicationInfo.IApplicationEventEmailAddress.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ApplicationInfo.IApplicationEventEmailAddress.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		#End Region ' Properties - System Columns

		#Region " Properties - List "

		Public Overridable ReadOnly Property Products() As API.ApplicationInfo.IApplicationEventProducts Implements API.ApplicationInfo.IApplicationEventEmailAddress.Products
			Get
				' The schema ties this child list one-to-many through
				' ApplicationEventEmailAddressId, and it is read-only, so callers work on the
				' returned collection rather than replace it.
				Return CType(Getter("Products"), API.ApplicationInfo.IApplicationEventProducts)
			End Get
		End Property

		#End Region ' Properties - List

		#Region " GetPropertyDescriptors Methods "

		' This class is designed to pass back the PropertyDescriptorCollection for the UI.
		' This allows a Presenter to retrieve the PropertyDescriptorCollection of the UitComponents for the Grid.
		' This is needed since the View can not provide this information.
		' This method is used by the Presenter to Retrieve the PropertyDescriptors for the UitComponents
		' which define the Columns for the Grid View.

		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

			' Dim asItemsInOrder(12) creates 13 slots, indexes 0 to 12. The list leaves out
			' Products and the two String code companions, so those go to the end of the sort if
			' they are bindable.
			Dim asItemsInOrder(12) As String
			asItemsInOrder(0) = "ApplicationEventEmailAddressId"
			asItemsInOrder(1) = "OrganizationId"
			asItemsInOrder(2) = "OrganizationUnitId"
			asItemsInOrder(3) = "Subsystem"
			asItemsInOrder(4) = "EventCode"
			asItemsInOrder(5) = "RecipientTypeCode"
			asItemsInOrder(6) = "EmailAddress"
			asItemsInOrder(7) = "InternalFlag"
			asItemsInOrder(8) = "AddedBy"
			asItemsInOrder(9) = "AddedOn"
			asItemsInOrder(10) = "ChangedBy"
			asItemsInOrder(11) = "ChangedOn"
			asItemsInOrder(12) = "ConcurrencyId"

			' Only descriptors marked BindableAttribute(True) are fetched, so filtering happens
			' before the sort.
			Dim aoAttributes(0) As Attribute
			aoAttributes(0) = New System.ComponentModel.BindableAttribute(True)

			' Descriptors come from the concrete class that App.GetAPITypeForInterface returns for
			' the item interface, not necessarily from this class.
			Dim oPDC As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationEventEmailAddress)), aoAttributes)
			' Sort with a name array returns a collection with those names first, in array order,
			' and the remaining descriptors after them in the default order. For example,
			' EventCode comes fifth, right after Subsystem.
			Return oPDC.Sort(asItemsInOrder)

		End Function

		#End Region ' GetPropertyDescriptors Methods

	End Class

End Namespace
