Namespace TranscriptInfo
	''' <summary>
	''' Collection of rows from the TRN_PROGRAM_REQUIRED_EXAMS_VW view. The item interface has only
	''' read-only properties, so this list is for loading and binding rows, not editing them.
	''' </summary>
	<Serializable()> _
	<ComponentModel.Description("A collection of Transcript Program Required Exams View objects")> _
	<ComponentModel.Bindable(True)> _
	<ComponentModel.ListBindable(True)> _
	Public Class TranscriptProgramRequiredExamsViewList
		Inherits Core.BusinessObjectCollection
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsViewList

	'	The following region is for overloaded constructors and initialization logic.  Constructors 
    '    may be overloaded to specify creation and retrieval rules based on specific object data
    '    requirements.  Initialization logic should be consolidated into a logical default state for 
    '    the object that does not violate any business rules when the object is in this state.
    '    Initialization logic should be abstracted into common routines that are called from constructors.
#Region "Initialization"

		''' <summary>
		''' Default constructor.
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()

			MyBase.New()

		End Sub

		''' <summary>
		''' This construtor is used when creating an object with a defined org id and org unit id.
		''' </summary>
		''' <param name="OrgId">A valid organization ID.</param>
		''' <param name="OrgUnitId">A valid organization unit ID.</param>
		''' <remarks></remarks>
		Public Sub New(OrgId As String, OrgUnitId As String)

			MyBase.New(OrgId, OrgUnitId)

		End Sub

		''' <summary>
		''' Default constructor. The parent object must be specified.
		''' </summary>
		''' <param name="Name">The name of the collection.</param>
		''' <param name="ParentObject">The parent object.</param>
		''' <remarks></remarks>
		Public Sub New(Name As String, ByVal ParentObject As Core.IBusinessObject)

			MyBase.New(Name, ParentObject)

		End Sub

		''' <summary>
		''' Serialization constructor.
		''' </summary>
		''' <param name="info">The serialization info.</param>
		''' <param name="context">The streaming context.</param>
		''' <remarks></remarks>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, _
			context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		''' <summary>
		''' 	Performs custom initialization of the list object.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeClass()


			'	Define a default name if one hasn't been specified.
			If Name.Length = 0 Then Name = "TranscriptProgramRequiredExamsViewList"

			'	Define schema object.
			CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo

			''  Define loadable interface and implementation type.
			_ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsViewList)
			' The concrete list type is looked up from the interface rather than taken as this
			' class, so loaders create whatever implementation is registered. _ListInterface must
			' be assigned before this call.
			_ListType = App.GetAPITypeForInterface(_ListInterface)

			''  Define item loadable interface and implementation type.
			_ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView)
			' The item type is looked up the same way. PropertyDescriptors below resolves the item
			' type by the same call, so the two stay consistent with whatever type is registered.
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

#End Region

	'	The following region is for object indexors.  These indexors may be
    '	used to provide access to objects within the collection by index or
    '	other parameters.  Indexors may also be used to provide read-only access
    '	to deleted objects maintained by the collection.
#Region "Object Indexors"

		''' <summary>
		''' 	Returns a reference to an objec in the list by its relative position within
        '''		the lists.
		''' </summary>
		<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1043:UseIntegralOrStringArgumentForIndexers")> _
		Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView

			Get

				'	Make sure we don't fall off the end of the collection.
				If nIndex >= 0 And nIndex < Items.Count Then

					'	Return the object requested.
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView)

				End If

				'	It wasn't valid to be here.  This is an error condition, so we simply return nothing.
				Return Nothing

			End Get

		End Property

#End Region

#Region "Data Retrieval Methods"

#End Region

	'    The following region is for aggregators.  Aggregators provide collections with a variety
    '	optimized mechanisms to load items and/or add items.  Aggregators should retain
    '	the common prefix of 'Add'.  If filtered data retrieval methods are also
    '	provided, those methods should have the common prefix of 'Get'.  Each aggregator or data retrieval
    '	method should have one or more overloads to provided filtering criteria supporting those object
    '	properties defined as filters.
