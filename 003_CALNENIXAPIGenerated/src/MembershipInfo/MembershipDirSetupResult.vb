' Represents one stored row of the MBR_DIR_SETUP_RESULT data as a business object. Most properties
' read and write through the inherited Getter and Setter, keyed by strings that must equal the
' Name values set in MembershipDirSetupResults.InitializeSchema. DetailSpName and ParameterList
' instead return Friend fields, so only code in this assembly can give them values. ContainerType
' links the item to that collection class, and the shared PropertyDescriptors function gives data
' binding a fixed property order.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MembershipInfo

	<Serializable()> _
	<ComponentModel.Description("Membership Dir Setup Results")> _
	Public Class MembershipDirSetupResult
		Inherits BusinessObject
		Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult

		''' <summary>
		''' Kept outside the Getter/Setter store even though the schema declares a DetailSpName
		''' entry; it stays an empty string until code in the same assembly assigns it.
		''' </summary>
		Friend _DetailSpName As String = String.Empty
		''' <summary>
		''' Starts as Nothing, so ParameterList returns Nothing until code in this assembly sets the
		''' field.
		''' </summary>
		Friend _ParameterList As ICodeList

		#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object is tied to the container without row data at
		''' construction.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Constructor shape that .NET serialization calls when restoring an ISerializable object;
		''' all restoring work is left to the base.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub
		#End Region

		#Region "ContainerType"
		''' <summary>
		''' Names the collection type this item belongs to, so both classes must be renamed
		''' together.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As System.Type
			Get
				Return GetType(MembershipDirSetupResults)
			End Get
		End Property
		#End Region

		#Region "MembershipDirSetupResultId"
		Public Overridable Property MembershipDirSetupResultId() As Long Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.MembershipDirSetupResultId
			Get
				' CType converts the Object from Getter; with Option Strict Off, a stored Nothing
				' comes back as 0 for Long, False for Boolean and Date.MinValue for Date.
				Return CType(Getter("MembershipDirSetupResultId"), Long)
			End Get
			Set(ByVal Value As Long)
				' The key string must match the schema Name exactly, or the value will not line up
				' with the MBR_DIR_SETUP_RESULT_ID column mapping.
				Setter("MembershipDirSetupResultId", Value)
			End Set
		End Property
		#End Region

		#Region "MembershipDirSetupId"
		Public Overridable Property MembershipDirSetupId() As Long Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.MembershipDirSetupId
			Get
				Return CType(Getter("MembershipDirSetupId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("MembershipDirSetupId", Value)
			End Set
		End Property
		#End Region

		#Region "ColumnName"
		Public Overridable Property ColumnName() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ColumnName
			Get
				Return CType(Getter("ColumnName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ColumnName", Value)
			End Set
		End Property
		#End Region

		#Region "ColumnCaption"
		Public Overridable Property ColumnCaption() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ColumnCaption
			Get
				Return CType(Getter("ColumnCaption"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ColumnCaption", Value)
			End Set
		End Property
		#End Region

		#Region "IncludeInQueryStringFlag"
		Public Overridable Property IncludeInQueryStringFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.IncludeInQueryStringFlag
			Get
				Return CType(Getter("IncludeInQueryStringFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("IncludeInQueryStringFlag", Value)
			End Set
		End Property
		#End Region

		#Region "QueryStringParameterName"
		Public Overridable Property QueryStringParameterName() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.QueryStringParameterName
			Get
				Return CType(Getter("QueryStringParameterName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("QueryStringParameterName", Value)
			End Set
		End Property
		#End Region

		#Region "AddedBy"
		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here, so callers
		''' can only read them; the schema gives AddedBy a default and upper-case capitalization.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property
		#End Region

		#Region "AddedOn"
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property
		#End Region

		#Region "ChangedBy"
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property
		#End Region

		#Region "ChangedOn"
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property
		#End Region

		#Region "ConcurrencyId"
		''' <summary>
		''' The schema limits this string to 9 characters and gives it the default "0".
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), String)
			End Get
		End Property
		#End Region

		#Region "DisplayInResultsFlag"
		Public Overridable Property DisplayInResultsFlag() As Boolean Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.DisplayInResultsFlag
			Get
				Return CType(Getter("DisplayInResultsFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("DisplayInResultsFlag", Value)
			End Set
		End Property
		#End Region

		#Region "SortOrder"
		''' <summary>
		''' Declared as Integer, but the schema restricts the value to the range 0 to 255.
		''' </summary>
		Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.SortOrder
			Get
				Return CType(Getter("SortOrder"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SortOrder", Value)
			End Set
		End Property
		#End Region

		#Region "DetailSpName"
		''' <summary>
		''' Reads the Friend field directly, not Getter, so changes to the schema entry do not
		''' affect what this returns.
		''' </summary>
		Public Overridable ReadOnly Property DetailSpName() As String Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.DetailSpName
			Get
				Return Me._DetailSpName
			End Get
		End Property
		#End Region

		#Region "ParameterList"
		Public Overridable ReadOnly Property ParameterList() As ICodeList Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResult.ParameterList
			Get
				Return Me._ParameterList
			End Get
		End Property
		#End Region

		#Region " Property Descriptors "

		''' <summary>
		''' Listed names come first, in the array's order. PropertyDescriptorCollection.Sort then
		''' appends any other returned properties, such as DetailSpName or ParameterList, in
		''' alphabetical order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
			Dim attributes() As Attribute
			Dim descriptors As ComponentModel.PropertyDescriptorCollection
			' A VB array bound is the upper index, so (12) gives the 13 slots filled below.
			Dim propertyOrder(12) As String
			attributes = New Attribute(0) {}
			propertyOrder(0) = "MembershipDirSetupResultId"
			propertyOrder(1) = "MembershipDirSetupId"
			propertyOrder(2) = "ColumnName"
			propertyOrder(3) = "ColumnCaption"
			propertyOrder(4) = "IncludeInQueryStringFlag"
			propertyOrder(5) = "QueryStringParameterName"
			propertyOrder(6) = "AddedBy"
			propertyOrder(7) = "AddedOn"
			propertyOrder(8) = "ChangedBy"
			propertyOrder(9) = "ChangedOn"
			propertyOrder(10) = "ConcurrencyId"
			propertyOrder(11) = "DisplayInResultsFlag"
			propertyOrder(12) = "SortOrder"
			' Passes a single BindableAttribute(True) as the filter for the property lookup.
			attributes(0) = New ComponentModel.BindableAttribute(True)
			' Describes the type the application maps to the interface, which need not be this
			' class, then reorders the result by propertyOrder.
			descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)), attributes)
			Return descriptors.Sort(propertyOrder)
		End Function

		#End Region

	End Class

End Namespace
