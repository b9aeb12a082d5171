' Defines one detail row of a membership dues schedule as a serializable business object whose
' properties are stored through the base class's name-keyed Getter and Setter, not through fields
' of its own. Each property reads or writes under a string key equal to its own name. The
' constructors forward straight to the base, either empty, attached to a containing collection
' with or without a DataRow, built from a schema, or rebuilt from serialization data. The shared
' PropertyDescriptors function gives data binding the property list in a fixed column order.
Imports MD = CALNENIX.API.MembershipInfo
Imports BO = CALNENIX.API.Core
Imports SL = CALNENIX.API.Core
Namespace MembershipInfo
<Serializable()> _
<System.ComponentModel.Description("Membership Dues Schedule Detail")> _
Public Class MembershipDuesScheduleDetail
	Inherits BO.BusinessObject
	Implements MD.IMembershipDuesScheduleDetail
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes Nothing as the row, so the object joins Container without loaded data; the next
	''' overload wraps an existing DataRow instead.
	''' </summary>
	Public Sub New(Container As BO.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	Public Sub New(Container As BO.IBusinessObjectCollection, Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(Schema As SL.ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Used by the runtime when deserializing this Serializable type; it only hands info and
	''' context to the base.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
	''' <summary>
	''' Names the collection type that holds these objects, so the base can find the container class
	''' for a detail.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			Return GetType(MembershipDuesScheduleDetails)
		End Get
	End Property

	''' <summary>
	''' The string key must match the property name exactly; the compiler does not check a
	''' misspelled key, so renaming a property means renaming its key too.
	''' </summary>
	Public Overridable Property ScheduleId As String Implements MD.IMembershipDuesScheduleDetail.ScheduleId
		Get
			Return Getter(Of String)("ScheduleId")
		End Get
		Set(value As String)
			Setter(Of String)("ScheduleId", value)
		End Set
	End Property

	''' <summary>
	''' BasisFrom pairs with BasisTo below, and nothing in this class checks that BasisFrom does not
	''' exceed BasisTo.
	''' </summary>
	Public Overridable Property BasisFrom As Decimal Implements MD.IMembershipDuesScheduleDetail.BasisFrom
		Get
			Return Getter(Of Decimal)("BasisFrom")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("BasisFrom", value)
		End Set
	End Property

	Public Overridable Property OrganizationId As String Implements MD.IMembershipDuesScheduleDetail.OrganizationId
		Get
			Return Getter(Of String)("OrganizationId")
		End Get
		Set(value As String)
			Setter(Of String)("OrganizationId", value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId As String Implements MD.IMembershipDuesScheduleDetail.OrganizationUnitId
		Get
			Return Getter(Of String)("OrganizationUnitId")
		End Get
		Set(value As String)
			Setter(Of String)("OrganizationUnitId", value)
		End Set
	End Property

	Public Overridable Property BasisTo As Decimal Implements MD.IMembershipDuesScheduleDetail.BasisTo
		Get
			Return Getter(Of Decimal)("BasisTo")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("BasisTo", value)
		End Set
	End Property

	Public Overridable Property DuesAmount As Decimal Implements MD.IMembershipDuesScheduleDetail.DuesAmount
		Get
			Return Getter(Of Decimal)("DuesAmount")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("DuesAmount", value)
		End Set
	End Property

	Public Overridable Property MinAmount As Decimal Implements MD.IMembershipDuesScheduleDetail.MinAmount
		Get
			Return Getter(Of Decimal)("MinAmount")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("MinAmount", value)
		End Set
	End Property

	Public Overridable Property MaxAmount As Decimal Implements MD.IMembershipDuesScheduleDetail.MaxAmount
		Get
			Return Getter(Of Decimal)("MaxAmount")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("MaxAmount", value)
		End Set
	End Property

	Public Overridable Property WriteoffTolerance As Decimal Implements MD.IMembershipDuesScheduleDetail.WriteoffTolerance
		Get
			Return Getter(Of Decimal)("WriteoffTolerance")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("WriteoffTolerance", value)
		End Set
	End Property

	''' <summary>
	''' Integer, unlike the Decimal amount fields around it.
	''' </summary>
	Public Overridable Property AssociatesAllowed As Integer Implements MD.IMembershipDuesScheduleDetail.AssociatesAllowed
		Get
			Return Getter(Of Integer)("AssociatesAllowed")
		End Get
		Set(value As Integer)
			Setter(Of Integer)("AssociatesAllowed", value)
		End Set
	End Property

	Public Overridable Property Percentage As Decimal Implements MD.IMembershipDuesScheduleDetail.Percentage
		Get
			Return Getter(Of Decimal)("Percentage")
		End Get
		Set(value As Decimal)
			Setter(Of Decimal)("Percentage", value)
		End Set
	End Property

	Public Overridable Property CumulativeFlag As Boolean Implements MD.IMembershipDuesScheduleDetail.CumulativeFlag
		Get
			Return Getter(Of Boolean)("CumulativeFlag")
		End Get
		Set(value As Boolean)
			Setter(Of Boolean)("CumulativeFlag", value)
		End Set
	End Property

	''' <summary>
	''' The audit properties from here to ConcurrencyId have no setter in this class, so they only
	''' hold what the base loads from its row or serialized data.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String Implements MD.IMembershipDuesScheduleDetail.AddedBy
		Get
			Return Getter(Of String)("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements MD.IMembershipDuesScheduleDetail.AddedOn
		Get
			Return Getter(Of Date)("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy As String Implements MD.IMembershipDuesScheduleDetail.ChangedBy
		Get
			Return Getter(Of String)("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements MD.IMembershipDuesScheduleDetail.ChangedOn
		Get
			Return Getter(Of Date)("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId As Long Implements MD.IMembershipDuesScheduleDetail.ConcurrencyId
		Get
			Return Getter(Of Long)("ConcurrencyId")
		End Get
	End Property

	''' <summary>
	''' Both related objects come back through Getter typed as interfaces, and neither is named in
	''' the Sort list below.
	''' </summary>
	Public Overridable ReadOnly Property Schedule As MD.IMembershipDuesSchedule Implements MD.IMembershipDuesScheduleDetail.Schedule
		Get
			Return Getter(Of MD.IMembershipDuesSchedule)("Schedule")
		End Get
	End Property

	Public Overridable ReadOnly Property AssociateClassProducts As MD.IMembershipDuesScheduleDetailAssociates Implements MD.IMembershipDuesScheduleDetail.AssociateClassProducts
		Get
			Return Getter(Of MD.IMembershipDuesScheduleDetailAssociates)("AssociateClassProducts")
		End Get
	End Property

	''' <summary>
	''' Shadows hides the base class's PropertyDescriptors, so the call resolves by the static type
	''' used; calling it through BO.BusinessObject reaches the base version instead.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim Attributes() As System.Attribute
		Dim Sort() As String 
		' In VB the ReDim bound is the upper index, so Sort(16) holds 17 names, indexes 0 to 16; a
		' new ordered property needs a higher bound.
		ReDim Sort(16)
		ReDim Attributes(0)
		Sort(0) = "ScheduleId"
		Sort(1) = "BasisFrom"
		Sort(2) = "OrganizationId"
		Sort(3) = "OrganizationUnitId"
		Sort(4) = "BasisTo"
		Sort(5) = "DuesAmount"
		Sort(6) = "MinAmount"
		Sort(7) = "MaxAmount"
		Sort(8) = "WriteoffTolerance"
		Sort(9) = "AssociatesAllowed"
		Sort(10) = "Percentage"
		Sort(11) = "CumulativeFlag"
		Sort(12) = "AddedBy"
		Sort(13) = "AddedOn"
		Sort(14) = "ChangedBy"
		Sort(15) = "ChangedOn"
		Sort(16) = "ConcurrencyId"
		' The only filter attribute is Bindable(True).
		Attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' Properties are looked up on the API type mapped from the interface, not on this class;
		' Sort puts the named properties first in array order, and any others follow them.
		Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(MD.IMembershipDuesScheduleDetail)), Attributes).Sort(Sort)
	End Function
End Class
End Namespace
