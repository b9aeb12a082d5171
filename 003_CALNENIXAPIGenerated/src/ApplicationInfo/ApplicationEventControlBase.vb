' Exposes an application event control record as typed properties, each of which reads or writes a
' named field through the inherited Getter and Setter and keeps no state of its own. The
' constructors only forward to BusinessObject. They cover four cases: a fresh object, one tied to
' a container and filled from a DataRow, one built from a schema, and one being deserialized. The
' two code-typed fields, EventCode and CallTopicCode, also have string forms. Each reads the same
' field with Getter's second argument set to True and writes by resolving the string into a code
' object. PropertyDescriptors lists the properties marked bindable, in a fixed order.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports CALNENIX.Utilities
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

	''' <summary>
	''' Generated base class for the ApplicationEventControl object.
	''' </summary>
	''' <remarks>This class is not intended to be directly modified.</remarks>
	<Serializable()> _
	<Description("Application Event Control Base")> _
	Public Class ApplicationEventControlBase
		Inherits BusinessObject
		Implements IApplicationEventControlBase

#Region " Constructors "

		''' <summary>
		''' Creates a new ApplicationEventControlBase business object from scratch.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a new ApplicationEventControlBase business object from scratch.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the object joins the container without any imported
			' values.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates an ApplicationEventControlBase business object from imported data.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
			' The row supplies the imported values; how it is read is left to BusinessObject.
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates an ApplicationEventControlBase business object with the specified schema.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserializes an ApplicationEventControlBase business object.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Matches the (SerializationInfo, StreamingContext) signature that .NET serialization
			' uses for Serializable types, and leaves all restoring of fields to the base
			' constructor.
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Properties "

		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' Reports the plural collection class, not the interface type, as this object's
				' container type.
				Return GetType(ApplicationEventControlBases)
			End Get
		End Property

		Public Overridable Property Subsystem() As String Implements IApplicationEventControlBase.Subsystem
			Get
				' With Option Strict On, the Object returned by Getter must be narrowed
				' explicitly; a Nothing value simply stays Nothing as a String.
				Return CType(Getter("Subsystem"), String)
			End Get
			Set(Value As String)
				Setter("Subsystem", Value)
			End Set
		End Property

		Public Overridable Property EventCode() As ICode Implements IApplicationEventControlBase.EventCode
			Get
				Return CType(Getter("EventCode"), ICode)
			End Get
			Set(Value As ICode)
				Setter("EventCode", Value)
			End Set
		End Property

		Public Property EventCodeString() As String Implements IApplicationEventControlBase.EventCodeString
			Get
				' Reads the same EventCode field as the EventCode property, but with Getter's
				' second argument True, and casts the result to String rather than to ICode.
				Return CType(Getter("EventCode", True), String)
			End Get
			Set(Value As String)
				' Resolves the string through the current EventCode value's List and ToCodeObject.
				' It then assigns through the Overridable EventCode property rather than Setter,
				' so a subclass override of EventCode also sees string assignments.
				EventCode = EventCode.List(Value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' The description of the application event control
		''' </summary>
		Public Overridable Property Description() As String Implements IApplicationEventControlBase.Description
			Get
				Return CType(Getter("Description"), String)
			End Get
			Set(Value As String)
				Setter("Description", Value)
			End Set
		End Property

		Public Overridable Property SendEmailFlag() As Boolean Implements IApplicationEventControlBase.SendEmailFlag
			Get
				' CType turns a Nothing field value into False, so an unset flag reads the same as
				' one explicitly cleared.
				Return CType(Getter("SendEmailFlag"), Boolean)
			End Get
			Set(Value As Boolean)
				Setter("SendEmailFlag", Value)
			End Set
		End Property

		Public Overridable Property EmailFromAddress() As String Implements IApplicationEventControlBase.EmailFromAddress
			Get
				Return CType(Getter("EmailFromAddress"), String)
			End Get
			Set(Value As String)
				Setter("EmailFromAddress", Value)
			End Set
		End Property

		Public Overridable Property EmailSubject() As String Implements IApplicationEventControlBase.EmailSubject
			Get
				Return CType(Getter("EmailSubject"), String)
			End Get
			Set(Value As String)
				Setter("EmailSubject", Value)
			End Set
		End Property

		Public Overridable Property EmailBody() As String Implements IApplicationEventControlBase.EmailBody
			Get
				Return CType(Getter("EmailBody"), String)
			End Get
			Set(Value As String)
				Setter("EmailBody", Value)
			End Set
		End Property

		Public Overridable Property InternalOnlyFlag() As Boolean Implements IApplicationEventControlBase.InternalOnlyFlag
			Get
				' As with the other flags, Nothing reads as False here.
				Return CType(Getter("InternalOnlyFlag"), Boolean)
			End Get
			Set(Value As Boolean)
				Setter("InternalOnlyFlag", Value)
			End Set
		End Property

		Public Overridable Property InternalEmailSubject() As String Implements IApplicationEventControlBase.InternalEmailSubject
			Get
				Return CType(Getter("InternalEmailSubject"), String)
			End Get
			Set(Value As String)
				Setter("InternalEmailSubject", Value)
			End Set
		End Property

		Public Overridable Property InternalEmailBody() As String Implements IApplicationEventControlBase.InternalEmailBody
			Get
				Return CType(Getter("InternalEmailBody"), String)
			End Get
			Set(Value As String)
				Setter("InternalEmailBody", Value)
			End Set
		End Property

		Public Overridable Property CreateActivityFlag() As Boolean Implements IApplicationEventControlBase.CreateActivityFlag
			Get
				Return CType(Getter("CreateActivityFlag"), Boolean)
			End Get
			Set(Value As Boolean)
				Setter("CreateActivityFlag", Value)
			End Set
		End Property

		Public Overridable Property ActivityText() As String Implements IApplicationEventControlBase.ActivityText
			Get
				Return CType(Getter("ActivityText"), String)
			End Get
			Set(Value As String)
				Setter("ActivityText", Value)
			End Set
		End Property

		Public Overridable Property CreateContactTrackingFlag() As Boolean Implements IApplicationEventControlBase.CreateContactTrackingFlag
			Get
				Return CType(Getter("CreateContactTrackingFlag"), Boolean)
			End Get
			Set(Value As Boolean)
				Setter("CreateContactTrackingFlag", Value)
			End Set
		End Property

		Public Overridable Property CallTopicCode() As ICode Implements IApplicationEventControlBase.CallTopicCode
			Get
				Return CType(Getter("CallTopicCode"), ICode)
			End Get
			Set(Value As ICode)
				Setter("CallTopicCode", Value)
			End Set
		End Property

		Public Property CallTopicCodeString() As String Implements IApplicationEventControlBase.CallTopicCodeString
			Get
				' Same pattern as EventCodeString: the same field is read with Getter's second
				' argument True and cast to String.
				Return CType(Getter("CallTopicCode", True), String)
			End Get
			Set(Value As String)
				' Assigns through the Overridable CallTopicCode property, so overrides of it also
				' handle string assignments.
				CallTopicCode = CallTopicCode.List(Value).ToCodeObject
			End Set
		End Property

		Public Overridable Property FollowupDays() As Integer Implements IApplicationEventControlBase.FollowupDays
			Get
				' An unset value comes back as 0 through CType, which cannot be told apart from a
				' stored zero days.
				Return CType(Getter("FollowupDays"), Integer)
			End Get
			Set(Value As Integer)
				Setter("FollowupDays", Value)
			End Set
		End Property

		Public Overridable Property StaffUserId() As String Implements IApplicationEventControlBase.StaffUserId
			Get
				Return CType(Getter("StaffUserId"), String)
			End Get
			Set(Value As String)
				Setter("StaffUserId", Value)
			End Set
		End Property

		Public Overridable Property DetailDisplayFlag() As Boolean Implements IApplicationEventControlBase.DetailDisplayFlag
			Get
				Return CType(Getter("DetailDisplayFlag"), Boolean)
			End Get
			Set(Value As Boolean)
				Setter("DetailDisplayFlag", Value)
			End Set
		End Property

		''' <summary>
		''' The audit properties from here to ConcurrencyId have no setter in this class, so their
		''' values can only come from whatever fills the base object's fields.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationEventControlBase.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationEventControlBase.AddedOn
			Get
				' CType of Nothing to Date yields the default Date (midnight, 1 January of year 1)
				' rather than an error.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationEventControlBase.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationEventControlBase.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationEventControlBase.ConcurrencyId
			Get
				' An unset value reads as 0 through CType.
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Overridable ReadOnly Property ApplicationEventControls() As IApplicationEventControls Implements IApplicationEventControlBase.ApplicationEventControls
			Get
				' Returns the related collection from the same field storage as the scalar
				' properties, cast to IApplicationEventControls.
				Return CType(Getter("ApplicationEventControls"), IApplicationEventControls)
			End Get
		End Property

#End Region

#Region " Public Shared Functionality "

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Maps the interface to its API type, keeps only properties carrying Bindable(True),
			' and orders them by the name list. PropertyDescriptorCollection.Sort puts the listed
			' names first in that order, then the rest in its default, usually alphabetical,
			' order. So EventCodeString, CallTopicCodeString or ApplicationEventControls, which
			' are not in the list, would follow ConcurrencyId if they are bindable.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationEventControlBase)), New System.Attribute() {New BindableAttribute(True)}).Sort(New String() {"Subsystem", "EventCode", "Description", "SendEmailFlag", "EmailFromAddress", "EmailSubject", "EmailBody", "InternalOnlyFlag", "InternalEmailSubject", "InternalEmailBody", "CreateActivityFlag", "ActivityText", "CreateContactTrackingFlag", "CallTopicCode", "FollowupDays", "StaffUserId", "DetailDisplayFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"})
		End Function

#End Region

	End Class

End Namespace