#Region "Aggregators"

		''' Inserted code for aggregating Transcript Program Required Exams View
		Public Function Add(Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView) As Integer

			MyBase.Add(Item)

			' Assumes MyBase.Add appends to the end, so the new item's index is Count - 1. Adding
			' to an empty list returns 0; adding to a list of 3 items returns 3.
			Return Count - 1

		End Function

#End Region

	'	The following region is for object factories.  Factories provide mechanisms
    '	necessary to add new objects to the list or create standalone objects.
    '	Factories should be named with a common prefix of 'AddNew'.  Standalone object
    '	factories should be named with a common prefix of 'Create.
    '   Object factories will automatically create a new object instance
    '	and add it to the list. The object factory should then
    '	return the type of the new object when created.
#Region "Object Factories"
		''' <summary>
		''' Creates an item and adds it to this list in one step, unlike CreateNew.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView

			Return MyBase.AddNew
		End Function

		Public Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView

			Dim Item As CALNENIX.API.Core.IBusinessObject

			' The object created here is not added to this list; pass it to Add if it belongs in
			' the list.
			Item = BaseCreateNew()
			' Marks the object as new, since it was built here rather than loaded.
			Item.IsNewObjectFlag = True

			' IBusinessObject is narrowed to the item interface at run time. An object that does
			' not implement that interface raises InvalidCastException here.
			Return Item

		End Function

#End Region

	'	The following region is for Remove methods.  Remove methods ensure the business object
    '	collection is properly validated for rules that may involve inter-object dependencies
    '	that must be checked before removing an object.  Invalid removals should be handled
    '	by throwing application-specific exceptions that should be caught by the UI and
    '	presented to the user.
#Region "Remove Methods"

		Public Sub Remove(Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView)

			MyBase.Remove(Item)

		End Sub

#End Region

	'	The following region is for object schema definitions. Schema are used to define the
    '   properties and attributes associated to a business object.  The System.ComponentModel
    '   namespace should be used to define attributes for each property. The following attributes
    '	should be defined, but not necessarily is limited to, conform to the app framework:
    '   	<Category(),Description()> - Used to identify the category and description 
    '		of the specific property.
    '		<DefaultValue()> - Allows a default value to be supplied for the specific property
    '		<ReadOnly()> - Defines the property as read-only if True
    '		<RecommendedAsConfigurable> - Defines a property as configurable (if True)
    '		<Browsable()> - The property will be visible in a property grid if True
    '	Additional attributes should be defined to incorporate property capabilities not
    '   defined in the standard attributes above.  The System.ComponentModel.TypeConverter 
    '	should be defined as necessary to support the specific property type.
#Region "Database Configuration"

		''' <summary>
        '''     Loads the database schema for this object.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeSchema()

			' Builds the single schema that maps each property name to its view column. The Name
			' values must match the strings the item class passes to Getter, and the ColumnName
			' values must match the view.
			Dim cSchema As Core.ISchema
			Dim pOrganizationId As New Core.StringValuePropertyInfo
			Dim pOrganizationUnitId As New Core.StringValuePropertyInfo
			Dim pDescription As New Core.StringValuePropertyInfo
			Dim pExpirationDate As New Core.DateValuePropertyInfo
			Dim pSource As New Core.StringValuePropertyInfo
			Dim pProgramId As New Core.CodePropertyInfo
			Dim pExamCode As New Core.CodePropertyInfo
			Dim pExamTypeCode As New Core.CodePropertyInfo
			Dim pExamStatusCode As New Core.CodePropertyInfo
			Dim pPassingGradeCode As New Core.CodePropertyInfo

			' cSchema.Name below reads _ListInterface.FullName, so InitializeClass must have set
			' _ListInterface before this runs. Otherwise FullName raises NullReferenceException.
			cSchema = New Core.Schema

			'	Specify the interface name that this schema describes.
			cSchema.Name = _ListInterface.FullName
			cSchema.ItemCaption = "Transcript Program Required Exams View"
			cSchema.TableName = "TRN_PROGRAM_REQUIRED_EXAMS_VW"
			' The source is a view, not a table, which fits the item exposing no setters.
			cSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

			'	Include property information children.

			' OrganizationId
			With pOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

				.Caption = "Organization Id"
				.Description = "This value property displays the organization ID."
		
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000

				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
				.TypeRef = "varchar"
			End With

			cSchema.Add(pOrganizationId)

			' OrganizationUnitId
			With pOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Org Unit ID."
		
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000

				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
				.TypeRef = "varchar"
			End With

			cSchema.Add(pOrganizationUnitId)

			' Description
			With pDescription
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

				.Caption = "Description"
				.Description = "This value property displays the description."
		
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 50

				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With

			cSchema.Add(pDescription)

			' ExpirationDate
			With pExpirationDate
				.Name = "ExpirationDate"
				.ColumnName = "EXPIRATION_DATE"
				.Type = GetType(DateTime)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

				.Caption = "Expiration Date"
				.Description = "This value property displays the expiration date."
		
				' Unlike the organization and description columns, ExpirationDate is not marked
				' required, so rows may come back without a date.
				.IsValueType = True

				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
				.TypeRef = "datetime"
			End With

			cSchema.Add(pExpirationDate)

			' Source
			With pSource
				.Name = "Source"
				.ColumnName = "SOURCE"
				.Type = GetType(String)
				.PropertyType = Enumerations.PropertyTypeEnum.ValueProperty

				.Caption = "Source"
				.Description = "This value property displays the source."
		
				.IsValueType = True
				' Source is optional as well. Only the organization, description, program and exam
				' columns are required.
				.MaxLength = 8000

				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
				.TypeRef = "varchar"
			End With

			cSchema.Add(pSource)

			' ProgramId
			With pProgramId
				.Name = "ProgramId"
				.ColumnName = "PROGRAM_ID"
			.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Program Id"
				.Description = "This code property displays the Program ID code."
				
				' Required here and for ExamCode. The exam type, status and passing grade codes
				' have no IsRequired and may be empty.
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
			' The "Type" parameter names the code type used to look up values for this column.
			' Each code property uses its own type.
			.Parameters.Add(New Core.CodeParameter("Type", "PROGRAM_ID", False))
			End With

			cSchema.Add(pProgramId)

			' ExamCode
			With pExamCode
				.Name = "ExamCode"
				.ColumnName = "EXAM_CODE"
			.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Exam Code"
				.Description = "This code property displays the Exam code."
				
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
			.Parameters.Add(New Core.CodeParameter("Type", "EXAM", False))
			End With

			cSchema.Add(pExamCode)

			' ExamTypeCode
			With pExamTypeCode
				.Name = "ExamTypeCode"
				.ColumnName = "EXAM_TYPE_CODE"
			.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Exam Type Code"
				.Description = "This code property displays the Exam Type code."
				
				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
			.Parameters.Add(New Core.CodeParameter("Type", "EXAM_TYPE", False))
			End With

			cSchema.Add(pExamTypeCode)

			' ExamStatusCode
			With pExamStatusCode
				.Name = "ExamStatusCode"
				.ColumnName = "EXAM_STATUS_CODE"
			.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Exam Status Code"
				.Description = "This code property displays the Exam Status code."
				
				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
			.Parameters.Add(New Core.CodeParameter("Type", "EXAM_STATUS", False))
			End With

			cSchema.Add(pExamStatusCode)

			' PassingGradeCode
			With pPassingGradeCode
				.Name = "PassingGradeCode"
				.ColumnName = "PASSING_GRADE_CODE"
			.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(Core.AppCode)
				.Caption = "Passing Grade Code"
				.Description = "This code property displays the Passing Grade code."
				
				.AccessModifier = Enumerations.AccessModifiers.ProtectedAccess
			.Parameters.Add(New Core.CodeParameter("Type", "PASSING_GRADE", False))
			End With

			cSchema.Add(pPassingGradeCode)

			' The schema is added only after every property is in place, so it is complete when
			' registered.
			Me.Schemas.Add(cSchema)

		End Sub

		''' <summary>List of property names (PropertyInfo) of the item type.</summary>
		Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

			' Resolves the registered item type rather than naming
			' TranscriptProgramRequiredExamsView directly, so a registered subclass supplies its
			' own descriptors.
			Dim descriptorMethod As System.Reflection.MethodInfo
			Dim itemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramRequiredExamsView))

			' FlattenHierarchy lets an inherited public Shared PropertyDescriptors be found. If
			' the type has more than one public Shared overload with this name, GetMethod raises
			' AmbiguousMatchException.
			descriptorMethod = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

			If descriptorMethod Is Nothing Then
				' Without such a method, every public property of the type is returned, with no
				' filtering and no sort order.
				Return ComponentModel.TypeDescriptor.GetProperties(itemType)
			End If

			' Invoked with no target because the method is Shared, and with no arguments, so the
			' method must take no parameters.
			Return CType(descriptorMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)

		End Function

#End Region

	End Class
End Namespace
