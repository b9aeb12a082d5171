Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.CustomerInfo

Namespace AbstractInfo

	''' <summary>
	''' The abstract call submission type staff object.
	''' </summary>
	<Serializable()>
	<Description("Abstract Call Submission Type Staff")> _
	Public Class AbstractCallSubmissionTypeStaff
		Inherits BusinessObject
		Implements IAbstractCallSubmissionTypeStaff

		#Region "Constructors"
		''' <summary>
		''' Constructor for the AbstractCallSubmissionTypeStaff object.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Constructor for the AbstractCallSubmissionTypeStaff object.
		''' </summary>
		''' <param name="Container">The AbstractCallSubmissionTypeStaffs container in which this new AbstractCallSubmissionTypeStaff object will reside.</param>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passing Nothing as the row builds an object inside the container without seeding any
			' column values.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Constructor for the AbstractCallSubmissionTypeStaff object.
		''' </summary>
		''' <param name="Container">The AbstractCallSubmissionTypeStaffs container in which this new AbstractCallSubmissionTypeStaff object will reside.</param>
		''' <param name="Row">A data row containing column values.</param>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Constructor for the AbstractCallSubmissionTypeStaff object.
		''' </summary>
		''' <param name="Schema">A schema to seed this object.</param>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor for the AbstractCallSubmissionTypeStaff object.
		''' </summary>
		''' <param name="info">The SerializationInfo object.</param>
		''' <param name="context">The StreamingContext object.</param>
		''' <remarks>
		''' This constructor is used by the .NET framework to deserialize an object.
		''' </remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Serializable objects are rebuilt through this signature, so removing it or changing
			' it breaks deserialization of the state the base class stored.
			MyBase.New(info, context)
		End Sub

		#End Region

		#Region "Properties"

		''' <summary>
		''' The type of the AbstractCallSubmissionTypeStaffs container that contains AbstractCallSubmissionTypeStaff objects.
		''' </summary>
		''' <value>A System.Type value.</value>
		''' <returns>Returns a System.Type value.</returns>
		''' <remarks>
		''' Used by the API to identify the type of AbstractCallSubmissionTypeStaffs that serve as containers for AbstractCallSubmissionTypeStaff objects.
		''' </remarks>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' This must name the collection class that actually holds these objects, since the
				' API uses it to pair items with their container.
				Return GetType(AbstractCallSubmissionTypeStaffs)
			End Get
		End Property

		''' <summary>
		''' Gets the abstract call submission type staff id of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property AbstractCallSubmissionTypeStaffId() As Long Implements IAbstractCallSubmissionTypeStaff.AbstractCallSubmissionTypeStaffId
			Get
				' If Getter returns Nothing, CLng yields 0, but a DBNull value throws
				' InvalidCastException.
				Return CLng(Getter("AbstractCallSubmissionTypeStaffId"))
			End Get
			Set(Value As Long)
				Setter("AbstractCallSubmissionTypeStaffId", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the organization id of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property OrganizationId() As String Implements IAbstractCallSubmissionTypeStaff.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set(Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the organization unit id of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property OrganizationUnitId() As String Implements IAbstractCallSubmissionTypeStaff.OrganizationUnitId
			Get
				Return CStr(Getter("OrganizationUnitId"))
			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the abstract call code of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property AbstractCallCode() As String Implements IAbstractCallSubmissionTypeStaff.AbstractCallCode
			Get
				Return CStr(Getter("AbstractCallCode"))
			End Get
			Set(Value As String)
				Setter("AbstractCallCode", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the submission type code of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property SubmissionTypeCode() As String Implements IAbstractCallSubmissionTypeStaff.SubmissionTypeCode
			Get
				Return CStr(Getter("SubmissionTypeCode"))
			End Get
			Set(Value As String)
				Setter("SubmissionTypeCode", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the master customer id of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property MasterCustomerId() As String Implements IAbstractCallSubmissionTypeStaff.MasterCustomerId
			Get
				Return CStr(Getter("MasterCustomerId"))
			End Get
			Set(Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the sub customer id of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property SubCustomerId() As Integer Implements IAbstractCallSubmissionTypeStaff.SubCustomerId
			Get
				' CInt narrows, so a stored value outside the Integer range throws
				' OverflowException instead of truncating.
				Return CInt(Getter("SubCustomerId"))
			End Get
			Set(Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the staff role code of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property StaffRoleCode() As ICode Implements IAbstractCallSubmissionTypeStaff.StaffRoleCode
			Get
				' A stored Nothing passes through as Nothing, while a value that does not
				' implement ICode throws InvalidCastException.
				Return CType(Getter("StaffRoleCode"), ICode)
			End Get
			Set(Value As ICode)
				Setter("StaffRoleCode", Value)
			End Set
		End Property
			''' <summary>
			''' Gets the string value of the StaffRoleCode object.
			''' </summary>
			Public Property StaffRoleCodeString() As String
				Get
					Return CStr(Getter("StaffRoleCode", True))
				End Get
				Set(Value As String)
					' This reads the current StaffRoleCode to reach its List, so StaffRoleCode
					' must already hold a code object before this setter is used, or the call
					' throws NullReferenceException.
					StaffRoleCode = StaffRoleCode.List(Value).ToCodeObject
				End Set
			End Property

		''' <summary>
		''' Gets the active flag of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property ActiveFlag() As Boolean Implements IAbstractCallSubmissionTypeStaff.ActiveFlag
			Get
				' CBool turns a Nothing value into False, so an unset flag reads as inactive.
				Return CBool(Getter("ActiveFlag"))
			End Get
			Set(Value As Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the administrator flag of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property AdministratorFlag() As Boolean Implements IAbstractCallSubmissionTypeStaff.AdministratorFlag
			Get
				Return CBool(Getter("AdministratorFlag"))
			End Get
			Set(Value As Boolean)
				Setter("AdministratorFlag", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the email address of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property EmailAddress() As String Implements IAbstractCallSubmissionTypeStaff.EmailAddress
			Get
				Return CStr(Getter("EmailAddress"))
			End Get
			Set(Value As String)
				Setter("EmailAddress", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the comments of this abstract call submission type staff.
		''' </summary>
		Public Overridable Property Comments() As String Implements IAbstractCallSubmissionTypeStaff.Comments
			Get
				Return CStr(Getter("Comments"))
			End Get
			Set(Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		''' <summary>
		''' Gets the added on of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As DateTime Implements IAbstractCallSubmissionTypeStaff.AddedOn
			Get
				' CDate turns Nothing into DateTime.MinValue, so an unset audit date reads as that
				' value rather than failing.
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' Gets the added by of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractCallSubmissionTypeStaff.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		''' <summary>
		''' Gets the changed on of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IAbstractCallSubmissionTypeStaff.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' Gets the changed by of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractCallSubmissionTypeStaff.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>
		''' Gets the concurrency id of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractCallSubmissionTypeStaff.ConcurrencyId
			Get
				' There is no setter, so the concurrency id cannot be changed through this class,
				' and the same holds for the other audit fields.
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

		''' <summary>
		''' Gets the customer info of this abstract call submission type staff.
		''' </summary>
		Public Overridable ReadOnly Property CustomerInfo() As ICustomer Implements IAbstractCallSubmissionTypeStaff.CustomerInfo
			Get
				Return CType(Getter("CustomerInfo"), ICustomer)
			End Get
		End Property
		#End Region

	#Region "Public Shared Methods"
		''' <summary>
		''' Gets the bindable property descriptors of the AbstractCallSubmissionTypeStaff object, sorted by column.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' Columns(16) declares 17 slots, indices 0 to 16, because Visual Basic array bounds
			' are upper bounds, not lengths. Adding a column means raising this bound and
			' assigning the new index.
			Dim Columns(16) As String
			Dim Attributes(0) As Attribute

			Columns(0) = "AbstractCallSubmissionTypeStaffId"
			Columns(1) = "OrganizationId"
			Columns(2) = "OrganizationUnitId"
			Columns(3) = "AbstractCallCode"
			Columns(4) = "SubmissionTypeCode"
			Columns(5) = "MasterCustomerId"
			Columns(6) = "SubCustomerId"
			Columns(7) = "StaffRoleCode"
			Columns(8) = "ActiveFlag"
			Columns(9) = "AdministratorFlag"
			Columns(10) = "EmailAddress"
			Columns(11) = "Comments"
			Columns(12) = "AddedOn"
			Columns(13) = "AddedBy"
			Columns(14) = "ChangedOn"
			Columns(15) = "ChangedBy"
			Columns(16) = "ConcurrencyId"
			' Only properties marked Bindable(True) pass this filter into the returned collection.
			Attributes(0) = New BindableAttribute(True)

			' Descriptors come from the type the API maps the interface to, not from
			' GetType(AbstractCallSubmissionTypeStaff), and are then ordered by the Columns list
			' above.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeStaff)), Attributes).Sort(Columns)

		End Function

	#End Region

	End Class

End Namespace
