' Defines a typed, data-bindable collection of transcript exam objects on top of the shared
' BusinessObjectCollection base. InitializeClass names the list and resolves the concrete list and
' item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then
' builds the metadata that maps each exam property to a column of the TRN_EXAM table, and declares
' ten child lists joined on organization, org unit and exam code. InitializeSchema reads
' _ListInterface, which InitializeClass sets, so class initialization must already have run when
' the schema is built. The three-key Fill overload loads the list by resetting the base Filter,
' adding those same three key values and calling the base Fill. The typed Item, Add, AddNew,
' CreateNew and Remove members pass through to the base and cast its results to ITranscriptExam.
Imports CALNENIX.API.Core

Namespace TranscriptInfo

<Serializable(), System.ComponentModel.Description("A collection of TranscriptExam objects."), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)> _
Public Class TranscriptExams
   Inherits BusinessObjectCollection
   Implements CALNENIX.API.TranscriptInfo.ITranscriptExams

#Region " Constructors and Initialization "
	''' <summary>
	''' Parameterless form: it only calls the base constructor and supplies no organization, name or
	''' parent.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes the organization and org unit pair to the base constructor unchanged; any use of
	''' these values happens there.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	''' <summary>
	''' Passes the collection name and owning object to the base. InitializeClass replaces Name with
	''' "TranscriptExams" only when Name is empty, so a non-empty name set here is not overwritten
	''' by that default.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

	''' <summary>
	''' Deserialization constructor matching the Serializable attribute on the class; the formatter
	''' calls it, and all restoring of state is left to the base.
	''' </summary>
	Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the name, namespace and list and item types that the rest of the class depends on.
	''' InitializeSchema uses _ListInterface.FullName as the schema name, and the typed members cast
	''' to the item interface resolved here.
	''' </summary>
	Protected Overrides Sub InitializeClass()

#Region "Initialize Interface and Type"
		' Applies the default name only when none was given, so a name passed through the name and
		' parent constructor is kept.
		If Me.Name.Length = 0 Then Me.Name = "TranscriptExams"
		CALNENIXNamespace = Enumerations.NamespaceEnum.TranscriptInfo
		_ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
		' The concrete list type is looked up from the interface and not named directly, so this
		' class only states the interface and leaves the mapping to App.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
		' The item type is resolved the same way; items that the base creates or returns are later
		' cast to ITranscriptExam, so this mapping must yield a type that implements that
		' interface.
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
#End Region

	End Sub

#End Region

#Region " Object Properties "
	''' <summary>
	''' Returns Nothing for an index outside 0 to Count - 1 and does not throw. For example, with 3
	''' items, indexes 0 to 2 return exams, while -1 or 3 return Nothing, so callers must check the
	''' result.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.Item
		Get
			If nIndex >= 0 And nIndex < Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptExam)
			Return Nothing
		End Get
	End Property
#End Region

#Region " Object Methods "
	''' <summary>
	''' Loads the exams that match one organization, org unit and exam code. The filter names are
	''' the schema property names with key positions 1, 2 and 3. Together they form the full
	''' composite key.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal ExamCode As String) Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.Fill
		' Clears criteria left by an earlier fill. Without this, a second call would add its three
		' values on top of the old ones.
		Filter.Reset()
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("ExamCode", ExamCode)
		' Runs the base parameterless Fill, which reads the Filter built above to fetch the
		' matching rows.
		Fill()
	End Sub

	''' <summary>
	''' Hides the base Add with a version typed to ITranscriptExam, so the interface contract
	''' accepts only exams.
	''' </summary>
	Public Shadows Function Add(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExam) As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.Add
		MyBase.Add(Item)
		' Reports the position of the last element after the base call. If the base appends one
		' item to a list of 3, Count becomes 4 and 3 is returned.
		Return Me.Count - 1
	End Function

	''' <summary>
	''' The base creates and adds the item. This wrapper only casts it, so an item type that does
	''' not implement ITranscriptExam would fail here with a cast error.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.AddNew
		Return DirectCast(MyBase.AddNew(), CALNENIX.API.TranscriptInfo.ITranscriptExam)
	End Function

	''' <summary>
	''' Builds an item through the base and marks it as new before returning it through the item
	''' interface.
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.CreateNew
		Dim o As IBusinessObject = MyBase.BaseCreateNew()
		' The flag is set on the IBusinessObject view before the cast, so the returned exam
		' carries the new-object state.
		o.IsNewObjectFlag = True
		Return DirectCast(o, CALNENIX.API.TranscriptInfo.ITranscriptExam)
	End Function

	''' <summary>
	''' Typed wrapper that hides the base Remove and passes the item straight to it.
	''' </summary>
	Public Shadows Sub Remove(ByVal Item As CALNENIX.API.TranscriptInfo.ITranscriptExam) Implements CALNENIX.API.TranscriptInfo.ITranscriptExams.Remove
		MyBase.Remove(Item)
	End Sub
