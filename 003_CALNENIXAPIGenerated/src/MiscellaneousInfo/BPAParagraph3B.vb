' A business record whose properties each read and write a named field through the base class's
' Getter and Setter, so no values are held in fields of its own. The constructors pass a container
' collection, a data row, a schema or serialized state straight to BusinessObject, which owns the
' storage. ContainerType links the record to its BPAParagraph3Bs collection. The code-valued
' qualification method has a string companion that converts text through the code's list before
' storing it. PropertyDescriptors gives binding code a fixed column order for the type registered
' against IBPAParagraph3B.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MiscellaneousInfo
Imports CALNENIX.Shared
Imports CALNENIX.API

Namespace MiscellaneousInfo
	''' <summary>
	''' BPA Paragraph 3B
	''' </summary>
	<Serializable(), Description("BPA Paragraph 3B")> _
	Public Class BPAParagraph3B
		Inherits BusinessObject
		Implements IBPAParagraph3B

		''' <summary>
		''' Builds an object with no container, row or schema, leaving every default to the base
		''' class.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object belongs to a container but is not yet bound to
		''' any row data.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Hands the row to the base class, and the Getter and Setter calls below work against it.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Lets the base class set up its field layout from a schema rather than from a container.
		''' </summary>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' The deserialization path: the stored state goes to the base class, which rebuilds the
		''' fields that Getter reads.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Tells the base class which collection type holds these objects.
				Return GetType(BPAParagraph3Bs)
			End Get
		End Property

#Region "Properties"

#Region "Properties (IBPAParagraph3B)"
		''' <summary>
		''' OrganizationId <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property OrganizationId As String Implements IBPAParagraph3B.OrganizationId
			Get
				' The string key must match the name passed to Setter and the entry in
				' PropertyDescriptors, or reads, writes and binding would refer to different
				' fields. Getter's result is converted to the declared return type.
				Return Getter("OrganizationId")
			End Get
			Set(Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		''' <summary>
		''' OrganizationUnitId <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property OrganizationUnitId As String Implements IBPAParagraph3B.OrganizationUnitId
			Get
				Return Getter("OrganizationUnitId")
			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		''' <summary>
		''' Publication <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property Publication As String Implements IBPAParagraph3B.Publication
			Get
				Return Getter("Publication")
			End Get
			Set(Value As String)
				Setter("Publication", Value)
			End Set
		End Property

		''' <summary>
		''' StatementDate <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property StatementDate As System.DateTime Implements IBPAParagraph3B.StatementDate
			Get
				' The stored value is converted to DateTime on return, so what the base class
				' holds for this key must be convertible.
				Return Getter("StatementDate")
			End Get
			Set(Value As System.DateTime)
				Setter("StatementDate", Value)
			End Set
		End Property


		''' <summary>
		''' IssueSeq <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property IssueSeq As Long Implements IBPAParagraph3B.IssueSeq
			Get
				' Read and written as a Long under the "IssueSeq" key.
				Return Getter("IssueSeq")
			End Get
			Set(Value As Long)
				Setter("IssueSeq", Value)
			End Set
		End Property

		''' <summary>
		''' QualificationMethodCode <para/>
		''' </summary>
		Public Overridable Property QualificationMethodCode As ICode Implements IBPAParagraph3B.QualificationMethodCode
			Get
				' Stores the code object itself, while QualificationMethodCodeString below exposes
				' the same field as text.
				Return Getter("QualificationMethodCode")
			End Get
			Set(Value As ICode)
				Setter("QualificationMethodCode", Value)
			End Set
		End Property

		''' <summary>
		''' This property is not Overridable, and it is absent from the PropertyDescriptors name
		''' list.
		''' </summary>
		Public Property QualificationMethodCodeString As String Implements IBPAParagraph3B.QualificationMethodCodeString
			Get
				' Reads the same "QualificationMethodCode" field as the typed property, with the
				' extra True argument, so the two properties always share one stored value.
				Return Getter("QualificationMethodCode", True)
			End Get
			Set(Value As String)
				' Calls List on the current code object to look up Value and turn the match into a
				' code object. It then assigns through the typed property, so the write still goes
				' through Setter. This needs QualificationMethodCode to hold a code object before
				' the string is set.
				Me.QualificationMethodCode = Me.QualificationMethodCode.List(Value).ToCodeObject()
			End Set
		End Property

		''' <summary>
		''' QualifiedWithin1YR <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property QualifiedWithin1YR As Decimal Implements IBPAParagraph3B.QualifiedWithin1YR
			Get
				' The 1, 2 and 3 year qualified counts and the two totals are separate Decimal
				' fields, and nothing here derives one from another.
				Return Getter("QualifiedWithin1YR")
			End Get
			Set(Value As Decimal)
				Setter("QualifiedWithin1YR", Value)
			End Set
		End Property

		''' <summary>
		''' QualifiedWithin2YR <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property QualifiedWithin2YR As Decimal Implements IBPAParagraph3B.QualifiedWithin2YR
			Get
				Return Getter("QualifiedWithin2YR")
			End Get
			Set(Value As Decimal)
				Setter("QualifiedWithin2YR", Value)
			End Set
		End Property

		''' <summary>
		''' QualifiedWithin3YR <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property QualifiedWithin3YR As Decimal Implements IBPAParagraph3B.QualifiedWithin3YR
			Get
				Return Getter("QualifiedWithin3YR")
			End Get
			Set(Value As Decimal)
				Setter("QualifiedWithin3YR", Value)
			End Set
		End Property

		''' <summary>
		''' TotalQualifiedPaid <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property TotalQualifiedPaid As Decimal Implements IBPAParagraph3B.TotalQualifiedPaid
			Get
				Return Getter("TotalQualifiedPaid")
			End Get
			Set(Value As Decimal)
				Setter("TotalQualifiedPaid", Value)
			End Set
		End Property

		''' <summary>
		''' TotalQualifiedNonPaid <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property TotalQualifiedNonPaid As Decimal Implements IBPAParagraph3B.TotalQualifiedNonPaid
			Get
				Return Getter("TotalQualifiedNonPaid")
			End Get
			Set(Value As Decimal)
				Setter("TotalQualifiedNonPaid", Value)
			End Set
		End Property

		''' <summary>
		''' QualificationSource <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property QualificationSource As String Implements IBPAParagraph3B.QualificationSource
			Get
				Return Getter("QualificationSource")
			End Get
			Set(Value As String)
				' Plain string field, written through Setter like the others.
				Setter("QualificationSource", Value)
			End Set
		End Property
