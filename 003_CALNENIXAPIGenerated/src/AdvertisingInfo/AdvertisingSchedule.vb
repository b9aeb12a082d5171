Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Exceptions

Namespace AdvertisingInfo
	<Serializable>
	<Description("Advertising Schedule")>
	Public class AdvertisingSchedule
		Inherits BusinessObject
		Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' No DataRow is passed, so the item starts without row data.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema as ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info as System.Runtime.Serialization.SerializationInfo, ByVal context as System.Runtime.Serialization.StreamingContext)
			' Deserialization will call the appropriate members to fill the object
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(AdvertisingSchedules)   ' reference to the container (collection) for this item
			End Get
		End Property

		#Region "BusinessObject Property Definitions"

		''' <summary>
		''' This value property displays the organization ID.
		''' </summary>
		Public Overridable Property OrganizationId() As String
			Get
				Return Me.Getter(Of String)("OrganizationId")
			End Get
			Set(Value As String)
				Me.Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the organization unit ID.
		''' </summary>
		Public Overridable Property OrganizationUnitId() As String
			Get
				Return Me.Getter(Of String)("OrganizationUnitId")
			End Get
			Set(Value As String)
				Me.Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the Advertising schedule ID.
		''' </summary>
		Public Overridable Property AdvertisingScheduleId() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule.AdvertisingScheduleId
			Get
				Return Me.Getter(Of String)("AdvertisingScheduleId")
			End Get
			Set(Value As String)
				Me.Setter("AdvertisingScheduleId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays whether or not the advertising schedule is active.
		''' </summary>
		Public Overridable Property ActiveFlag() As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule.ActiveFlag
			Get
				Return Me.Getter(Of Boolean)("ActiveFlag")
			End Get
			Set(Value As Boolean)
				Me.Setter("ActiveFlag", Value)
			End Set
		End Property

		''' <summary>
		''' This code property displays the Schedule type code.
		''' </summary>
		Public Overridable Property ScheduleTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule.ScheduleTypeCode
			Get
				Return CType(Me.Getter("ScheduleTypeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(Value As CALNENIX.API.Core.ICode)
				Me.Setter("ScheduleTypeCode", Value)
			End Set
		End Property

		Public Property ScheduleTypeCodeString() As String
			Get
				' Reads the same ScheduleTypeCode field as the code property above, returned as a
				' String.
				Return Me.Getter(Of String)("ScheduleTypeCode", True)
			End Get
			Set(Value As String)
				' The string is resolved through the List of the current ScheduleTypeCode, so a
				' schedule type code object must already be present. If ScheduleTypeCode is
				' Nothing, this throws NullReferenceException. The result is stored through the
				' ScheduleTypeCode setter, the same path as a direct assignment.
				Me.ScheduleTypeCode = Me.ScheduleTypeCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' This value property displays the advertising schedule description.
		''' </summary>
		Public Overridable Property Description() As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule.Description
			Get
				Return Me.Getter(Of String)("Description")
			End Get
			Set(Value As String)
				Me.Setter("Description", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays information about the user who created the advertising schedule.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String
			Get
				' The audit fields and ConcurrencyId have no setter on this class, so callers
				' cannot assign them through it.
				Return Me.Getter(Of String)("AddedBy")
			End Get
		End Property

		''' <summary>
		''' This value property displays the date on which the advertising schedule was created.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As DateTime
			Get
				Return Me.Getter(Of DateTime)("AddedOn")
			End Get
		End Property

		''' <summary>
		''' This value property displays information about the user who made the last modification to the advertising schedule.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy() As String
			Get
				Return Me.Getter(Of String)("ChangedBy")
			End Get
		End Property

		''' <summary>
		''' This value property displays the date on which the last modification to the advertising schedule was made.
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn() As DateTime
			Get
				Return Me.Getter(Of DateTime)("ChangedOn")
			End Get
		End Property

		''' <summary>
		''' This value property is used to determine whether the data has been modified by another user since it was last fetched on the client.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long
			Get
				Return Me.Getter(Of Long)("ConcurrencyId")
			End Get
		End Property

		''' <summary>
		''' This collection displays information about the one or more advertising schedule detail year object.
		''' </summary>
		Public Overridable ReadOnly Property DetailYears() As CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears Implements CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule.DetailYears
			Get
				Return CType(Me.Getter("DetailYears"), CALNENIX.API.AdvertisingInfo.IAdvertisingScheduleDetailYears)
			End Get
		End Property

		#End Region
		
		' return the property descriptors for this object
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' MemberNames(10) declares eleven slots, indices 0 to 10, one for each property below.
			' DetailYears is not in this list. Adding a property here means raising this bound and
			' adding its name.
			Dim MemberNames(10) as String
			Dim Attributes(0) As Attribute

			MemberNames(0) = "OrganizationId"
			MemberNames(1) = "OrganizationUnitId"
			MemberNames(2) = "AdvertisingScheduleId"
			MemberNames(3) = "ActiveFlag"
			MemberNames(4) = "ScheduleTypeCode"
			MemberNames(5) = "Description"
			MemberNames(6) = "AddedBy"
			MemberNames(7) = "AddedOn"
			MemberNames(8) = "ChangedBy"
			MemberNames(9) = "ChangedOn"
			MemberNames(10) = "ConcurrencyId"

			Attributes(0) = New BindableAttribute(True)
			' The API type is resolved from the interface rather than taken as this class. Only
			' properties marked Bindable(True) are requested, and they are ordered by the names
			' above.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingSchedule)), Attributes).Sort(MemberNames)
		End Function

	End Class
End Namespace
