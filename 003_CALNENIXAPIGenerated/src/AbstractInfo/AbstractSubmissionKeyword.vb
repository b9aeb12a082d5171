' Represents one keyword chosen for an abstract submission, with every stored value read and
' written through the inherited Getter and Setter by property name and no fields of its own.
' KeywordCode holds the code object, while KeywordCodeString reads the same entry as text and
' writes by converting text back to a code. AbstractSubmissionInfo exposes the related submission.
' ContainerType links items to AbstractSubmissionKeywords, whose schema declares these same names,
' and PropertyDescriptors sets the order data binding uses.
Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API

Namespace AbstractInfo
	<Serializable()> _
	<System.ComponentModel.Description("Abstract Submission Keyword")> _
	Partial Public Class AbstractSubmissionKeyword 
		Inherits BusinessObject
		Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword

#Region "Class Constructors"

		' constructors
		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as DataRow)
			MyBase.New(Container, Row)
		End Sub

		' Schema constructors 
		Public Sub New(ByVal Schema as ISchema)
			MyBase.New(Schema)
		End Sub

		' deserialization constructor
		Public Sub New(ByVal info as SerializationInfo, ByVal context as StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Class Properties"

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Points at AbstractSubmissionKeywords, whose InitializeSchema defines the column
				' behind each name passed to Getter and Setter here.
				Return GetType(AbstractSubmissionKeywords)
			End Get
		End Property

		Public Overridable Property AbstractSubmissionId As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.AbstractSubmissionId
			Get
				' These name strings are the same ones declared as Name in
				' AbstractSubmissionKeywords.InitializeSchema; for example, AbstractSubmissionId
				' maps to column ABS_SUBMISSION_ID there.
				Return CType(Getter("AbstractSubmissionId"), long)
			End Get
			Set(value As long)
				Setter("AbstractSubmissionId", value)
			End Set
		End Property

		Public Overridable Property KeywordCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.KeywordCode
			Get
				Return CType(Getter("KeywordCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(value As CALNENIX.API.Core.ICode)
				Setter("KeywordCode", value)
			End Set
		End Property

		Public Property KeywordCodeString As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.KeywordCodeString
			Get
				' Reads the KeywordCode entry with True as an extra argument and casts the result
				' to String; in the schema, KeywordCode maps to column KEYWORD_CODE.
				Return CType(Getter("KeywordCode", True), string)
			End Get
			Set(value As string)
				' Looks the text up through KeywordCode.List, converts the match with ToCodeObject
				' and assigns it through the KeywordCode property, so the stored value is always
				' the code object, not the text.
				Me.KeywordCode = KeywordCode.List.Item(value).ToCodeObject
			End Set
		End Property

		Public Overridable ReadOnly Property AddedOn As date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.AddedOn
			Get
				Return CType(Getter("AddedOn"), date)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedBy As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.AddedBy
			Get
				Return CType(Getter("AddedBy"), string)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn As date Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), date)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), string)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId As long Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), long)
			End Get
		End Property

		Public Overridable ReadOnly Property AbstractSubmissionInfo As CALNENIX.API.AbstractInfo.IAbstractSubmission Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.AbstractSubmissionInfo
			Get
				' The schema declares this an association matched on AbstractSubmissionId with
				' MaxOccurs 1, so it yields at most one related submission; no setter exists.
				Return CType(Getter("AbstractSubmissionInfo"), CALNENIX.API.AbstractInfo.IAbstractSubmission)
			End Get
		End Property

		''' <summary>
		''' Together with AbstractSubmissionId this forms the composite key (key positions 1 and 2
		''' in the schema), and the schema marks it read-only on update.
		''' </summary>
		Public Overridable Property Keyword As string Implements CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword.Keyword
			Get
				Return CType(Getter("Keyword"), string)
			End Get
			Set(value As string)
				Setter("Keyword", value)
			End Set
		End Property

#End Region

#Region "Static Methods"

		Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Eight stored names in binding order; KeywordCodeString and AbstractSubmissionInfo
			' are not listed and, if they pass the Bindable filter, follow in default order.
			Dim names() As String = { _
				"AbstractSubmissionId", _
				"KeywordCode", _
				"AddedOn", _
				"AddedBy", _
				"ChangedOn", _
				"ChangedBy", _
				"ConcurrencyId", _
				"Keyword" _
				}
			' The bindable properties of the mapped concrete type come from the shared type cache
			' before Sort applies the names above.
			dim sorted As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractSubmissionKeyword)), New Attribute() {New System.ComponentModel.BindableAttribute(True)})
			Return sorted.Sort(names)
		End Function

#End Region

	End Class
End Namespace
