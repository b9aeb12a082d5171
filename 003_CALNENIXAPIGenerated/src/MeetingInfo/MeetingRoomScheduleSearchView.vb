Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MeetingInfo

	<Serializable, System.ComponentModel.Description("Meeting Room Schedule Search View")>
	Public Class MeetingRoomScheduleSearchView
		Inherits BusinessObject
		Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView


		''' <summary>Creates a new object</summary> 
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>Creates a new object</summary> 
		Public Sub New(Container As IBusinessObjectCollection)
			' No row is passed, so the object starts with no backing data until the container
			' supplies it.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>Creates a new object</summary> 
		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>Creates a new object when schema is present</summary> 
		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This is the deserialization constructor, used because the class is marked Serializable.
		''' Its signature must stay as it is for the object to be read back from a stream.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>Returns the type of container that owns this object</summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' The owning list must be MeetingRoomScheduleSearchViewList. A container of
				' another type does not match what this object reports.
				Return GetType(MeetingRoomScheduleSearchViewList)
			End Get
		End Property

		''' <summary>Returns the value of the MeetingRoomScheduleMasterId property</summary>
		Public Overridable ReadOnly Property MeetingRoomScheduleMasterId As Long Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.MeetingRoomScheduleMasterId 
			Get
				' In VB, CType(Nothing, Long) gives 0. If Getter returns Nothing, this property
				' reads 0 instead of throwing.
				Return CType(Getter("MeetingRoomScheduleMasterId"),Long)
			End Get
		End Property

		''' <summary>Returns the value of the ShipMasterCustomerId property</summary>
		Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.ShipMasterCustomerId 
			Get
				Return CType(Getter("ShipMasterCustomerId"),String)
			End Get
		End Property

		''' <summary>Returns the value of the ShipSubCustomerId property</summary>
		Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.ShipSubCustomerId 
			Get
				Return CType(Getter("ShipSubCustomerId"),Integer)
			End Get
		End Property

		''' <summary>Returns the value of the CustomerName property</summary>
		Public Overridable ReadOnly Property CustomerName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.CustomerName 
			Get
				Return CType(Getter("CustomerName"),String)
			End Get
		End Property

		''' <summary>Returns the value of the CustomerLastFirstName property</summary>
		Public Overridable ReadOnly Property CustomerLastFirstName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.CustomerLastFirstName 
			Get
				Return CType(Getter("CustomerLastFirstName"),String)
			End Get
		End Property

		''' <summary>Returns the value of the PrimaryContact property</summary>
		Public Overridable ReadOnly Property PrimaryContact As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.PrimaryContact 
			Get
				Return CType(Getter("PrimaryContact"),String)
			End Get
		End Property

		''' <summary>Returns the value of the StartDatetime property</summary>
		Public Overridable ReadOnly Property StartDatetime As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.StartDatetime 
			Get
				' If Getter returns Nothing, CType gives DateTime.MinValue, so an empty start time
				' is not told apart from a real one.
				Return CType(Getter("StartDatetime"),DateTime)
			End Get
		End Property

		''' <summary>Returns the value of the ReservationStartDate property</summary>
		Public Overridable ReadOnly Property ReservationStartDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.ReservationStartDate 
			Get
				Return CType(Getter("ReservationStartDate"),DateTime)
			End Get
		End Property

		''' <summary>Returns the value of the EndDatetime property</summary>
		Public Overridable ReadOnly Property EndDatetime As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.EndDatetime 
			Get
				Return CType(Getter("EndDatetime"),DateTime)
			End Get
		End Property

		''' <summary>Returns the value of the ReservationEndDate property</summary>
		Public Overridable ReadOnly Property ReservationEndDate As DateTime Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.ReservationEndDate 
			Get
				Return CType(Getter("ReservationEndDate"),DateTime)
			End Get
		End Property

		''' <summary>Returns the value of the FacilityMasterCustomer property</summary>
		Public Overridable ReadOnly Property FacilityMasterCustomer As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilityMasterCustomer 
			Get
				Return CType(Getter("FacilityMasterCustomer"),String)
			End Get
		End Property

		''' <summary>Returns the value of the FacilitySubCustomer property</summary>
		Public Overridable ReadOnly Property FacilitySubCustomer As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilitySubCustomer 
			Get
				Return CType(Getter("FacilitySubCustomer"),Integer)
			End Get
		End Property

		''' <summary>Returns the value of the FacilityName property</summary>
		Public Overridable ReadOnly Property FacilityName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilityName 
			Get
				Return CType(Getter("FacilityName"),String)
			End Get
		End Property

		''' <summary>Returns the value of the FacilityLastFirstName property</summary>
		Public Overridable ReadOnly Property FacilityLastFirstName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilityLastFirstName 
			Get
				Return CType(Getter("FacilityLastFirstName"),String)
			End Get
		End Property

		''' <summary>Returns the value of the FacilityRoomId property as code</summary>
		Public Overridable ReadOnly Property FacilityRoomId As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilityRoomId 
			Get
				Return CType(Getter("FacilityRoomId"),ICode)
			End Get
		End Property

		''' <summary>Returns the display value of the FacilityRoomId ICode property</summary>
		Public ReadOnly Property FacilityRoomIdString As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.FacilityRoomIdString
			Get
				' This reads the same field as FacilityRoomId but asks Getter for its display
				' text. It is not Overridable, so overriding FacilityRoomId leaves this value
				' unchanged.
				Return CType(Getter("FacilityRoomId", True), String)
			End Get
		End Property

		''' <summary>Returns the value of the RoomName property</summary>
		Public Overridable ReadOnly Property RoomName As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.RoomName 
			Get
				Return CType(Getter("RoomName"),String)
			End Get
		End Property

		''' <summary>Returns the value of the RoomReservationStatusCode property as code</summary>
		Public Overridable ReadOnly Property RoomReservationStatusCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.RoomReservationStatusCode 
			Get
				Return CType(Getter("RoomReservationStatusCode"),ICode)
			End Get
		End Property

		''' <summary>Returns the display value of the RoomReservationStatusCode ICode property</summary>
		Public ReadOnly Property RoomReservationStatusCodeString As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.RoomReservationStatusCodeString
			Get
				' This is the text form of RoomReservationStatusCode. Keep the field name in step
				' with that property.
				Return CType(Getter("RoomReservationStatusCode", True), String)
			End Get
		End Property

		''' <summary>Returns the value of the OrderNumber property</summary>
		Public Overridable ReadOnly Property OrderNumber As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.OrderNumber 
			Get
				Return CType(Getter("OrderNumber"),String)
			End Get
		End Property

		''' <summary>Returns the value of the OrderLineNumber property</summary>
		Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.OrderLineNumber 
			Get
				' OrderLineNumber is Decimal rather than Integer, so a line number can carry a
				' fractional part.
				Return CType(Getter("OrderLineNumber"),Decimal)
			End Get
		End Property

		''' <summary>Returns the value of the LineStatusCode property as code</summary>
		Public Overridable ReadOnly Property LineStatusCode As ICode Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.LineStatusCode 
			Get
				Return CType(Getter("LineStatusCode"),ICode)
			End Get
		End Property

		''' <summary>Returns the display value of the LineStatusCode ICode property</summary>
		Public ReadOnly Property LineStatusCodeString As String Implements CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView.LineStatusCodeString
			Get
				' This is the text form of LineStatusCode. Keep the field name in step with that
				' property.
				Return CType(Getter("LineStatusCode", True), String)
			End Get
		End Property

		''' <summary>Returns a list of property descriptors</summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' VB array bounds are upper indexes, so ordinal(19) holds 20 names. Adding a property
			' to the view means raising this bound and adding its name below. Otherwise the new
			' field is left out of the fixed order or the last assignment goes out of range.
			Dim ordinal(19) As String
			Dim attributes(0) As Attribute
			' Each name must match a property name exactly, or that property loses its place in
			' the order.
			ordinal(0) = "MeetingRoomScheduleMasterId"
			ordinal(1) = "ShipMasterCustomerId"
			ordinal(2) = "ShipSubCustomerId"
			ordinal(3) = "CustomerName"
			ordinal(4) = "CustomerLastFirstName"
			ordinal(5) = "PrimaryContact"
			ordinal(6) = "StartDatetime"
			ordinal(7) = "ReservationStartDate"
			ordinal(8) = "EndDatetime"
			ordinal(9) = "ReservationEndDate"
			ordinal(10) = "FacilityMasterCustomer"
			ordinal(11) = "FacilitySubCustomer"
			ordinal(12) = "FacilityName"
			ordinal(13) = "FacilityLastFirstName"
			ordinal(14) = "FacilityRoomId"
			ordinal(15) = "RoomName"
			ordinal(16) = "RoomReservationStatusCode"
			ordinal(17) = "OrderNumber"
			ordinal(18) = "OrderLineNumber"
			ordinal(19) = "LineStatusCode"
			' Only properties that carry this attribute with True are returned for screens to bind
			' to.
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' Sort(ordinal) puts the named properties first, in array order, and any others after
			' them alphabetically. The properties come from the API type mapped to the interface,
			' filtered to those marked Bindable(True), so a renamed property must be renamed here
			' too.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView)), attributes).Sort(ordinal)
		End Function

	End Class
End Namespace
