' Represents one entry on a fund-raising event's invite list as a business object. Most properties
' read and write values through the base class's Getter and Setter, keyed by the property name as
' a string. SelectForInvite and InviteeName are kept in Friend fields instead, so they sit outside
' that keyed storage. The audit, concurrency and related-object properties are read-only and
' return what the base holds under their keys. ContainerType links the class to its collection
' type, and the shared PropertyDescriptors function fixes the order of bindable columns.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo

Namespace FundRaisingInfo


<Serializable(),  _
Description("Fund Raising Event Invite List Detail") >  _
Public Class FundRaisingEventInviteListDetail : Inherits BusinessObject : Implements IFundRaisingEventInviteListDetail

	''' <summary>
	''' Kept in a field rather than passed through Setter. It starts as False, and any code in the
	''' assembly can set it directly.
	''' </summary>
	Friend _SelectForInvite As Boolean
	''' <summary>
	''' Starts as an empty string, not Nothing. The class has no setter for InviteeName, so only
	''' Friend code in the assembly can change what it returns.
	''' </summary>
	Friend _InviteeName As String = String.Empty

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' The Nothing is typed as DataRow so overload resolution picks the base constructor that
		' takes a container and a row. The object starts with no backing row.
		MyBase.New(Container, CType(Nothing, DataRow))
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' This is the deserialization constructor that goes with the Serializable attribute. It hands
	''' info and context straight to the base.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	<Browsable(false)> _
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Names the collection class that holds these objects. Browsable(false) hides it from
			' designers and property grids.
			Return GetType(FundRaisingEventInviteListDetails)
		End Get
	End Property

	'***************************
	'*** Event Invite List Detail Id ***
	'***************************
	<Description("Fund Raising Event Invite List Detail Id")>  _
	Public Overridable Property FundRaisingEventInviteListDetailId() As Long Implements IFundRaisingEventInviteListDetail.FundRaisingEventInviteListDetailId
		Get
			' Getter returns an Object that CType converts to Long. A value of Nothing becomes 0,
			' and a value that cannot be converted throws InvalidCastException.
			Return CType(Getter("FundRaisingEventInviteListDetailId"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("FundRaisingEventInviteListDetailId", value)
		End Set
	End Property

	'***************************
	'*** Event Detail ***
	'***************************
	<Description("Fund Raising Event Detail ")>  _
	Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventInviteListDetail.FundRaisingEventDetailId
		Get
			Return CType(Getter("FundRaisingEventDetailId"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("FundRaisingEventDetailId", value)
		End Set
	End Property


	'***************************
	'*** AttendanceListName ***
	'***************************
	<Description("Attendance List Name")>  _
	Public Overridable Property AttendanceListName() As String Implements IFundRaisingEventInviteListDetail.AttendanceListName
		Get
			Return CType(Getter("AttendanceListName"), String)
		End Get
		Set(ByVal value As String)
			Setter("AttendanceListName", value)
		End Set
	End Property

	'***************************
	'*** MasterCustomerId ***
	'***************************
    <Description("Master Customer Id")>
    Public Overridable Property MasterCustomerId() As String Implements IFundRaisingEventInviteListDetail.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal value As String)
            Setter("MasterCustomerId", value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours, this property has no Description attribute. When the stored value is
    ''' Nothing, CType turns it into 0.
    ''' </summary>
    Public Overridable Property SubCustomerId() As Int32 Implements IFundRaisingEventInviteListDetail.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Int32)
        End Get
        Set(ByVal value As Int32)
            Setter("SubCustomerId", value)
        End Set
    End Property


    '***************************
    '*** AddedBy ***
    '***************************
    <Description("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventInviteListDetail.AddedBy
        Get
            ' This class gives the audit fields no setter, so it only reads whatever the base
            ' holds under these keys.
            Return CType(Getter("AddedBy"), String)
        End Get

    End Property

    '***************************
    '*** AddedOn ***
    '***************************
    <Description("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IFundRaisingEventInviteListDetail.AddedOn
        Get
            ' When the stored value is Nothing, CType turns it into DateTime.MinValue rather than
            ' throwing.
            Return CType(Getter("AddedOn"), DateTime)
        End Get

    End Property

    '***************************
    '*** ChangedBy ***
    '***************************
    <Description("Changed By")> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventInviteListDetail.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get

    End Property

    '***************************
    '*** ChangedOn ***
    '***************************
    <Description("Changed On")> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IFundRaisingEventInviteListDetail.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get

    End Property

    '***************************
    '*** ConcurrencyId ***
    '***************************
    <Description("Concurrency Id")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventInviteListDetail.ConcurrencyId
        Get
            ' Exposed read-only, the same as the audit fields.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

	'***************************
	'*** Event Detail ***
	'***************************
	<Description("Event Detail ")>  _
	Public Overridable ReadOnly Property EventDetail() As IFundRaisingEventDetail Implements IFundRaisingEventInviteListDetail.EventDetail
		Get
			' The related object is fetched by key and cast to its interface. Nothing passes
			' through as Nothing, while an object that does not implement the interface throws.
			Return CType(Getter("EventDetail"), IFundRaisingEventDetail)
		End Get
	End Property


    ''' <summary>
    ''' Customer Obj Variable
    ''' </summary>
    <Description("Customer Information")>
    Public Overridable ReadOnly Property CustomerInfo() As ICustomer Implements IFundRaisingEventInviteListDetail.CustomerInfo
        Get
            Return CType(Getter("CustomerInfo"), ICustomer)
        End Get

    End Property

    '********************************
    '*** This variable is used for selrecting Customer ***
    '********************************
    <Description("Select Customer for Invite.")> _
	 <Browsable(false)>
	Public Overridable Property SelectForInvite() As Boolean Implements IFundRaisingEventInviteListDetail.SelectForInvite
		Get
			' The getter and setter touch only the field. Changing this value never goes through
			' the base class's Setter.
			Return _SelectForInvite
		End Get
		Set(ByVal value As Boolean)
			_SelectForInvite = value
		End Set
	End Property

	'********************************
	'*** This variable is used for Display Name of Invitee ***
	'********************************
	<Description("Name of the Invitee.")> _
		<Browsable(false)>
	Public Overridable ReadOnly Property InviteeName() As String Implements IFundRaisingEventInviteListDetail.InviteeName
		Get
			' Returns the Friend field, which is an empty string unless assembly code has assigned
			' it.
			Return _InviteeName
		End Get
	End Property

    <Description("Fund Raising Function Information")>
    Public Overridable ReadOnly Property FundRaisingFunctionInfo() As IFundRaisingEventMaster Implements IFundRaisingEventInviteListDetail.FundRaisingFunctionInfo
        Get
            Return CType(Getter("FundRaisingFunctionInfo"), IFundRaisingEventMaster)
        End Get

    End Property

    '********************************************************
    '*** Event Master Id ***
    '*******************************************************
    <Description("Fund Raising Event Master Id")>
    Public Overridable Property FundRaisingEventMasterId() As String Implements IFundRaisingEventInviteListDetail.FundRaisingEventMasterId
        Get
            ' Unlike the Id properties typed as Long, this master id is typed as String and
            ' converted with CType in the same way.
            Return CType(Getter("FundRaisingEventMasterId"), String)
        End Get
        Set(ByVal value As String)
            Setter("FundRaisingEventMasterId", value)
        End Set
    End Property

    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Gets descriptors for the API type mapped to the interface from the type cache, passing a
		' BindableAttribute(True) filter. Sort then puts the named properties first in the listed
		' order and the remaining descriptors after them. Names in the array that have no
		' descriptor are skipped, so SelectForInvite and InviteeName, if present, come last.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingEventInviteListDetail)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"FundRaisingEventInviteListDetailId", "FundRaisingEventDetailId","AttendanceListName", "MasterCustomerId", "SubCustomerId", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId","FundRaisingEventMasterId"})
	End Function


End Class
End Namespace
