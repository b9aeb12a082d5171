' Wraps one employee-roster row for a customer segment as a read-only business object whose 22
' bindable, typed properties each read a named column through the inherited Getter. Each
' constructor forwards unchanged to BusinessObject, so the object can be built empty, inside a
' collection, from a collection plus a DataRow, from a schema, or during deserialization.
' ContainerType ties each instance to WebCustomerSegmentEmployeeRosterViewList. The shared
' PropertyDescriptors function gives binding code the properties of the API type for the
' interface, filtered to Bindable(True) and put in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization

Namespace WebInfo
	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, which hands the
	''' stored state to the base class when an instance is rebuilt.
	''' </summary>
	<Serializable(),ComponentModel.Description("Web Customer Segment Employee Roster View")>
	Public Class WebCustomerSegmentEmployeeRosterView
		Inherits BusinessObject
		Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView

		Public Sub New()
			MyBase.New
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub
		''' <summary>
		''' Use this overload when the values already sit in a DataRow; the row and its owning
		''' collection both go to the base class, which the property getters then read from.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			MyBase.new(Schema)
		End Sub
		''' <summary>
		''' Deserialization calls this signature, so keep it public and unchanged.
		''' </summary>
		Public Sub New(info as System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Reports the list type that holds this object, so the base class or its callers can tell
		''' which collection type goes with this row.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(WebCustomerSegmentEmployeeRosterViewList)
			End Get
		End Property

		''' <summary>
		''' Each getter passes a literal column name that matches its property name, so renaming a
		''' property does not rename the key, and the two must be kept in step by hand.
		''' </summary>
		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property EmployerMasterCustomerId As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.EmployerMasterCustomerId
			Get
				Return Me.Getter (Of String)("EmployerMasterCustomerId")
			End Get
		End Property

		''' <summary>
		''' Customer ids come in pairs: a String master id and an Integer sub id, here for the
		''' employer and below for the employee.
		''' </summary>
		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property EmployerSubCustomerId As Integer Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.EmployerSubCustomerId
			Get
				Return Me.Getter (Of Integer)("EmployerSubCustomerId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property MasterCustomerId As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.MasterCustomerId
			Get
				Return Me.Getter (Of String)("MasterCustomerId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property SubCustomerId As Integer Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.SubCustomerId
			Get
				Return Me.Getter (Of Integer)("SubCustomerId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property LastName As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.LastName
			Get
				Return Me.Getter (Of String)("LastName")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property FirstName As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.FirstName
			Get
				Return Me.Getter (Of String)("FirstName")
			End Get
		End Property

		''' <summary>
		''' Name is read from its own column, separate from FirstName and LastName, and is not built
		''' from them here.
		''' </summary>
		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property Name As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.Name
			Get
				Return Me.Getter (Of String)("Name")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property PrimaryEmailAddress As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.PrimaryEmailAddress
			Get
				Return Me.Getter (Of String)("PrimaryEmailAddress")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property PrimaryPhone As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.PrimaryPhone
			Get
				Return Me.Getter (Of String)("PrimaryPhone")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property PrimaryJobTitle As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.PrimaryJobTitle
			Get
				Return Me.Getter (Of String)("PrimaryJobTitle")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property City As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.City
			Get
				Return Me.Getter (Of String)("City")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property State As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.State
			Get
				Return Me.Getter (Of String)("State")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property PostalCode As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.PostalCode
			Get
				Return Me.Getter (Of String)("PostalCode")
			End Get
		End Property

		''' <summary>
		''' FormattedAddress is read as a single stored column and is not assembled from City, State
		''' and PostalCode.
		''' </summary>
		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property FormattedAddress As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.FormattedAddress
			Get
				Return Me.Getter (Of String)("FormattedAddress")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property Status As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.Status
			Get
				Return Me.Getter (Of String)("Status")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property RelationshipCode As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.RelationshipCode
			Get
				Return Me.Getter (Of String)("RelationshipCode")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property CountryCode As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.CountryCode
			Get
				Return Me.Getter (Of String)("CountryCode")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property CountryDescription As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.CountryDescription
			Get
				Return Me.Getter (Of String)("CountryDescription")
			End Get
		End Property

		''' <summary>
		''' CustomerSegmentID is the only Long column, and its key uses "ID" in capitals, so a
		''' lookup must match that case exactly.
		''' </summary>
		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property CustomerSegmentID As Long Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.CustomerSegmentID
			Get
				Return Me.Getter (Of Long)("CustomerSegmentID")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.OrganizationId
			Get
				Return Me.Getter (Of String)("OrganizationId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.OrganizationUnitId
			Get
				Return Me.Getter (Of String)("OrganizationUnitId")
			End Get
		End Property

		<System.ComponentModel.Bindable(True)> Public Overridable ReadOnly Property SegmentLinkId1 As String Implements CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView.SegmentLinkId1
			Get
				Return Me.Getter (Of String)("SegmentLinkId1")
			End Get
		End Property

		''' <summary>
		''' Shared, so binding code can get the column layout without creating an instance.
		''' </summary>
		Public Shared Function PropertyDescriptors As ComponentModel.PropertyDescriptorCollection
			' A one-element filter, so only properties marked Bindable(True) are returned.
			Dim att(0) as Attribute
			att(0) = New System.ComponentModel.BindableAttribute(True)
			' An upper bound of 21 makes 22 slots, one per bindable property above; adding a
			' property means raising this bound and adding its name.
			Dim items(21) As String
			items(0) = "EmployerMasterCustomerId"
			items(1) = "EmployerSubCustomerId"
			items(2) = "MasterCustomerId"
			items(3) = "SubCustomerId"
			items(4) = "LastName"
			items(5) = "FirstName"
			items(6) = "Name"
			items(7) = "PrimaryEmailAddress"
			items(8) = "PrimaryPhone"
			items(9) = "PrimaryJobTitle"
			items(10) = "City"
			items(11) = "State"
			items(12) = "PostalCode"
			items(13) = "FormattedAddress"
			items(14) = "Status"
			items(15) = "RelationshipCode"
			items(16) = "CountryCode"
			items(17) = "CountryDescription"
			items(18) = "CustomerSegmentID"
			items(19) = "OrganizationId"
			items(20) = "OrganizationUnitId"
			items(21) = "SegmentLinkId1"
			' Looks up the concrete API type for the interface, gets its bindable properties from
			' the cache, then PropertyDescriptorCollection.Sort puts the listed names first in
			' array order, for example EmployerMasterCustomerId at 0 and SegmentLinkId1 at 21,
			' with any unlisted properties after them in alphabetical order.
			Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerSegmentEmployeeRosterView)), att).Sort(items)
		End Function

	End Class
End Namespace
