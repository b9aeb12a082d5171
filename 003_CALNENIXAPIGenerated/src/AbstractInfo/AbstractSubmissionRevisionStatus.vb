' Compiles only when the project type is not CompactFramework, and defines a business object for
' one abstract submission revision status row. Each property reads or writes a named value through
' the inherited Getter and Setter, so storage and schema lookup live in BusinessObject rather than
' here. ContainerType links each item to the AbstractSubmissionRevisionStatuses collection. The
' shared PropertyDescriptors function gives binding code the bindable properties of the API type
' mapped to the interface, in a fixed column order.
#If _MyType <> "CompactFramework" Then
Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX
Imports CALNENIX.Shared

Namespace AbstractInfo


	''' <summary>
	''' One status row for one revision. Each getter and setter key must equal a schema property
	''' Name exactly, or the value is not found.
	''' </summary>
	<System.Serializable()> _
	<System.ComponentModel.Description("Abstract Submission Revision Status")> _
	Public Class AbstractSubmissionRevisionStatus
		Inherits BusinessObject
		Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus

#Region " Constructors "

		''' <summary>
		''' All five constructors only forward their arguments to the matching BusinessObject
		''' constructor and add no state of their own.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so the base gets a container but no DataRow, unlike the
			' overload below that takes one.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This signature is the one .NET serialization uses to rebuild an object from
		''' SerializationInfo, and the base constructor restores the data.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " IGA Methods implementations "

#Region " Object properties "

		''' <summary>
		''' This ties the item to its collection type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(AbstractSubmissionRevisionStatuses)
			End Get
		End Property

		Public Overridable Property RevisionId() As Long Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.RevisionId
			Get
				' CType converts the boxed value that Getter returns. If that value is Nothing,
				' the result is 0 for Long and Integer, False for Boolean and the default Date. A
				' value that cannot convert raises InvalidCastException.
				Return CType(Getter("RevisionId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("RevisionId", Value)
			End Set
		End Property

		Public Overridable Property AbstractSubmissionId() As Long Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.AbstractSubmissionId
			Get
				Return CType(Getter("AbstractSubmissionId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("AbstractSubmissionId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.MasterCustomerId
			Get
				' For String properties CType passes Nothing through unchanged, so callers must
				' allow for a null MasterCustomerId, Comments, AddedBy or ChangedBy.
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property Comments() As String Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
			Set(ByVal Value As String)
				Setter("Comments", Value)
			End Set
		End Property

		''' <summary>
		''' The audit and concurrency values have no setter here, so callers can only read them.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.AddedOn
			Get
				' A stored Nothing reads back as the default Date and raises no error, so an unset
				' AddedOn cannot be told apart here from that date.
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As Date Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy() As String Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		Public Overridable Property CurrentFlag() As Boolean Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.CurrentFlag
			Get
				Return CType(Getter("CurrentFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("CurrentFlag", Value)
			End Set
		End Property

		Public Overridable Property AdminFlag() As Boolean Implements API.AbstractInfo.IAbstractSubmissionRevisionStatus.AdminFlag
			Get
				Return CType(Getter("AdminFlag"), Boolean)
			End Get
			Set(ByVal Value As Boolean)
				Setter("AdminFlag", Value)
			End Set
		End Property

#End Region

#End Region

#Region " Property Descriptors "

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim PropertyList() As String
			' This is a one-element array, since upper bound 0 gives a single slot, and it holds
			' the single attribute filter set below.
			Dim AttributeList(0) As Attribute

			' The upper bound is 11, which gives 12 slots. A new property needs this bound and the
			' list below updated together.
			ReDim PropertyList(11)
			' Sort orders the descriptors by these strings, so each must match a property name
			' exactly. For example, index 10 must read CurrentFlag for that column to land
			' eleventh.
			PropertyList(0) = "RevisionId"
			PropertyList(1) = "AbstractSubmissionId"
			PropertyList(2) = "MasterCustomerId"
			PropertyList(3) = "SubCustomerId"
			PropertyList(4) = "Comments"
			PropertyList(5) = "AddedOn"
			PropertyList(6) = "ChangedOn"
			PropertyList(7) = "AddedBy"
			PropertyList(8) = "ChangedBy"
			PropertyList(9) = "ConcurrencyId"
			PropertyList(10) = "CurrentFlag"
			PropertyList(11) = "AdminFlag"
			' Only properties carrying Bindable(True) are returned.
			AttributeList(0) = New System.ComponentModel.BindableAttribute(True)
			' The result is sorted in PropertyList order, so grid columns follow this sequence
			' rather than declaration order.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.AbstractInfo.IAbstractSubmissionRevisionStatus)), AttributeList).Sort(PropertyList)
		End Function

#End Region

	End Class

End Namespace
#End If
