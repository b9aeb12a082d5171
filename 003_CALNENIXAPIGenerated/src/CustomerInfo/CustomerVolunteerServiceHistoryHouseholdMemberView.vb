' Exposes one read-only row of a household-member volunteer service history view as a bindable
' business object, and it reads every value through the base class Getter by property name.
' ContainerType links each item to its list class. The constructors pass container, row, schema or
' serialization data straight to BusinessObject. Each coded field appears twice: once as an ICode
' property from the interface, and once as a plain String companion that calls Getter with an
' extra True argument. The shared PropertyDescriptors function gives binding clients the bindable
' properties in a fixed column order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
	''' <summary>
	''' The class is marked Serializable and pairs with the SerializationInfo constructor below, so
	''' instances can be serialized and rebuilt through BusinessObject.
	''' </summary>
	<Serializable> _
	<Description("Customer Volunteer Service History Household Member View")> _
	Public Class CustomerVolunteerServiceHistoryHouseholdMemberView
		Inherits BusinessObject
		Implements ICustomerVolunteerServiceHistoryHouseholdMemberView

#Region " Constructors "

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Builds an item that belongs to a list but has no backing row yet. Passing Nothing for
		''' the row makes this overload the same as the two-argument one with an empty row.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Wraps an existing DataRow as this item inside its owning collection. This class declares
		''' no fields of its own, so all state is held by the base object.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Builds the item from a schema alone, with no container or row.
		''' </summary>
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.new(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor. All restoring is left to BusinessObject, since this class
		''' adds nothing to serialize.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Properties & Methods "

		''' <summary>
		''' Tells the framework which collection class holds these items. If the list class is
		''' renamed, this GetType must change with it.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(CustomerVolunteerServiceHistoryHouseholdMemberViewList)
			End Get
		End Property

		<Description("This value property displays the customer household member ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.CustomerHouseholdMemberId
			Get
				' Getter looks the value up by the exact property name string, so a misspelt name
				' is not caught at compile time. Whatever Getter returns must convert to Long for
				' this return to work.
				Return Getter("CustomerHouseholdMemberId")
			End Get
		End Property

		<Description("This value property displays the Customer Household Id.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.CustomerHouseholdId
			Get
				Return Getter("CustomerHouseholdId")
			End Get
		End Property

		<Description("This value property displays the last and first names of the customer.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property LastFirstName() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.LastFirstName
			Get
				Return Getter("LastFirstName")
			End Get
		End Property

		<Description("This value property displays the customer volunteer service history ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property CustomerVolunteerServiceHistoryId() As Long Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.CustomerVolunteerServiceHistoryId
			Get
				Return Getter("CustomerVolunteerServiceHistoryId")
			End Get
		End Property

		<Description("This value property displays the organization ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property OrganizationId() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.OrganizationId
			Get
				Return Getter("OrganizationId")
			End Get
		End Property

		<Description("This value property displays the organization unit ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
		End Property

		<Description("This value property displays the master customer ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property MasterCustomerId() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.MasterCustomerId
			Get
				Return Getter("MasterCustomerId")
			End Get
		End Property

		<Description("This value property displays the sub customer ID.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property SubCustomerId() As Integer Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.SubCustomerId
			Get
				Return Getter("SubCustomerId")
			End Get
		End Property

		<Description("This code property displays the volunteer type code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property VolunteerTypeCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.VolunteerTypeCode
			Get
				' Returns the field as an ICode. VolunteerTypeCodeString below reads the same
				' field name as a String.
				Return Getter("VolunteerTypeCode")
			End Get
		End Property
		''' <summary>
		''' This property is neither part of the interface nor Overridable, so only callers holding
		''' this class see it. It reads the same VolunteerTypeCode field, and passing True to Getter
		''' is its one difference from the ICode property above. The other CodeString properties
		''' follow the same pattern.
		''' </summary>
		<Description("This property displays the String value of the volunteer type code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property VolunteerTypeCodeString() As String
			Get
				Return Getter("VolunteerTypeCode", True)
			End Get
		End Property

		<Description("This code property displays the volunteer class code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property VolunteerClassCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.VolunteerClassCode
			Get
				Return Getter("VolunteerClassCode")
			End Get
		End Property
		<Description("This property displays the String value of the volunteer class code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property VolunteerClassCodeString() As String
			Get
				Return Getter("VolunteerClassCode", True)
			End Get
		End Property

		''' <summary>
		''' DateTime is a value type. If Getter hands back Nothing, the caller receives the default
		''' DateTime rather than a null.
		''' </summary>
		<Description("This value property displays the service start date.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property ServiceStartDate() As DateTime Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.ServiceStartDate
			Get
				Return Getter("ServiceStartDate")
			End Get
		End Property

		<Description("This value property displays the service end date.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property ServiceEndDate() As DateTime Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.ServiceEndDate
			Get
				Return Getter("ServiceEndDate")
			End Get
		End Property

		<Description("This code property displays the security level code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property SecurityLevelCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.SecurityLevelCode
			Get
				Return Getter("SecurityLevelCode")
			End Get
		End Property
		<Description("This property displays the String value of the security level code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property SecurityLevelCodeString() As String
			Get
				Return Getter("SecurityLevelCode", True)
			End Get
		End Property

		<Description("This code property displays the volunteer level code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property VolunteerLevelCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.VolunteerLevelCode
			Get
				Return Getter("VolunteerLevelCode")
			End Get
		End Property
		<Description("This property displays the String value of the volunteer level code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property VolunteerLevelCodeString() As String
			Get
				Return Getter("VolunteerLevelCode", True)
			End Get
		End Property

		<Description("This code property displays the termination reason code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property TerminationReasonCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.TerminationReasonCode
			Get
				Return Getter("TerminationReasonCode")
			End Get
		End Property
		<Description("This property displays the String value of the termination reason code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property TerminationReasonCodeString() As String
			Get
				Return Getter("TerminationReasonCode", True)
			End Get
		End Property

		<Description("This code property displays the volunteer service source code.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property VolunteerServiceSourceCode() As ICode Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.VolunteerServiceSourceCode
			Get
				Return Getter("VolunteerServiceSourceCode")
			End Get
		End Property
		<Description("This property displays the String value of the volunteer service source code.")> _
		<BindableAttribute(True)> _
		Public ReadOnly Property VolunteerServiceSourceCodeString() As String
			Get
				Return Getter("VolunteerServiceSourceCode", True)
			End Get
		End Property

		<Description("This value property displays any comments.")> _
		<BindableAttribute(True)> _
		Public Overridable ReadOnly Property Comments() As String Implements ICustomerVolunteerServiceHistoryHouseholdMemberView.Comments
			Get
				Return Getter("Comments")
			End Get
		End Property

		''' <summary>
		''' Builds the descriptor list used to bind this view. It collects the properties marked
		''' Bindable(True) and then orders them by the names array.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
			Dim coll As ComponentModel.PropertyDescriptorCollection
			' This array sets the column order for binding and holds 17 names. Any other bindable
			' property that is found, such as the CodeString companions when the resolved type is
			' this class, comes after these names in alphabetical order. That is how
			' PropertyDescriptorCollection.Sort places names it is not given.
			Dim names() As String = {"CustomerHouseholdMemberId", "CustomerHouseholdId", "LastFirstName", "CustomerVolunteerServiceHistoryId", "OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "VolunteerTypeCode", "VolunteerClassCode", "ServiceStartDate", "ServiceEndDate", "SecurityLevelCode", "VolunteerLevelCode", "TerminationReasonCode", "VolunteerServiceSourceCode", "Comments"}
			' Properties are read from the type App resolves for the interface, not from
			' GetType(Me). The Bindable(True) attribute array is the filter for which properties
			' qualify.
			coll = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerVolunteerServiceHistoryHouseholdMemberView)), New Attribute() {New BindableAttribute(True)})

			' Sort returns a new ordered collection and leaves coll itself unchanged.
			Return coll.Sort(names)
		End Function
#End Region

	End Class
End Namespace
