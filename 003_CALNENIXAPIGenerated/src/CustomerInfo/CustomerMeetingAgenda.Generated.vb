' Wraps one customer meeting agenda record as a business object whose values live in base-class
' storage and are reached by name through Getter and Setter, not through fields. Each read/write
' property passes a fixed key string. The same keys appear in the order list that
' PropertyDescriptors uses for data-binding metadata, so a renamed key must change in both places.
' A record can be built empty, inside a collection container, over a DataRow, from a schema or
' from serialized state. Five date and time parts come from Friend fields instead of base storage,
' and nothing in this class assigns them.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection

Imports CALNENIX.API.Core

Imports Model = CALNENIX.API.CustomerInfo


Namespace CustomerInfo

	''' <summary>
	''' Serializable, together with the SerializationInfo constructor below, lets instances
	''' round-trip through .NET serialization, and Description gives design-time tools a readable
	''' name. The five Friend fields declared next back the read-only date and time parts. Any code
	''' in this assembly can write them, and if none does they keep DateTime.MinValue, TimeSpan.Zero
	''' and DayOfWeek.Sunday.
	''' </summary>
	<Serializable()> _
	<Description("Customer Meeting Agenda")> _
	Public Class CustomerMeetingAgenda
		Inherits Core.BusinessObject
		Implements Model.ICustomerMeetingAgenda

		' Member variable for property AppointmentStartDate
		Friend _AppointmentStartDate As DateTime
		' Member variable for property AppointmentStartTime
		Friend _AppointmentStartTime As TimeSpan
		' Member variable for property AppointmentEndDate
		Friend _AppointmentEndDate As DateTime
		' Member variable for property AppointmentEndTime
		Friend _AppointmentEndTime As TimeSpan
		' Member variable for property AppointmentStartDayOfTheWeek
		Friend _AppointmentStartDayOfTheWeek As DayOfWeek

    ''' <summary>
    ''' Creates a detached record with no container and no row, so its values come only from later
    ''' Setter calls or from base defaults.
    ''' </summary>
    Public Sub New()
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Joins a collection but passes Nothing as the row, so the base starts without a backing
    ''' DataRow.
    ''' </summary>
    Public Sub New(Container As Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Hands both the owning collection and the source DataRow to the base constructor; it is the
    ''' only constructor here that supplies row data.
    ''' </summary>
    Public Sub New(Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)

    End Sub

		''' <summary>
		''' Builds the record from a schema alone, with no container or row.
		''' </summary>
		Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor with the standard signature; all restoring of state is left to
    ''' the base, as this class adds no serialization logic of its own.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)

    End Sub

		''' <summary>
		''' Reports which collection type holds records of this kind, so it must stay in step with
		''' the CustomerMeetingAgendas type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type Implements Model.ICustomerInfoObject.ContainerType
			Get
				Return GetType(CustomerMeetingAgendas)
			End Get

		End Property

		Public Overridable Property OrganizationId() As String Implements Model.ICustomerMeetingAgenda.OrganizationId
			Get

				' Getter returns Object, and Option Strict On forbids implicit narrowing, hence
				' the explicit CType; every accessor below repeats this pattern.
				Return CType((Me.Getter("OrganizationId")), String)

			End Get
			Set(Value As String)
				' Writes go through Setter under the same key the getter reads, and a mismatch
				' between the two strings would make the value vanish on read-back.
				Setter("OrganizationId", Value)

			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements Model.ICustomerMeetingAgenda.OrganizationUnitId
			Get

				Return CType((Me.Getter("OrganizationUnitId")), String)

			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", Value)

			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements Model.ICustomerMeetingAgenda.MasterCustomerId
			Get

				Return CType((Me.Getter("MasterCustomerId")), String)

			End Get
			Set(Value As String)
				Setter("MasterCustomerId", Value)

			End Set
		End Property

		Public Overridable Property SubCustomerId() As Decimal Implements Model.ICustomerMeetingAgenda.SubCustomerId
			Get

				' If Getter yields Nothing, CType turns it into the type's default, so numeric
				' properties like this one read 0, Boolean ones False and DateTime ones
				' DateTime.MinValue instead of failing.
				Return CType((Me.Getter("SubCustomerId")), Decimal)

			End Get
			Set(Value As Decimal)
				Setter("SubCustomerId", Value)

			End Set
		End Property

		Public Overridable Property AppointmentId() As Decimal Implements Model.ICustomerMeetingAgenda.AppointmentId
			Get

				Return CType((Me.Getter("AppointmentId")), Decimal)

			End Get
			Set(Value As Decimal)
				Setter("AppointmentId", Value)

			End Set
		End Property

		''' <summary>
		''' Holds the code object itself, while AppointmentTypeCodeString below reads and writes the
		''' same AppointmentTypeCode key in text form.
		''' </summary>
		Public Overridable Property AppointmentTypeCode() As Core.ICode Implements Model.ICustomerMeetingAgenda.AppointmentTypeCode
			Get

				Return CType((Me.Getter("AppointmentTypeCode")), Core.ICode)

			End Get
			Set(Value As Core.ICode)
				Setter("AppointmentTypeCode", Value)

			End Set
		End Property

		Public Property AppointmentTypeCodeString() As String Implements Model.ICustomerMeetingAgenda.AppointmentTypeCodeString
			Get

				' The extra True argument asks Getter for the string form of the stored code
				' instead of the code object, which is why the result is cast to String.
				Return CType(Getter("AppointmentTypeCode",True), String)
				 
			End Get
			Set(Value As String)
				' Looks Value up in the list attached to the current code, converts the match to a
				' code object and assigns it through the AppointmentTypeCode property.
				' AppointmentTypeCode must already hold an object, or the .List call dereferences
				' Nothing.
				Me.AppointmentTypeCode = Me.AppointmentTypeCode.List(Value).ToCodeObject()

			End Set
		End Property

		''' <summary>
		''' Stores date and time together as one value; the separate start date, time and weekday
		''' parts further down come from Friend fields instead.
		''' </summary>
		Public Overridable Property AppointmentStartDateTime() As DateTime Implements Model.ICustomerMeetingAgenda.AppointmentStartDateTime
			Get

				Return CType((Me.Getter("AppointmentStartDateTime")), DateTime)

			End Get
			Set(Value As DateTime)
				Setter("AppointmentStartDateTime", Value)

			End Set
		End Property

		Public Overridable Property AppointmentEndDateTime() As DateTime Implements Model.ICustomerMeetingAgenda.AppointmentEndDateTime
			Get

				Return CType((Me.Getter("AppointmentEndDateTime")), DateTime)

			End Get
			Set(Value As DateTime)
				Setter("AppointmentEndDateTime", Value)

			End Set
		End Property

		Public Overridable Property AppointmentTitle() As String Implements Model.ICustomerMeetingAgenda.AppointmentTitle
			Get

				Return CType((Me.Getter("AppointmentTitle")), String)

			End Get
			Set(Value As String)
				Setter("AppointmentTitle", Value)

			End Set
		End Property

		Public Overridable Property AppointmentDescription() As String Implements Model.ICustomerMeetingAgenda.AppointmentDescription
			Get

				Return CType((Me.Getter("AppointmentDescription")), String)

			End Get
			Set(Value As String)
				Setter("AppointmentDescription", Value)

			End Set
		End Property

		Public Overridable Property MeetingProductId() As Decimal Implements Model.ICustomerMeetingAgenda.MeetingProductId
			Get

				Return CType((Me.Getter("MeetingProductId")), Decimal)

			End Get
			Set(Value As Decimal)
				Setter("MeetingProductId", Value)

			End Set
		End Property

		Public Overridable Property MeetingProductCode() As String Implements Model.ICustomerMeetingAgenda.MeetingProductCode
			Get

				Return CType((Me.Getter("MeetingProductCode")), String)

			End Get
			Set(Value As String)
				Setter("MeetingProductCode", Value)

			End Set
		End Property

		Public Overridable Property MeetingParentProductCode() As String Implements Model.ICustomerMeetingAgenda.MeetingParentProductCode
			Get

				Return CType((Me.Getter("MeetingParentProductCode")), String)

			End Get
			Set(Value As String)
				Setter("MeetingParentProductCode", Value)

			End Set
		End Property

		Public Overridable Property SessionProductId() As Decimal Implements Model.ICustomerMeetingAgenda.SessionProductId
			Get

				Return CType((Me.Getter("SessionProductId")), Decimal)

			End Get
			Set(Value As Decimal)
				Setter("SessionProductId", Value)

			End Set
		End Property

		Public Overridable Property SessionProductCode() As String Implements Model.ICustomerMeetingAgenda.SessionProductCode
			Get

				Return CType((Me.Getter("SessionProductCode")), String)

			End Get
			Set(Value As String)
				Setter("SessionProductCode", Value)

			End Set
		End Property

		Public Overridable Property SessionParentProductCode() As String Implements Model.ICustomerMeetingAgenda.SessionParentProductCode
			Get

				Return CType((Me.Getter("SessionParentProductCode")), String)

			End Get
			Set(Value As String)
				Setter("SessionParentProductCode", Value)

			End Set
		End Property

		Public Overridable Property SpeakerName() As String Implements Model.ICustomerMeetingAgenda.SpeakerName
			Get

				Return CType((Me.Getter("SpeakerName")), String)

			End Get
			Set(Value As String)
				Setter("SpeakerName", Value)

			End Set
		End Property

		Public Overridable Property SessionTrackCode() As String Implements Model.ICustomerMeetingAgenda.SessionTrackCode
			Get

				Return CType((Me.Getter("SessionTrackCode")), String)

			End Get
			Set(Value As String)
				Setter("SessionTrackCode", Value)

			End Set
		End Property

		Public Overridable Property SessionTypeCode() As String Implements Model.ICustomerMeetingAgenda.SessionTypeCode
			Get

				Return CType((Me.Getter("SessionTypeCode")), String)

			End Get
			Set(Value As String)
				Setter("SessionTypeCode", Value)

			End Set
		End Property

		Public Overridable Property SessionLocation() As String Implements Model.ICustomerMeetingAgenda.SessionLocation
			Get

				Return CType((Me.Getter("SessionLocation")), String)

			End Get
			Set(Value As String)
				Setter("SessionLocation", Value)

			End Set
		End Property

		Public Overridable Property SessionFee() As Decimal Implements Model.ICustomerMeetingAgenda.SessionFee
			Get

				Return CType((Me.Getter("SessionFee")), Decimal)

			End Get
			Set(Value As Decimal)
				Setter("SessionFee", Value)

			End Set
		End Property

		Public Overridable Property AvailableToOrders() As Boolean Implements Model.ICustomerMeetingAgenda.AvailableToOrders
			Get

				Return CType((Me.Getter("AvailableToOrders")), Boolean)

			End Get
			Set(Value As Boolean)
				Setter("AvailableToOrders", Value)

			End Set
		End Property

    ''' <summary>
    ''' User identifier of the user who created the record.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements Model.ICustomerMeetingAgenda.AddedBy
			Get

				' These audit properties expose only getters, so callers can read the stored
				' values through this class but cannot set them.
				Return CType((Me.Getter("AddedBy")), String)

			End Get
    End Property

    ''' <summary>
    ''' Date and time when the record was created.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements Model.ICustomerMeetingAgenda.AddedOn
			Get

				Return CType((Me.Getter("AddedOn")), DateTime)

			End Get
    End Property

    ''' <summary>
    ''' User identifier of the user who last modified the record.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements Model.ICustomerMeetingAgenda.ChangedBy
			Get

				Return CType((Me.Getter("ChangedBy")), String)

			End Get
    End Property

    ''' <summary>
    ''' Date and time when the record was last modified.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements Model.ICustomerMeetingAgenda.ChangedOn
			Get

				Return CType((Me.Getter("ChangedOn")), DateTime)

			End Get
    End Property

    ''' <summary>
    ''' Identifier used to detect concurrent changes to data.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements Model.ICustomerMeetingAgenda.ConcurrencyId
			Get

				' ConcurrencyId is returned as Long and sits last in the binding order below.
				Return CType((Me.Getter("ConcurrencyId")), Long)

			End Get
		End Property

		''' <summary>
		''' Returns the Friend field directly instead of calling Getter, so it does not follow
		''' AppointmentStartDateTime unless something assigns _AppointmentStartDate.
		''' </summary>
		Public Overridable ReadOnly Property AppointmentStartDate() As DateTime Implements Model.ICustomerMeetingAgenda.AppointmentStartDate
			Get
				Return _AppointmentStartDate

			End Get
		End Property

		Public Overridable ReadOnly Property AppointmentStartTime() As TimeSpan Implements Model.ICustomerMeetingAgenda.AppointmentStartTime
			Get
				Return _AppointmentStartTime

			End Get
		End Property

		Public Overridable ReadOnly Property AppointmentEndDate() As DateTime Implements Model.ICustomerMeetingAgenda.AppointmentEndDate
			Get
				Return _AppointmentEndDate

			End Get
		End Property

		Public Overridable ReadOnly Property AppointmentEndTime() As TimeSpan Implements Model.ICustomerMeetingAgenda.AppointmentEndTime
			Get
				Return _AppointmentEndTime

			End Get
		End Property

		''' <summary>
		''' Like the other split parts, this weekday is not derived from AppointmentStartDateTime
		''' anywhere in this class.
		''' </summary>
		Public Overridable ReadOnly Property AppointmentStartDayOfTheWeek() As DayOfWeek Implements Model.ICustomerMeetingAgenda.AppointmentStartDayOfTheWeek
			Get
				Return _AppointmentStartDayOfTheWeek

			End Get
		End Property

		''' <summary>
		''' Shared, so binding metadata can be obtained without an instance.
		''' </summary>
		Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Sets the display order of the bound properties. PropertyDescriptorCollection.Sort
			' places the names listed here first, in this order, and the remaining properties
			' after them alphabetically. AppointmentTypeCodeString and the five split date and
			' time parts are not in this list, so if they are among the returned properties they
			' land at the end.
			Dim sortOrder As String() = { _
				"OrganizationId", _
				"OrganizationUnitId", _
				"MasterCustomerId", _
				"SubCustomerId", _
				"AppointmentId", _
				"AppointmentTypeCode", _
				"AppointmentStartDateTime", _
				"AppointmentEndDateTime", _
				"AppointmentTitle", _
				"AppointmentDescription", _
				"MeetingProductId", _
				"MeetingProductCode", _
				"MeetingParentProductCode", _
				"SessionProductId", _
				"SessionProductCode", _
				"SessionParentProductCode", _
				"SpeakerName", _
				"SessionTrackCode", _
				"SessionTypeCode", _
				"SessionLocation", _
				"SessionFee", _
				"AvailableToOrders", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId" _
			}

			' The only attribute handed to GetProperties is BindableAttribute(True), the standard
			' marker for properties meant for data binding.
			Dim bindable As Attribute() = { _
				New BindableAttribute(True) _
			}

			' Resolves the API type that App maps to ICustomerMeetingAgenda instead of using this
			' class directly. It then fetches that type's properties through the cached type
			' lookup with the bindable attribute and sorts them by sortOrder.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(Model.ICustomerMeetingAgenda)), bindable).Sort(sortOrder)
    End Function

  End Class

End Namespace
