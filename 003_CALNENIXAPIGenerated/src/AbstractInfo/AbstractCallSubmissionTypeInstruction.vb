Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Attributes
Imports CALNENIX.API.Utils
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace AbstractInfo
	''' <summary>
	''' One instruction attached to a call's submission type. Every value goes through the base
	''' Getter and Setter by property name, so each name string here must match the property name
	''' and the list in PropertyDescriptors.
	''' </summary>
	<Serializable()> _
	<Description("Abstract Call Submission Type Instruction")> _
	Public Class AbstractCallSubmissionTypeInstruction
		Inherits BusinessObject
		Implements IAbstractCallSubmissionTypeInstruction

#Region " Public Enums "

#End Region

#Region " Private variables "

#End Region

#Region " Constructors and initializers "

		Public Sub New(Container As IBusinessObjectCollection)
			' Passes Nothing as the data row, so the object starts with no backing row.
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
			' Binds the object to an existing data row inside the given collection.
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			' Required for binary serialization, because the class is marked Serializable.
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Property overrides "

		''' <summary>
		''' Returns the object's owning class type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				' The collection type that holds these objects is
				' AbstractCallSubmissionTypeInstructions.
				Return GetType(AbstractCallSubmissionTypeInstructions)
			End Get
		End Property

#End Region

#Region " Property Accessors "

		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		 Public Overridable Property AbstractCallSubmissionTypeInstructionId As Int64
			Get
				' If Getter returns Nothing, CType gives 0 rather than Nothing, so an unset id
				' reads as 0.
				Return CType(Getter("AbstractCallSubmissionTypeInstructionId"), Int64)
			End Get
			Set(Value As Int64)
				Setter("AbstractCallSubmissionTypeInstructionId", Value)
			End Set
		End Property

#Region " System Properties "


		''' <summary>
		''' Gets or sets the OrganizationId backing field.
		''' </summary>
		'''<remarks>
		''' System property Organization ID.
		'''</remarks>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property OrganizationId As String
			Get
				Return CType(Me.Getter("OrganizationId"), String)
			End Get
			Set(value As String)
				Me.Setter("OrganizationId", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the OrganizationUnitId backing field.
		''' </summary>
		'''<remarks>
		''' System property Organization Unit ID.
		'''</remarks>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property OrganizationUnitId As String
			Get
				Return CType(Me.Getter("OrganizationUnitId"), String)
			End Get
			Set(value As String)
				Me.Setter("OrganizationUnitId", value)
			End Set
		End Property
#End Region

#Region " Business Properties "


		''' <summary>
		''' Gets or sets the AbstractCallCode backing field.
		''' </summary>
		'''<remarks>
		''' This attribute identifies the call to which the instruction belongs.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Identifiers)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property AbstractCallCode As String
			Get
				Return CType(Me.Getter("AbstractCallCode"), String)
			End Get
			Set(value As String)
				Me.Setter("AbstractCallCode", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the SubmissionTypeCode backing field.
		''' </summary>
		'''<remarks>
		''' This attribute identifies the submission type to which the instruction belongs.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Identifiers)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property SubmissionTypeCode As String
			Get
				Return CType(Me.Getter("SubmissionTypeCode"), String)
			End Get
			Set(value As String)
				Me.Setter("SubmissionTypeCode", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the InstructionTypeCode backing field.
		''' </summary>
		'''<remarks>
		''' This attribute identifies the instruction sent to abstracters/presenters during the call.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Identifiers)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property InstructionTypeCode As ICode
			Get
				' Holds a code object, not text. InstructionTypeCodeString gives string access to
				' the same field.
				Return CType(Me.Getter("InstructionTypeCode"), ICode)
			End Get
			Set(value As ICode)
				Me.Setter("InstructionTypeCode", value)
			End Set
		End Property


		''' <summary>
		''' Overloads the InstructionTypeCode as a string in case it is a codeset or codeset item.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		<Utils.LocalHeading(GroupId.Identifiers)> _
		Public Property InstructionTypeCodeString() As String
			Get
				' Reads the same InstructionTypeCode field through the Getter overload that takes
				' a second argument.
				Return CType(Me.Getter("InstructionTypeCode",True), String)
			End Get
			Set(value As String)
				' Looks up the string in the list of the code object already held.
				' InstructionTypeCode must therefore be set first, or this line fails on Nothing.
				Me.InstructionTypeCode = Me.InstructionTypeCode.List(value).ToCodeObject
			End Set
		End Property

		''' <summary>
		''' Gets or sets the Language backing field.
		''' </summary>
		'''<remarks>
		''' This attribute identifies the instruction sent to abstracters/presenters during the call.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Main)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property Language As String
			Get
				Return CType(Me.Getter("Language"), String)
			End Get
			Set(value As String)
				Me.Setter("Language", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the InstructionCaptionText backing field.
		''' </summary>
		'''<remarks>
		''' This attribute provides a caption for the instruction.<para>Example: <b>Language Editing</b></para>
		'''</remarks>
		<Utils.LocalHeading(GroupId.Main)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property InstructionCaptionText As String
			Get
				Return CType(Me.Getter("InstructionCaptionText"), String)
			End Get
			Set(value As String)
				Me.Setter("InstructionCaptionText", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the InstructionText backing field.
		''' </summary>
		'''<remarks>
		''' This attribute provides instructions that are sent to abstracters and authors when they receive abstract and paper templates.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Main)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property InstructionText As String
			Get
				Return CType(Me.Getter("InstructionText"), String)
			End Get
			Set(value As String)
				Me.Setter("InstructionText", value)
			End Set
		End Property
		''' <summary>
		''' Gets or sets the Comments backing field.
		''' </summary>
		'''<remarks>
		''' This Attribute provides any additional development/implementation information relating to the instruction.
		'''</remarks>
		<Utils.LocalHeading(GroupId.Main)> _
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable Property Comments As String
			Get
				Return CType(Me.Getter("Comments"), String)
			End Get
			Set(value As String)
				Me.Setter("Comments", value)
			End Set
		End Property
