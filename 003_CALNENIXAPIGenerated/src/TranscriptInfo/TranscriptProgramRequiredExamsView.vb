Namespace TranscriptInfo
	''' <summary>
	''' One row of the required exams view. Every property is read-only and reads its value through
	''' Getter, using the schema property name defined in
	''' TranscriptProgramRequiredExamsViewList.InitializeSchema.
	''' </summary>
	<Serializable()> _
	<ComponentModel.Description("Transcript Program Required Exams View")> _
	Public Class TranscriptProgramRequiredExamsView
		Inherits Core.BusinessObject
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView

	'     The following region is for overloaded constructors and initialization logic.  Constructors 
    '     may be overloaded to specify creation and retrieval rules based on specific object data
    '     requirements.  Initialization logic should be consolidated into a logical default state for 
    '     the object that does not violate any business rules when the object is in this state.
    '     Initialization logic should be abstracted into common routines that are called from constructors.
#Region "Initialization"

		''' <summary>
		''' Default constructor.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' Overloaded constructor. Specify the collection that contains this object.
		''' </summary>
		''' <param name="Container">The collection that contains this object.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection)

			' Attaches the object to a collection without loading any row data.
			MyBase.New(Container, Nothing)

		End Sub

		''' <summary>
		''' Overloaded constructor. Specify the collection that contains this object and the data to load.
		''' </summary>
		''' <param name="Container">The collection that contains this object.</param>
		''' <param name="Row">The data row to load.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

			' Attaches the object to a collection and loads its values from Row.
			MyBase.New(Container, Row)

		End Sub

		''' <summary>
		''' Overloaded constructor. Specify the schema associated to this object.
		''' </summary>
		''' <param name="Schema">The schema associated to this object.</param>
		''' <remarks></remarks>
		Public Sub New(ByVal Schema As Core.ISchema)

			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' Serialization constructor.
		''' </summary>
		''' <param name="info">Serialization info</param>
		''' <param name="context">Streaming context</param>
		''' <remarks></remarks>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
			context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		''' <summary>
		''' Specifies the collection type that contains this business object.
		''' </summary>
		''' <value></value>
		''' <returns>The type of the collection that contains this business object.</returns>
		''' <remarks>This property is used when loading the object to determine the proper collection
		''' type to load.</remarks>
		Public Overrides ReadOnly Property ContainerType() As System.Type

			Get

				' Must name the collection whose InitializeSchema defines the property names used
				' by the Getter calls below.
				Return GetType(TranscriptProgramRequiredExamsViewList)

			End Get

		End Property

#End Region

	'	The following region is used to specify property accessors. Property accessors
    '	provide property routing mechanisms used by the application framework. Standard
    '	property access should be used to implement business and validation rules for each
    '	property.  Custom property routing mechanisms may be implemented as static code if
    '	desired for database, file, and XML access, but are not recommended for user
    '	interface binding as this would bypass property validation and could circumvent
    '	business rules.  