#End Region

#Region " Object Schema "
	''' <summary>
	''' Builds the single schema for this list and registers it at the end. Every property is
	''' declared with AccessModifiers.Read, and the three key properties also give the join columns
	''' that each child relationship uses.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim oSchema As Core.ISchema = New Core.Schema
		' Uses the full name of the list interface as the schema name, which is why _ListInterface
		' must already be set.
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Transcript Exam"
		' All column names below refer to this table, declared as a plain table object and not a
		' view or procedure.
		oSchema.TableName = "TRN_EXAM"
		oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

#Region "Schema Properties"
		Dim OrganizationIdProperty As New Core.StringValuePropertyInfo
		With OrganizationIdProperty
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			' Key positions 1, 2 and 3 on OrganizationId, OrganizationUnitId and ExamCode give the
			' order of the composite key. Fill filters on the same three names.
			.KeyPosition = 1
			' Limits the organization ID to 8 characters, stored in a varchar column.
			.MaxLength = 8
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		oSchema.Add(OrganizationIdProperty)

		Dim OrganizationUnitIdProperty As New Core.StringValuePropertyInfo
		With OrganizationUnitIdProperty
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			' Second part of the key, also limited to 8 characters and required.
			.KeyPosition = 2
			.MaxLength = 8
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "varchar"
		End With
		oSchema.Add(OrganizationUnitIdProperty)

		Dim DescriptionProperty As New Core.StringValuePropertyInfo
		With DescriptionProperty
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Description"
			.Description = "This value property displays the description."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 50
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			' Unlike the key columns, which use raw varchar, this one is typed by the named type
			' MEDIUM_DESCRIPTION with a 50-character limit.
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		oSchema.Add(DescriptionProperty)

		Dim AddedByProperty As New Core.StringValuePropertyInfo
		With AddedByProperty
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			' AddedBy is required, while ChangedBy below is not, so a record that was never
			' modified can leave its modifier empty.
			.IsRequired = True
			.MaxLength = 20
			' The user ID is forced to upper case, like ChangedBy and ExamCode.
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(AddedByProperty)

		' Date properties use DateValuePropertyInfo and set no IsRequired, so AddedOn, ChangedOn
		' and ExpirationDate are all optional here.
		Dim AddedOnProperty As New Core.DateValuePropertyInfo
		With AddedOnProperty
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		oSchema.Add(AddedOnProperty)

		Dim ChangedByProperty As New Core.StringValuePropertyInfo
		With ChangedByProperty
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			' Same 20-character USER_ID shape as AddedBy, but without the required flag.
			.MaxLength = 20
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(ChangedByProperty)

		Dim ChangedOnProperty As New Core.DateValuePropertyInfo
		With ChangedOnProperty
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		oSchema.Add(ChangedOnProperty)

		' Only Int64 property in the schema, stored with its own CONCURRENCY_ID type reference.
		Dim ConcurrencyIdProperty As New Core.LongValuePropertyInfo
		With ConcurrencyIdProperty
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(System.Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			' Allowed range is 0 to 999999999999, twelve nines, which fits within Int64.
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(ConcurrencyIdProperty)

		Dim ExamCodeProperty As New Core.StringValuePropertyInfo
		With ExamCodeProperty
			.Name = "ExamCode"
			.ColumnName = "EXAM_CODE"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Exam Code"
			.Description = "This value property displays the exam code."
			.IsValueType = True
			.IsRequired = True
			' The exam code may be set when the record is inserted but is read-only on update, so
			' the third key part cannot change after creation.
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 3
			' Exam codes are up to 24 characters, upper-cased, typed by CODE_CODE.
			.MaxLength = 24
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "CODE_CODE"
		End With
		oSchema.Add(ExamCodeProperty)

		Dim ExpirationDateProperty As New Core.DateValuePropertyInfo
		With ExpirationDateProperty
			.Name = "ExpirationDate"
			.ColumnName = "EXPIRATION_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Expiration Date"
			.Description = "This value property displays the expiration date."
			.IsValueType = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.TypeRef = "datetime"
		End With
		oSchema.Add(ExpirationDateProperty)

		' Code properties are typed as AppCode and not as strings. The two parameters choose which
		' code list applies: subsystem TRN with type EXAM_TYPE here, and EXAM_STATUS for the
		' status property below.
		Dim ExamTypeCodeProperty As New Core.CodePropertyInfo
		With ExamTypeCodeProperty
			.Name = "ExamTypeCode"
			.ColumnName = "EXAM_TYPE_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
			.Type = GetType(AppCode)
			.Caption = "Exam Type"
			.Description = "This code property displasy the Exam Type code."
			' Marks the code property as usable in advanced search; the status code below sets the
			' same flag.
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			' The third CodeParameter argument is False for both parameters of each code property.
			.Parameters.Add(New Core.CodeParameter("Subsystem", "TRN", False))
			.Parameters.Add(New Core.CodeParameter("Type", "EXAM_TYPE", False))
		End With
		oSchema.Add(ExamTypeCodeProperty)

		Dim ExamStatusCodeProperty As New Core.CodePropertyInfo
		With ExamStatusCodeProperty
			.Name = "ExamStatusCode"
			.ColumnName = "EXAM_STATUS_CODE"
			.IsValueType = True
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
			.Type = GetType(AppCode)
			.Caption = "Exam Status"
			.Description = "This code property displays the Exam Status code."
			.IsAvailableforAdvancedSearch = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			.Parameters.Add(New Core.CodeParameter("Subsystem", "TRN", False))
			.Parameters.Add(New Core.CodeParameter("Type", "EXAM_STATUS", False))
		End With
		oSchema.Add(ExamStatusCodeProperty)

		' First of ten list properties. Each one names a target collection interface and joins on
		' the same three key pairs, OrganizationId, OrganizationUnitId and ExamCode, each with
		' ValuePropogationFlags.Always.
		Dim DetailsProperty As New Core.ListPropertyInfo
		With DetailsProperty
			.Name = "Details"
			.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Details"
			.Description = "This list property displays the detail information of the exam. For example, sub-tests."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetails)
			.Relationship.MinOccurs = 0
			' MinOccurs and MaxOccurs are both 0 on every list relationship in this schema.
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			' Independent, like every list property here except ProductInfo, which is the only one
			' declared Dependent.
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(DetailsProperty)

		Dim TranscriptProgramInfoProperty As New Core.ListPropertyInfo
		With TranscriptProgramInfoProperty
			.Name = "TranscriptProgramInfo"
			.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Transcript Program Info"
			.Description = "This list property displays the transcript program information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(TranscriptProgramInfoProperty)

		Dim TranscriptProgramExamInfoProperty As New Core.ListPropertyInfo
		With TranscriptProgramExamInfoProperty
			.Name = "TranscriptProgramExamInfo"
			.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Transcript Program Exam Info"
			.Description = "This list property displays the list of required exams when purshasing an exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(TranscriptProgramExamInfoProperty)

		Dim ProductEducationInfoProperty As New Core.ListPropertyInfo
		With ProductEducationInfoProperty
			.Name = "ProductEducationInfo"
			' The target list comes from the ProductInfo namespace, but it joins on the same three
			' exam key names as the transcript lists.
			.Type = GetType(CALNENIX.API.ProductInfo.IProductEducationList)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Product Education Info"
			.Description = "This list property displays the education information of associated products for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProductEducationList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(ProductEducationInfoProperty)

		Dim CertificationRequirementDetailInfoProperty As New Core.ListPropertyInfo
		With CertificationRequirementDetailInfoProperty
			.Name = "CertificationRequirementDetailInfo"
			' Certification lists are joined on ExamCode under the same name, so the target
			' collection is expected to expose properties with these exact names.
			.Type = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Certification Requirement Detail Info"
			.Description = "This list property displays certification requirement details information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(CertificationRequirementDetailInfoProperty)

		Dim CertificationCustomerRequirementDetailInfoProperty As New Core.ListPropertyInfo
		With CertificationCustomerRequirementDetailInfoProperty
			.Name = "CertificationCustomerRequirementDetailInfo"
			.Type = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Certification Customer Requirement Detail Info"
			.Description = "This list property displays certification customer requirement details information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(CertificationCustomerRequirementDetailInfoProperty)

		Dim OrderDetailInfoProperty As New Core.ListPropertyInfo
		With OrderDetailInfoProperty
			.Name = "OrderDetailInfo"
			' Order details are related through the same organization, org unit and exam code
			' pairs, using no order key.
			.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Order Detail Info"
			.Description = "This list property represents order detail information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(OrderDetailInfoProperty)

		Dim ProductInfoProperty As New Core.ListPropertyInfo
		With ProductInfoProperty
			.Name = "ProductInfo"
			.Type = GetType(CALNENIX.API.ProductInfo.IProducts)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Product Info"
			.Description = "This list property displays the associated product information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			' ProductInfo is the only relationship in this schema declared Dependent and not
			' Independent.
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Dependent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(ProductInfoProperty)

		Dim TranscriptCustomerTranscriptInfoProperty As New Core.ListPropertyInfo
		With TranscriptCustomerTranscriptInfoProperty
			.Name = "TranscriptCustomerTranscriptInfo"
			.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "Transcript Customer Transcript Info"
			.Description = "This list property displays the transcript customers transcript information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(TranscriptCustomerTranscriptInfoProperty)

		Dim TranscriptExamCEsProperty As New Core.ListPropertyInfo
		With TranscriptExamCEsProperty
			' The caption repeats the property name unchanged, unlike the spaced captions of the
			' other lists.
			.Name = "TranscriptExamCEs"
			.Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCEs)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionType
			.Caption = "TranscriptExamCEs"
			.Description = "This list property displays the CE credits information for the exam."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamCEs)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Independent
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
		End With
		oSchema.Add(TranscriptExamCEsProperty)

#End Region

		' Registers the finished schema with the collection, after all twenty-two properties have
		' been added.
		Me.Schemas.Add(oSchema)
	End Sub
#End Region

#Region " Shared "
''' <summary>
''' Shared, so binding code can get the item property descriptors without a collection instance. It
''' resolves the concrete item type from ITranscriptExam in the same way InitializeClass does.
''' </summary>
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
   Dim vInterface As Type
   Dim vType As Type
   Dim Method As System.Reflection.MethodInfo
   
   vInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
   vType = App.GetAPITypeForInterface(vInterface)
   ' Looks for a public static PropertyDescriptors method on the item type. FlattenHierarchy lets
   ' an inherited static method count as well.
   Method = vType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
   ' When the item type has no such method, the code falls back to the standard TypeDescriptor
   ' reflection over that type's properties.
   If Method Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(vType)
   Else
      ' Invokes the static method with a Nothing target and no arguments, then casts the result to
      ' PropertyDescriptorCollection. If the method returns a different type, the cast fails.
      Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
   End If
End Function
#End Region

End Class

End Namespace
