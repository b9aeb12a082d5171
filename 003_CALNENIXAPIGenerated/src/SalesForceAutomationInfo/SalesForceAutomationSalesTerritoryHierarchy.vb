' Represents one sales territory hierarchy record. Each record links a sales territory to a
' related territory within an organization and organization unit, and carries a group code, a
' group level number, begin and end dates, comments and audit fields. Every property reads and
' writes through the base class's Getter and Setter, keyed by a literal field-name string, so
' renaming a property does not change the field it touches; only the string does. Instances can be
' built on their own, inside a container collection, from a DataRow, from a schema, or by
' deserialization. A shared method returns ordered, bindable property descriptors for data
' binding.
Option Explicit On
Option Strict On
Option Infer Off

Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace SalesForceAutomationInfo


	''' <summary>
	''' Marked serializable; it pairs with the constructor below that takes SerializationInfo and
	''' StreamingContext.
	''' </summary>
	<Serializable()> _
	<Description("Sales Force Automation Sales Territory Hierarchy")> _
	Public Class SalesForceAutomationSalesTerritoryHierarchy
		Inherits BusinessObject
		Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy


#Region " Constructors "

		Public Sub New()
			MyBase.New
		End Sub


		''' <summary>
		''' Joins a container but supplies no DataRow, passing Nothing as the row to the
		''' two-argument base constructor.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub


		''' <summary>
		''' Binds the object to an existing DataRow inside a container; both are handed to the base
		''' unchanged.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub


		''' <summary>
		''' Builds the object from a schema alone, with neither a container nor a row.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub


		''' <summary>
		''' Deserialization entry point; all state restoration is left to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Overridden Properties "

		''' <summary>
		''' Names the concrete collection type that holds these objects, taken from the Generated
		''' namespace rather than an interface type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Global.System.Type
			Get
				Return GetType(CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryHierarchies)
			End Get
		End Property

#End Region

#Region " SalesTerritoryHierarchyId "

		Public Overridable Property SalesTerritoryHierarchyId() As Long Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.SalesTerritoryHierarchyId
			Get
				' CType converts the boxed value under Option Strict: a Nothing result becomes 0,
				' while a value of an incompatible kind such as DBNull throws
				' InvalidCastException.
				Return CType(Me.Getter("SalesTerritoryHierarchyId"), Long)
			End Get
			Set(ByVal Value As Long)
				Me.Setter("SalesTerritoryHierarchyId", Value)
			End Set
		End Property

#End Region

#Region " OrganizationId "

		Public Overridable Property OrganizationId() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.OrganizationId
			Get
				Return CType(Me.Getter("OrganizationId"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationId", Value)
			End Set
		End Property

#End Region

#Region " OrganizationUnitId "

		Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.OrganizationUnitId
			Get
				Return CType(Me.Getter("OrganizationUnitId"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("OrganizationUnitId", Value)
			End Set
		End Property

#End Region

#Region " SalesTerritory "

		Public Overridable Property SalesTerritory() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.SalesTerritory
			Get
				Return CType(Me.Getter("SalesTerritory"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("SalesTerritory", Value)
			End Set
		End Property

#End Region

#Region " RelatedSalesTerritory "

		Public Overridable Property RelatedSalesTerritory() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.RelatedSalesTerritory
			Get
				Return CType(Me.Getter("RelatedSalesTerritory"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("RelatedSalesTerritory", Value)
			End Set
		End Property

#End Region

#Region " RelatedSalesTerritoryGroupCode "

		Public Overridable Property RelatedSalesTerritoryGroupCode() As Core.ICode Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.RelatedSalesTerritoryGroupCode
			Get
				' DirectCast performs no conversion, so the stored object must already implement
				' Core.ICode or be Nothing; anything else raises InvalidCastException.
				Return DirectCast(Me.Getter("RelatedSalesTerritoryGroupCode"), Core.ICode)
			End Get
			Set(ByVal Value As Core.ICode)
				Me.Setter("RelatedSalesTerritoryGroupCode", Value)
			End Set
		End Property

		''' <summary>
		''' Text view of the group code. Unlike its neighbours, it is not Overridable, and its
		''' getter reads the same field as RelatedSalesTerritoryGroupCode but passes True as a
		''' second argument before converting to String.
		''' </summary>
		Public Property RelatedSalesTerritoryGroupCodeString() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.RelatedSalesTerritoryGroupCodeString
			Get
				Return CType(Me.Getter("RelatedSalesTerritoryGroupCode", True), String)
			End Get
			Set(ByVal Value As String)
				' Resolves the text through the List of the code object currently held, then
				' stores the result through the typed property, so any override of that property
				' also runs. The current code must not be Nothing, or the List call throws
				' NullReferenceException.
				Me.RelatedSalesTerritoryGroupCode = Me.RelatedSalesTerritoryGroupCode.List(Value).ToCodeObject
			End Set
		End Property