#End Region

#Region "Properties (IBPAInfoIssue)"
		''' <summary>
		''' IssueDate <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property IssueDate As System.DateTime Implements IBPAInfoIssue.IssueDate
			Get
				' Implements IBPAInfoIssue.IssueDate rather than an IBPAParagraph3B member, but it
				' is stored under its own key the same way.
				Return Getter("IssueDate")
			End Get
			Set(Value As System.DateTime)
				Setter("IssueDate", Value)
			End Set
		End Property


#End Region

#Region "Properties (IBusinessObject)"
		''' <summary>
		''' JobId <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable Property JobId As Long Implements IBPAParagraph3B.JobId
			Get
				' One of the Bindable(True) properties, so it carries the attribute that
				' PropertyDescriptors asks for.
				Return Getter("JobId")
			End Get
			Set(Value As Long)
				Setter("JobId", Value)
			End Set
		End Property

		''' <summary>
		''' RowNumber <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable Property RowNumber As Decimal Implements IBPAParagraph3B.RowNumber
			Get
				' Decimal row position, read and written through the same key mechanism.
				Return Getter("RowNumber")
			End Get
			Set(Value As Decimal)
				Setter("RowNumber", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable ReadOnly Property AddedBy As String Implements IBPAParagraph3B.AddedBy
			Get
				' Has no setter here, so the value can only come from what the base class already
				' holds.
				Return Getter("AddedBy")
			End Get
		End Property

		''' <summary>
		''' AddedOn <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IBPAParagraph3B.AddedOn
			Get
				Return Getter("AddedOn")
			End Get
		End Property

		''' <summary>
		''' ChangedBy <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable ReadOnly Property ChangedBy As String Implements IBPAParagraph3B.ChangedBy
			Get
				Return Getter("ChangedBy")
			End Get
		End Property

		''' <summary>
		''' ChangedOn <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IBPAParagraph3B.ChangedOn
			Get
				Return Getter("ChangedOn")
			End Get
		End Property

		''' <summary>
		''' ConcurrencyId <para/>
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		<Bindable(True)> _
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements IBPAParagraph3B.ConcurrencyId
			Get
				' Read-only, like the other audit fields; its value is whatever the base class
				' supplies.
				Return Getter("ConcurrencyId")
			End Get
		End Property

#End Region

#End Region

#Region "Methods"

		''' <summary>
		''' Gets the bindable PropertyDescriptorCollection for this type, sorted in a fixed property order.
		''' </summary>
		''' <returns></returns>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' New String(19) gives 20 slots, indexed 0 to 19, one for each assignment below.
			' Adding a property means raising this bound and adding its name.
			Dim propertyNames = New String(19) {}
			' A one-element array holding the single attribute passed to GetProperties.
			Dim attributes = New System.Attribute(0) {}
			' The order of these names becomes the order of the returned descriptors, so index 0
			' comes first in any bound view.
			propertyNames(0) = "OrganizationId"
			propertyNames(1) = "OrganizationUnitId"
			propertyNames(2) = "Publication"
			propertyNames(3) = "StatementDate"
			propertyNames(4) = "IssueSeq"
			propertyNames(5) = "QualificationMethodCode"
			propertyNames(6) = "QualifiedWithin1YR"
			propertyNames(7) = "QualifiedWithin2YR"
			propertyNames(8) = "QualifiedWithin3YR"
			propertyNames(9) = "TotalQualifiedPaid"
			propertyNames(10) = "TotalQualifiedNonPaid"
			propertyNames(11) = "QualificationSource"
			propertyNames(12) = "IssueDate"
			propertyNames(13) = "JobId"
			propertyNames(14) = "RowNumber"
			propertyNames(15) = "AddedBy"
			propertyNames(16) = "AddedOn"
			propertyNames(17) = "ChangedBy"
			propertyNames(18) = "ChangedOn"
			propertyNames(19) = "ConcurrencyId"
			' Bindable(True) is the attribute handed to GetProperties together with the type.
			attributes(0) = New BindableAttribute(True)

			' This is a Shared method with no instance, so the type is found by asking the app
			' which API type is registered for IBPAParagraph3B. That type may be something other
			' than this class.
			Dim propertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IBPAParagraph3B)), attributes)
			' PropertyDescriptorCollection.Sort with a name array returns a new collection whose
			' named descriptors come first, in the order of propertyNames.
			Return propertyDescriptorCollection.Sort(propertyNames)
		End Function

#End Region

	End Class
End Namespace
