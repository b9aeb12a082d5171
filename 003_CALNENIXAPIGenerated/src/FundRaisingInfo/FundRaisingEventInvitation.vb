' Wraps one fund-raising event invitation record, exposing its columns as typed properties that
' read and write through the inherited Getter and Setter by column name. The constructors forward
' to BusinessObject, so an instance can be built on its own, attached to a collection with or
' without an existing DataRow, from a schema, or from serialized data. ContainerType ties the
' object to the FundRaisingEventInvitations collection type. SelectInvitee is kept in a plain
' field instead of going through Getter, and the shared PropertyDescriptors returns the bindable
' properties in a fixed order.
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below, which hands
	''' restoration to the base class.
	''' </summary>
	<Serializable>
	<Description("Fund Raising Event Invitation")>
	Public Class FundRaisingEventInvitation
		Inherits BusinessObject
		Implements IFundRaisingEventInvitation

		Public Sub New()
			MyBase.New
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' The typed Nothing makes the call match the base constructor that takes a container
			' and a DataRow, with no row supplied.
			MyBase.New(Container, CType(Nothing, DataRow))
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Returns the collection type that holds instances of this class.
				Return GetType(FundRaisingEventInvitations)
			End Get
		End Property

		Public Overridable Property FundRaisingEventInvitationId As Long Implements IFundRaisingEventInvitation.FundRaisingEventInvitationId
			Get
				' If Getter returns Nothing, CType turns it into the type's default: 0 for Long
				' and Integer, False for Boolean, and Date.MinValue for Date, so an unset value
				' reads the same as a real zero or False.
				Return CType(Getter("FundRaisingEventInvitationId"),Long)
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingEventInvitationId", Value)
			End Set
		End Property

		Public Overridable Property FundRaisingEventDetailId As Long Implements IFundRaisingEventInvitation.FundRaisingEventDetailId
			Get
				Return CType(Getter("FundRaisingEventDetailId"),Long)
			End Get
			Set(ByVal Value As Long)
				Setter("FundRaisingEventDetailId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId As String Implements IFundRaisingEventInvitation.MasterCustomerId
			Get
				' String properties pass Nothing through unchanged, so callers must allow for a
				' Nothing MasterCustomerId.
				Return CType(Getter("MasterCustomerId"),String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId As Integer Implements IFundRaisingEventInvitation.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property LabelName As String Implements IFundRaisingEventInvitation.LabelName
			Get
				Return CType(Getter("LabelName"),String)
			End Get
			Set(ByVal Value As String)
				Setter("LabelName", Value)
			End Set
		End Property

		Public Overridable Property AttendanceDate As Date Implements IFundRaisingEventInvitation.AttendanceDate
			Get
				Return CType(Getter("AttendanceDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("AttendanceDate", Value)
			End Set
		End Property

		Public Overridable Property Comments As String Implements IFundRaisingEventInvitation.Comments
			Get
				Return CType(Getter("Comments"),String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		Public Overridable Property InvitationFlag As Boolean Implements IFundRaisingEventInvitation.InvitationFlag
			Get
				Return CType(Getter("InvitationFlag"),Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("InvitationFlag", Value)
			End Set
		End Property

		Public Overridable Property InvitationDate As Date Implements IFundRaisingEventInvitation.InvitationDate
			Get
				Return CType(Getter("InvitationDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("InvitationDate", Value)
			End Set
		End Property

		Public Overridable Property RsvpFlag As Boolean Implements IFundRaisingEventInvitation.RsvpFlag
			Get
				Return CType(Getter("RsvpFlag"),Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("RsvpFlag", Value)
			End Set
		End Property

		Public Overridable Property RsvpDate As Date Implements IFundRaisingEventInvitation.RsvpDate
			Get
				Return CType(Getter("RsvpDate"),Date)
			End Get
			Set(ByVal Value As Date)
				Setter("RsvpDate", Value)
			End Set
		End Property

		Public Overridable Property AttendedFlag As Boolean Implements IFundRaisingEventInvitation.AttendedFlag
			Get
				Return CType(Getter("AttendedFlag"),Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("AttendedFlag", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have only getters, so code
		''' using this class can read these values but cannot assign them through it.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventInvitation.AddedBy
			Get
				Return CType(Getter("AddedBy"),String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventInvitation.AddedOn
			Get
				Return CType(Getter("AddedOn"),Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventInvitation.ChangedBy
			Get
				Return CType(Getter("ChangedBy"),String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventInvitation.ChangedOn
			Get
				Return CType(Getter("ChangedOn"),Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IFundRaisingEventInvitation.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"),Long)
			End Get
		End Property

		''' <summary>
		''' Friend lets other code in the same assembly set the flag directly. Because it never
		''' passes through Setter, it is not written to the row and is not listed in
		''' PropertyDescriptors.
		''' </summary>
		Friend _SelectInvitee As Boolean
		Public Overridable Property SelectInvitee As Boolean Implements IFundRaisingEventInvitation.SelectInvitee
			Get
				Return _SelectInvitee
			End Get
			Set(ByVal Value As Boolean)
				_SelectInvitee = Value
			End Set
		End Property

		Public Overridable Property FundRaisingEventMasterId As Long Implements IFundRaisingEventInvitation.FundRaisingEventMasterId
			Get
				Return CType(Getter("FundRaisingEventMasterId"),Long)
			End Get
			Set(BYVal Value as Long)
				Setter("FundRaisingEventMasterId", Value)
			End Set
		End Property

		''' <summary>
		''' Getter is asked for this value by name and the result is cast to
		''' IFundRaisingEventMaster. There is no setter, so it changes only through whatever fills
		''' the row.
		''' </summary>
		Public Overridable ReadOnly Property FundRaisingFunctionInfo As IFundRaisingEventMaster Implements IFundRaisingEventInvitation.FundRaisingFunctionInfo
			Get
				Return CType(Getter("FundRaisingFunctionInfo"),IFundRaisingEventMaster)
			End Get
		End Property

		''' <summary>
		''' Shared and Overloads, so it is called on the type, and it sits alongside any
		''' PropertyDescriptors defined on the base.
		''' </summary>
		Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Sets the display order. PropertyDescriptorCollection.Sort puts these names first in
			' this order and any remaining descriptors after them alphabetically. SelectInvitee
			' and FundRaisingFunctionInfo are not listed.
			Dim propertyNames As String() = {"FundRaisingEventInvitationId","FundRaisingEventDetailId","MasterCustomerId","SubCustomerId","LabelName","AttendanceDate","Comments","InvitationFlag","InvitationDate","RsvpFlag","RsvpDate","AttendedFlag","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","FundRaisingEventMasterId"}
			' Passed to GetProperties as the attribute set that the returned descriptors are
			' matched against.
			Dim attributes() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
			' Descriptors come from the type that GetAPITypeForInterface returns for the
			' interface, not from GetType(Me), so that type decides what is found.
			Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventInvitation)), attributes).Sort(propertyNames)
		End Function

	End Class

End Namespace