#End Region

#Region " RelatedSalesTerritoryGroupLevelNumber "

		Public Overridable Property RelatedSalesTerritoryGroupLevelNumber() As Integer Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.RelatedSalesTerritoryGroupLevelNumber
			Get
				' A Nothing value converts to 0 rather than failing.
				Return CType(Me.Getter("RelatedSalesTerritoryGroupLevelNumber"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Me.Setter("RelatedSalesTerritoryGroupLevelNumber", Value)
			End Set
		End Property

#End Region

#Region " BeginDate "

		Public Overridable Property BeginDate() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.BeginDate
			Get
				' A Nothing value converts to the default Date value rather than raising an error.
				Return CType(Me.Getter("BeginDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Me.Setter("BeginDate", Value)
			End Set
		End Property

#End Region

#Region " EndDate "

		''' <summary>
		''' Nothing here keeps EndDate at or after BeginDate; each setter stores its value
		''' independently of the other.
		''' </summary>
		Public Overridable Property EndDate() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.EndDate
			Get
				Return CType(Me.Getter("EndDate"), Date)
			End Get
			Set(ByVal Value As Date)
				Me.Setter("EndDate", Value)
			End Set
		End Property

#End Region

#Region " Comments "

		Public Overridable Property Comments() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.Comments
			Get
				Return CType(Me.Getter("Comments"), String)
			End Get
			Set(ByVal Value As String)
				Me.Setter("Comments", Value)
			End Set
		End Property

#End Region

#Region " AddedBy "

		''' <summary>
		''' The audit fields have no setter on this type, so callers can only read them; AddedOn,
		''' ChangedBy, ChangedOn and ConcurrencyId follow the same pattern.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.AddedBy
			Get
				Return CType(Me.Getter("AddedBy"), String)
			End Get
		End Property

#End Region

#Region " AddedOn "

		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.AddedOn
			Get
				Return CType(Me.Getter("AddedOn"), Date)
			End Get
		End Property

#End Region

#Region " ChangedBy "

		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.ChangedBy
			Get
				Return CType(Me.Getter("ChangedBy"), String)
			End Get
		End Property

#End Region

#Region " ChangedOn "

		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.ChangedOn
			Get
				Return CType(Me.Getter("ChangedOn"), Date)
			End Get
		End Property

#End Region

#Region " ConcurrencyId "

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.ConcurrencyId
			Get
				Return CType(Me.Getter("ConcurrencyId"), Long)
			End Get
		End Property

#End Region

#Region " SalesTerritory Links "

		''' <summary>
		''' The link objects are read from field names ending in Info, separate from the plain
		''' territory strings; DirectCast requires each stored value to implement
		''' ISalesForceAutomationSalesTerritory or be Nothing.
		''' </summary>
		Public Overridable ReadOnly Property RelatedSalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.RelatedSalesTerritoryInfo
			Get
				Return DirectCast(Me.Getter("RelatedSalesTerritoryInfo"), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
			End Get
		End Property

		''' <summary>
		''' Same pattern for the territory on the other side of the link.
		''' </summary>
		Public Overridable ReadOnly Property SalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy.SalesTerritoryInfo
			Get
				Return DirectCast(Me.Getter("SalesTerritoryInfo"), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
			End Get
		End Property

#End Region

	#Region " Property Descriptors "

		''' <summary>
		''' Creates a collection of PropertyDescriptors 
		''' for edited object represented by this instance.
		''' Useful for Windows Forms and Databinding.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			' Fixes the display order: after sorting, these fifteen names come first in this
			' sequence. RelatedSalesTerritoryGroupCodeString and the two Info links are not
			' listed, so if the collection contains them they follow the listed names.
			Dim names() As String = { _
				"SalesTerritoryHierarchyId", _
				"OrganizationId", _
				"OrganizationUnitId", _
				"SalesTerritory", _
				"RelatedSalesTerritory", _
				"RelatedSalesTerritoryGroupCode", _
				"RelatedSalesTerritoryGroupLevelNumber", _
				"BeginDate", _
				"EndDate", _
				"Comments", _
				"AddedBy", _
				"AddedOn", _
				"ChangedBy", _
				"ChangedOn", _
				"ConcurrencyId"}
			' Passed as a filter to GetProperties, so the request asks only for members marked
			' Bindable(True).
			Dim attributes() As Attribute = {New BindableAttribute(True)}
			' Properties are looked up on the API type that App maps to the interface, not on this
			' class directly. PropertyDescriptorCollection.Sort then returns a new collection
			' ordered by the names array.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryHierarchy)), attributes).Sort(names)

		End Function

	#End Region

	End Class


End Namespace
