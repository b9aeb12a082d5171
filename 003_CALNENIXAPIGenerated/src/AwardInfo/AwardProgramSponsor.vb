' Represents one award program sponsor record as a business object that the AwardProgramSponsors
' collection holds. Each column-backed property reads and writes through the base class's Getter
' and Setter, keyed by column name, and casts the stored value with CType. Audit and concurrency
' values are read-only. The sponsor and contact customers come back as ICustomer objects through
' the same Getter. The two sponsor name strings are instead kept in Friend fields that other code
' in the assembly fills. A shared method lists the bindable properties in a fixed order.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports Core = CALNENIX.API.Core

Namespace AwardInfo
<Serializable(), Description("Award Program Sponsor")> _
Public Class AwardProgramSponsor
	Inherits Core.BusinessObject
	Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object is tied to a collection without any backing data
	''' yet.
	''' </summary>
	Public Sub New(Container As Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub

#Region " Serialization "

	''' <summary>
	''' Used when the serialization runtime rebuilds an instance; the base class restores the state
	''' from info.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#End Region

	''' <summary>
	''' Tells the base class which collection type holds this object, which must agree with
	''' AwardProgramSponsors.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
            Return GetType(AwardProgramSponsors)
		End Get
	End Property


#Region " Properties "


	''' <summary>
	''' For String properties, a Nothing value from Getter stays Nothing after CType, with no
	''' exception.
	''' </summary>
	Public Overridable Shadows Property OrganizationId As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.OrganizationId
		Get
			Return CType(Getter("OrganizationId"),String)
		End Get
		Set(Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Shadows Property OrganizationUnitId As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"),String)
		End Get
		Set(Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	''' <summary>
	''' For numeric properties, CType turns a Nothing value into 0, so an unset key cannot be told
	''' apart from a real zero.
	''' </summary>
	Public Overridable Shadows Property AwardSponsorId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.AwardSponsorId
		Get
			Return CType(Getter("AwardSponsorId"),Long)
		End Get
		Set(Value As Long)
			Setter("AwardSponsorId", Value)
		End Set
	End Property

	Public Overridable Shadows Property AwardId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.AwardId
		Get
			Return CType(Getter("AwardId"),Long)
		End Get
		Set(Value As Long)
			Setter("AwardId", Value)
		End Set
	End Property

	Public Overridable Shadows Property MasterCustomerId As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"),String)
		End Get
		Set(Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Shadows Property SubCustomerId As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"),Integer)
		End Get
		Set(Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Amount is a Decimal, so currency values keep exact decimal digits, for example 12.10 stays
	''' 12.10.
	''' </summary>
	Public Overridable Shadows Property Amount As Decimal Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.Amount
		Get
			Return CType(Getter("Amount"),Decimal)
		End Get
		Set(Value As Decimal)
			Setter("Amount", Value)
		End Set
	End Property

	Public Overridable Shadows Property ContactMasterCustomerId As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ContactMasterCustomerId
		Get
			Return CType(Getter("ContactMasterCustomerId"),String)
		End Get
		Set(Value As String)
			Setter("ContactMasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Shadows Property ContactSubCustomerId As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ContactSubCustomerId
		Get
			Return CType(Getter("ContactSubCustomerId"),Integer)
		End Get
		Set(Value As Integer)
			Setter("ContactSubCustomerId", Value)
		End Set
	End Property

	Public Overridable Shadows Property Description As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.Description
		Get
			Return CType(Getter("Description"),String)
		End Get
		Set(Value As String)
			Setter("Description", Value)
		End Set
	End Property

	''' <summary>
	''' Audit fields have no setter here, so callers cannot write them through this class.
	''' </summary>
	Public Overridable Overloads ReadOnly Property AddedBy As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.AddedBy
		Get
			Return CType(Getter("AddedBy"),String)
		End Get
        End Property

	Public Overridable Overloads ReadOnly Property AddedOn As Date Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.AddedOn
		Get
			' If Getter returns Nothing, CType gives Date.MinValue, that is 1/1/0001, rather than
			' failing.
			Return CType(Getter("AddedOn"),Date)
		End Get
        End Property

	Public Overridable Overloads ReadOnly Property ChangedBy As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ChangedBy
		Get
			Return CType(Getter("ChangedBy"),String)
		End Get
        End Property

	Public Overridable Overloads ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ChangedOn
		Get
			Return CType(Getter("ChangedOn"),Date)
		End Get
        End Property

	Public Overridable Overloads ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"),Long)
		End Get
        End Property

	''' <summary>
	''' Any object Getter returns must implement ICustomer, or CType throws InvalidCastException.
	''' </summary>
	Public Overridable Shadows ReadOnly Property Sponsor As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.Sponsor
		Get
			Return CType(Getter("Sponsor"),CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	Public Overridable Shadows ReadOnly Property ContactInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.ContactInfo
		Get
			Return CType(Getter("ContactInfo"),CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

#End Region
	''' <summary>
	''' Starts empty and is only written by code in the same assembly, so the property below returns
	''' an empty string until then.
	''' </summary>
	Friend _SponsorLastFirstName As String = String.Empty

	Public Overridable Shadows ReadOnly Property SponsorLastFirstName As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.SponsorLastFirstName
		Get
			Return _SponsorLastFirstName
		End Get
	End Property


	''' <summary>
	''' Same pattern as the field above: empty until set from within the assembly.
	''' </summary>
	Friend _SponsorLabelName As String = String.Empty

	Public Overridable Shadows ReadOnly Property SponsorLabelName As String Implements CALNENIX.API.AwardInfo.IAwardProgramSponsor.SponsorLabelName
		Get
			Return _SponsorLabelName
		End Get
	End Property

	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		' Only properties marked Bindable(True) are kept, which limits the result to members meant
		' for data binding.
		Dim Descriptors() As Attribute = {New BindableAttribute(True)}
		' PropertyDescriptorCollection.Sort puts the named properties first, in this order, then
		' the remaining bindable ones in default order. That means Sponsor, ContactInfo and the
		' two name properties, if bindable, appear after ConcurrencyId.
		Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramSponsor)), Descriptors).Sort({"OrganizationId",
		"OrganizationUnitId",
		"AwardSponsorId",
		"AwardId",
		"MasterCustomerId",
		"SubCustomerId",
		"Amount",
		"ContactMasterCustomerId",
		"ContactSubCustomerId",
		"Description",
		"AddedBy",
		"AddedOn",
		"ChangedBy",
		"ChangedOn",
		"ConcurrencyId"})
	End Function
End Class
End Namespace
