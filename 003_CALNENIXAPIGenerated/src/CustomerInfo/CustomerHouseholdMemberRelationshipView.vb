' Exposes one row of customer household member relationship data as a read-only business object
' whose properties each read a named field through the inherited Getter. Constructors hand a
' container, a DataRow, a schema or serialization data to BusinessObject. ContainerType ties the
' object to CustomerHouseholdMemberRelationshipViewList. The shared PropertyDescriptors lists the
' bindable properties of the API type behind the interface in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo


Namespace CustomerInfo
#Region "CustomerHouseholdMemberRelationshipView"
	''' <summary>
	''' No property here has a setter, so code that needs to change these values cannot do so
	''' through this class.
	''' </summary>
	<Serializable(), Description("Customer Household Member Relationship View")> Public Class CustomerHouseholdMemberRelationshipView
		Inherits BusinessObject
		Implements ICustomerHouseholdMemberRelationshipView
#Region "	Public Constructors	"
		Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Passes Nothing for the row, so this is the DataRow overload with no row attached.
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
		''' This SerializationInfo/StreamingContext signature is the one .NET calls to rebuild an
		''' ISerializable object, so removing it would break deserialization if the base class
		''' serializes itself that way.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region
#Region "Container Type"
		''' <summary>
		''' Reports the list class that holds objects of this type, so it must name
		''' CustomerHouseholdMemberRelationshipViewList correctly if that class is renamed.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type Implements IBusinessObject.ContainerType
			Get
				Return GetType(CustomerHouseholdMemberRelationshipViewList)
			End Get
		End Property
#End Region
#Region "Primary Properties"
		''' <summary>
		''' Each getter passes a field key spelled the same as its property, and the key string, not
		''' the property name, decides which field is read. The same spellings appear in the props
		''' array of PropertyDescriptors.
		''' </summary>
		Public Overridable ReadOnly Property CustomerHouseholdId As String Implements ICustomerHouseholdMemberRelationshipView.CustomerHouseholdId
			Get
				Return Getter(Of String)("CustomerHouseholdId")
			End Get
		End Property
		Public Overridable ReadOnly Property CustomerHouseholdMemberId As String Implements ICustomerHouseholdMemberRelationshipView.CustomerHouseholdMemberId
			Get
				Return Getter(Of String)("CustomerHouseholdMemberId")
			End Get
		End Property
		Public Overridable ReadOnly Property MasterCustomerId As String Implements ICustomerHouseholdMemberRelationshipView.MasterCustomerId
			Get
				Return Getter(Of String)("MasterCustomerId")
			End Get
		End Property
		Public Overridable ReadOnly Property SubCustomerId As String Implements ICustomerHouseholdMemberRelationshipView.SubCustomerId
			Get
				Return Getter(Of String)("SubCustomerId")
			End Get
		End Property
		Public Overridable ReadOnly Property LastFirstName As String Implements ICustomerHouseholdMemberRelationshipView.LastFirstName
			Get
				Return Getter(Of String)("LastFirstName")
			End Get
		End Property
		Public Overridable ReadOnly Property CustomerRelationshipId As String Implements ICustomerHouseholdMemberRelationshipView.CustomerRelationshipId
			Get
				Return Getter(Of String)("CustomerRelationshipId")
			End Get
		End Property
		Public Overridable ReadOnly Property RelationshipTypeDescription As String Implements ICustomerHouseholdMemberRelationshipView.RelationshipTypeDescription
			Get
				Return Getter(Of String)("RelationshipTypeDescription")
			End Get
		End Property
		Public Overridable ReadOnly Property RelationshipCodeDescription As String Implements ICustomerHouseholdMemberRelationshipView.RelationshipCodeDescription
			Get
				Return Getter(Of String)("RelationshipCodeDescription")
			End Get
		End Property
		Public Overridable ReadOnly Property ReciprocalCodeDescription As String Implements ICustomerHouseholdMemberRelationshipView.ReciprocalCodeDescription
			Get
				Return Getter(Of String)("ReciprocalCodeDescription")
			End Get
		End Property
		Public Overridable ReadOnly Property RelatedName As String Implements ICustomerHouseholdMemberRelationshipView.RelatedName
			Get
				Return Getter(Of String)("RelatedName")
			End Get
		End Property
		''' <summary>
		''' BeginDate and EndDate are typed Date, a value type, so they cannot return Nothing as a
		''' reference, and Getter decides what an absent value becomes.
		''' </summary>
		Public Overridable ReadOnly Property BeginDate As Date Implements ICustomerHouseholdMemberRelationshipView.BeginDate
			Get
				Return Getter(Of Date)("BeginDate")
			End Get
		End Property
		Public Overridable ReadOnly Property EndDate As Date Implements ICustomerHouseholdMemberRelationshipView.EndDate
			Get
				Return Getter(Of Date)("EndDate")
			End Get
		End Property
		Public Overridable ReadOnly Property ActiveFlag As Boolean Implements ICustomerHouseholdMemberRelationshipView.ActiveFlag
			Get
				Return Getter(Of Boolean)("ActiveFlag")
			End Get
		End Property
		Public Overridable ReadOnly Property RelationshipCode As String Implements ICustomerHouseholdMemberRelationshipView.RelationshipCode
			Get
				Return Getter(Of String)("RelationshipCode")
			End Get
		End Property
		Public Overridable ReadOnly Property ReciprocalCode As String Implements ICustomerHouseholdMemberRelationshipView.ReciprocalCode
			Get
				Return Getter(Of String)("ReciprocalCode")
			End Get
		End Property
		''' <summary>
		''' Reads the RelationshipType field as an ICode object, while RelationshipTypeString below
		''' reads the same key as a String by passing an extra True argument.
		''' </summary>
		Public Overridable ReadOnly Property RelationshipType As ICode Implements ICustomerHouseholdMemberRelationshipView.RelationshipType
			Get
				Return Getter(Of ICode)("RelationshipType")
			End Get
		End Property
		''' <summary>
		''' Not declared on ICustomerHouseholdMemberRelationshipView and absent from the props order
		''' list, so callers reach it only through this class.
		''' </summary>
		Public ReadOnly Property RelationshipTypeString As String
			Get
				Return Getter(Of String)("RelationshipType", True)
			End Get
		End Property

#End Region
		''' <summary>
		''' Gets descriptors for the API type that App maps to the interface, keeps those matching
		''' BindableAttribute(True), and orders them with Sort(props).
		''' </summary>
		Public shared Function PropertyDescriptors() As PropertyDescriptorCollection
			dim attrs() as Attribute
			' Sets the order: names listed here come first in this sequence, so RelationshipType
			' lands sixteenth, right after ReciprocalCode.
			Dim props() As String = {"CustomerHouseholdId", "CustomerHouseholdMemberId", "MasterCustomerId", "SubCustomerId", "LastFirstName", "CustomerRelationshipId", "RelationshipTypeDescription", "RelationshipCodeDescription", "ReciprocalCodeDescription", "RelatedName", "BeginDate", "EndDate", "ActiveFlag", "RelationshipCode", "ReciprocalCode", "RelationshipType"}
			' ReDim attrs(0) creates a one-element array, index 0, so the Bindable filter is the
			' only attribute passed.
			ReDim attrs(0)
			attrs(0) = New BindableAttribute(True)
			return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerHouseholdMemberRelationshipView)), attrs).Sort(props)
		End Function
	End Class
#End Region

End Namespace