#End Region

#Region " Audit Properties "
		''' <summary>
		''' Gets the AddedOn record.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable ReadOnly Property AddedOn() As DateTime
			Get
				' If Getter returns Nothing, CType yields DateTime.MinValue, so an unset date
				' can't be told from the minimum date.
				Return CType(Me.Getter("AddedOn"), DateTime)
			End Get
		End Property 
		''' <summary>
		''' Gets the AddedBy record.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable ReadOnly Property AddedBy() As String
			Get
				Return CType(Me.Getter("AddedBy"), String)
			End Get
		End Property 
		''' <summary>
		''' Gets the ChangedOn record.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable ReadOnly Property ChangedOn() As DateTime
			Get
				Return CType(Me.Getter("ChangedOn"), DateTime)
			End Get
		End Property 
		''' <summary>
		''' Gets the ChangedBy record.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable ReadOnly Property ChangedBy() As String
			Get
				Return CType(Me.Getter("ChangedBy"), String)
			End Get
		End Property 
		''' <summary>
		''' Gets the concurrencyId record.
		''' </summary>
		<System.Xml.Serialization.XmlIgnoreAttribute()> _
		Public Overridable ReadOnly Property ConcurrencyId() As Int64
			Get
				' There is no setter, so this class never changes the concurrency value.
				Return CType(Me.Getter("ConcurrencyId"), Int64)
			End Get
		End Property  

#End Region

#End Region

#Region " Shared schema properties "

		''' <summary>
		''' Returns the bindable properties of the type mapped to the interface, ordered by the name
		''' list below.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim list As PropertyDescriptorCollection = Nothing

			' Must control order in which properties declared
			Dim sList() As String = {
				"AbstractCallSubmissionTypeInstructionId",
				"OrganizationId",
				"OrganizationUnitId",
				"AbstractCallCode",
				"SubmissionTypeCode",
				"InstructionTypeCode",
				"Language",
				"InstructionCaptionText",
				"InstructionText",
				"Comments",
				"AddedOn",
				"AddedBy",
				"ChangedOn",
				"ChangedBy",
				"ConcurrencyId"
			}

			' A single filter attribute: only properties marked Bindable(True) are returned.
			Dim attributes(0) As [Attribute]

			attributes(0) = New BindableAttribute(True)
			' Reads properties from the configured type for the interface, which may be a
			' subclass, not necessarily this class.
			list = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractCallSubmissionTypeInstruction)), attributes)

			' Sort orders the result by sList, so renaming a property means renaming it in that
			' list too.
			Return list.Sort(sList)

		End Function

#End Region

	End Class
End Namespace