#Region "Property Accessors"

		''' <summary>
		''' Organization Id
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property OrganizationId() As String
			Get

				' The string passed to Getter must match the schema Name exactly. Renaming only
				' one side breaks the lookup.
				Return CType(Getter("OrganizationId"), String)

			End Get
	 
		End Property

		''' <summary>
		''' Organization Unit Id
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property OrganizationUnitId() As String
			Get

				Return CType(Getter("OrganizationUnitId"), String)

			End Get
	 
		End Property

		''' <summary>
		''' Program Id
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property ProgramId() As Core.ICode
			Get

				' Getter's result is converted to ICode at run time. For a code property it is the
				' code object, not its text.
				Return Getter("ProgramId")

			End Get
	 
		End Property
		''' <summary>
		''' Program Id returned as a string (by value).
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public ReadOnly Property ProgramIdString() As String
			Get

				' The extra True argument is the only difference from ProgramId; it returns the
				' code's value as a string instead of the ICode object.
				Return CType(Getter("ProgramId", True), String)

			End Get
		End Property

		''' <summary>
		''' Exam Code
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property ExamCode() As Core.ICode
			Get

				Return Getter("ExamCode")

			End Get
	 
		End Property
		''' <summary>
		''' Exam Code returned as a string (by value).
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public ReadOnly Property ExamCodeString() As String
			Get

				Return CType(Getter("ExamCode", True), String)

			End Get
		End Property

		''' <summary>
		''' Exam Type Code
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property ExamTypeCode() As Core.ICode
			Get

				Return Getter("ExamTypeCode")

			End Get
	 
		End Property
		''' <summary>
		''' Exam Type Code returned as a string (by value).
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public ReadOnly Property ExamTypeCodeString() As String
			Get

				Return CType(Getter("ExamTypeCode", True), String)

			End Get
		End Property

		''' <summary>
		''' Description
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property Description() As String
			Get

				Return CType(Getter("Description"), String)

			End Get
	 
		End Property

		''' <summary>
		''' Exam Status Code
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property ExamStatusCode() As Core.ICode
			Get

				Return Getter("ExamStatusCode")

			End Get
	 
		End Property
		''' <summary>
		''' Exam Status Code returned as a string (by value).
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public ReadOnly Property ExamStatusCodeString() As String
			Get

				Return CType(Getter("ExamStatusCode", True), String)

			End Get
		End Property

		''' <summary>
		''' Expiration Date
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property ExpirationDate() As DateTime
			Get

				' ExpirationDate is optional in the schema. If Getter returns Nothing, CType
				' yields DateTime.MinValue, so callers cannot tell a missing date from MinValue.
				Return CType(Getter("ExpirationDate"), DateTime)

			End Get
	 
		End Property

		''' <summary>
		''' Passing Grade Code
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property PassingGradeCode() As Core.ICode
			Get

				Return Getter("PassingGradeCode")

			End Get
	 
		End Property
		''' <summary>
		''' Passing Grade Code returned as a string (by value).
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public ReadOnly Property PassingGradeCodeString() As String
			Get

				Return CType(Getter("PassingGradeCode", True), String)

			End Get
		End Property

		''' <summary>
		''' Source
		''' </summary>
		<ComponentModel.Category("Attributes")> _
		<ComponentModel.DefaultValue(CStr(Nothing))> _
		<ComponentModel.Bindable(True)> _
		<ComponentModel.RecommendedAsConfigurable(False)> _
		<ComponentModel.ReadOnly(False)> _
		Public Overridable ReadOnly Property Source() As String
			Get

				Return CType(Getter("Source"), String)

			End Get
	 
		End Property

#End Region

	'	The following region is for schema configuration for default schema attributes.  If an attribute in the
    '	schema needs to be changed from the default value, it should be overridden in the ConfigProperties
    '	region of the partial class.  
#Region "Schema Configuration (DEPRECATED)"

		''' <summary>List of property names (PropertyInfo)</summary>
		Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

			' These names set the display order of the returned descriptors and must match
			' property names. PropertyDescriptorCollection.Sort places the named entries first in
			' this order and the rest alphabetically after them, so the unlisted ...String
			' properties come last.
			Dim descriptorList() As String = {	"OrganizationId", _
									"OrganizationUnitId", _
									"ProgramId", _
									"ExamCode", _
									"ExamTypeCode", _
									"Description", _
									"ExamStatusCode", _
									"ExpirationDate", _
									"PassingGradeCode", _
									"Source"}
			' An upper bound of 0 gives a one-element array.
			Dim attributeList(0) As System.Attribute

			' Only properties marked Bindable(True) are returned. Every property above carries
			' this attribute, so removing it from one drops that property from this list.
			attributeList(0) = New ComponentModel.BindableAttribute(True)

			' Reads from the type registered for the interface, so properties added by a
			' registered subclass are included too.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView)), attributeList).Sort(descriptorList)


		End Function

#End Region

	End Class
End Namespace
