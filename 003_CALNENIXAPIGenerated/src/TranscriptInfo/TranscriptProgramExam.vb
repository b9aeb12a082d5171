' Defines a data-bound collection of program-exam records and the record class itself, both
' described by a schema for the TRN_PROGRAM_EXAM table. The collection resolves its concrete list
' and item types from interfaces at run time, builds a twelve-property schema whose four key
' columns match the four arguments of Fill, and hands item creation, addition and removal to the
' base collection. Each item reads and writes its values by property name through the base Getter
' and Setter, so those name strings must match the schema's Name values exactly. Both classes
' expose a shared PropertyDescriptors, and the collection's version reaches the item's version by
' reflection.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.TranscriptInfo

Namespace TranscriptInfo
	''' <summary>
	''' A collection of TranscriptProgramExam objects.
	''' </summary>
	<Serializable(), _
	 Description("A collection of TranscriptProgramExam objects."), _
	 ListBindable(True), _
	 Bindable(True)> _
	Public Class TranscriptProgramExams
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExams
		
		''' <summary>
		''' Parameterless constructor; Name and the type fields are filled in later by
		''' InitializeClass.
		''' </summary>
		Public Sub New()
		End Sub 
		
		Public Sub New(Byval OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Creates a collection owned by a parent object; if Name is still empty when
		''' InitializeClass runs, the default collection name is used instead.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
		''' <summary>
		''' Deserialization constructor; passes the serialized state straight to the base class
		''' without adding anything of its own.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.new(info, context)
		End Sub
		
		''' <summary>
		''' List and item types are looked up from their interfaces through the application, so the
		''' concrete item type is whatever is registered for ITranscriptProgramExam, not necessarily
		''' the class below. Each interface is assigned before its type lookup, and InitializeSchema
		''' later reads _ListInterface.FullName, so the schema depends on these fields already being
		''' set.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Name.Length = 0 Then Name = "TranscriptProgramExams"
			CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo
			_ListInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExams)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		
		''' <summary>
		''' Out-of-range indexes return Nothing instead of throwing: with three items, index 3 or -1
		''' yields Nothing, while 0 to 2 return the item cast to the interface.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.TranscriptInfo.ITranscriptProgramExam
			Get
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)
				Else
					Return Nothing
				End If
			End Get
		End Property 
		
		''' <summary>
		''' Reset clears earlier criteria so repeated Fill calls do not pile up filters. The four
		''' values are the four key columns (KeyPosition 1 to 4 in the schema), so a full set of
		''' arguments narrows the load to at most one key; the parameterless Fill then does the
		''' loading.
		''' </summary>
		Public Overridable Overloads Sub Fill(OrganizationId As String,OrganizationUnitId As String,ProgramId As String,ExamCode As String)
			Filter.Reset()
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("ProgramId", ProgramId)
			Filter.Add("ExamCode", ExamCode)
			Call Fill()
		End Sub
		
		''' <summary>
		''' The returned index is Count - 1 after the base Add, which assumes the item was appended
		''' at the end; adding to a list of two items returns 2.
		''' </summary>
		Public Overloads Function Add(Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramExam) As Integer
			Call MyBase.Add(Item)
			Return Count - 1
		End Function
		
		''' <summary>
		''' Casts the base AddNew result to the item interface; a registered item type that does not
		''' implement it would fail this DirectCast.
		''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramExam
			Return DirectCast(MyBase.AddNew, CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)
		End Function
		
		''' <summary>
		''' Unlike AddNew, the object comes from BaseCreateNew and is marked as new here before it
		''' is returned.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.TranscriptInfo.ITranscriptProgramExam
			Dim NewObject As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
			NewObject.IsNewObjectFlag = true
			Return DirectCast(NewObject, CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)
		End Function
		
		Public Overloads Sub Remove(Item As CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)
			Call MyBase.Remove(Item)
		End Sub 
		
		''' <summary>
		''' Builds one schema named after the list interface and adds it to Schemas. The key is
		''' composite: OrganizationId, OrganizationUnitId, ProgramId and ExamCode hold KeyPositions
		''' 1 to 4 in that order.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim ClassSchema As CALNENIX.API.Core.ISchema = new CALNENIX.API.Core.Schema()
			ClassSchema.Name = _ListInterface.FullName
			ClassSchema.ItemCaption = "Transcript Program Exam"
			ClassSchema.TableName = "TRN_PROGRAM_EXAM"
			ClassSchema.DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table 
			
			' Both organization fields are required, uppercase, at most 8 characters and typed by
			' reference to ORG.
			Dim iProperty1 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty1
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = true
				.IsRequired = true
				.KeyPosition = 1
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "ORG"
			End With 
			ClassSchema.Add(iProperty1)
			
			Dim iProperty2 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty2
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = true
				.IsRequired = true
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "ORG"
			End With 
			ClassSchema.Add(iProperty2)
			
			' Audit fields: AddedBy is required and ChangedBy is not; the item class exposes all
			' four audit values only through getters.
			Dim iProperty3 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty3
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = true
				.IsRequired = true
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "USER_ID"
			End With 
			ClassSchema.Add(iProperty3)
			
			Dim iProperty4 As New CALNENIX.API.Core.DateValuePropertyInfo
			With iProperty4
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.type = GetType(Date)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = true
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "datetime"
			End With 
			ClassSchema.Add(iProperty4)
			
			Dim iProperty5 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty5
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = true
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "USER_ID"
			End With 
			ClassSchema.Add(iProperty5)
			
			Dim iProperty6 As New CALNENIX.API.Core.DateValuePropertyInfo
			With iProperty6
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.type = GetType(Date)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = true
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "datetime"
			End With 
			ClassSchema.Add(iProperty6)
			
			' Concurrency value limited to 0 through 999999999999, a twelve-digit range that fits
			' easily in a Long.
			Dim iProperty7 As New CALNENIX.API.Core.LongValuePropertyInfo
			With iProperty7
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.type = GetType(Long)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = true
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "CONCURRENCY_ID"
			End With 
			ClassSchema.Add(iProperty7)
			
			' ProgramId is read-only on both insert and update, while ExamCode below is read-only
			' only on update.
			Dim iProperty8 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty8
				.Name = "ProgramId"
				.ColumnName = "PROGRAM_ID"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Program Id"
				.Description = "This value property displays the program ID."
				.IsValueType = true
				.IsRequired = true
				.IsReadOnly.OnInsert = true
				.IsReadOnly.OnUpdate = true
				.KeyPosition = 3
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "CODE_CODE"
			End With 
			ClassSchema.Add(iProperty8)
			
			Dim iProperty9 As New CALNENIX.API.Core.StringValuePropertyInfo
			With iProperty9
				.Name = "ExamCode"
				.ColumnName = "EXAM_CODE"
				.type = GetType(String)
				.propertytype = PropertyTypeEnum.Value
				.Caption = "Exam Code"
				.Description = "This value property displays the exam code."
				.IsValueType = true
				.IsRequired = true
				.IsReadOnly.OnUpdate = true
				.KeyPosition = 4
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.TypeRef = "CODE_CODE"
			End With 
			ClassSchema.Add(iProperty9)
			
			' Code property whose values come from codes filtered by the parameters Subsystem TRN
			' and Type GRADE; it is required, unlike the date audit fields.
			Dim iProperty10 As New CALNENIX.API.Core.CodePropertyInfo
			With iProperty10
				.Name = "PassingGradeCode"
				.ColumnName = "PASSING_GRADE_CODE"
				.IsValueType = true
				.PropertyType = PropertyTypeEnum.Code
				.type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Passing Grade"
				.Description = "This code property displays the Passing Grade code."
				.IsRequired = true
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", false)) 
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "GRADE", false)) 
			End With 
			ClassSchema.Add(iProperty10)
			
			' Association to at most one transcript exam, matched by equal OrganizationId,
			' OrganizationUnitId and ExamCode with values propagated as constants.
			Dim iProperty11 As New CALNENIX.API.Core.ListPropertyInfo
			With iProperty11
				.Name = "ExamInfo"
				.type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
				.propertytype = PropertyTypeEnum.List
				.Caption = "ExamInfo"
				.Description = "This list property displays the transcript exam information for the select program-exam."
				.IsValueType = false
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ExamCode", "ExamCode", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.RelationshipType = RelationshipTypeEnum.Association
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
			End With 
			ClassSchema.Add(iProperty11)
			
			' Association to at most one transcript program, matched by OrganizationId,
			' OrganizationUnitId and ProgramId; its caption is left empty, unlike ExamInfo.
			Dim iProperty12 As New CALNENIX.API.Core.ListPropertyInfo
			With iProperty12
				.Name = "ProgramInfo"
				.type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
				.propertytype = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the transcript program information for the selected program-exam."
				.IsValueType = false
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProgramId", "ProgramId", True, Global.CALNENIX.Enumerations.ValuePropogationFlags.Constant)) 
				.Relationship.RelationshipType = RelationshipTypeEnum.Association
				.AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.VisibleAndEditable
			End With 
			ClassSchema.Add(iProperty12)
			
			Schemas.Add(ClassSchema)
		End Sub
		
		''' <summary>
		''' Looks for a public static PropertyDescriptors method on the resolved item type,
		''' inherited ones included through FlattenHierarchy, and invokes it. When the item type is
		''' TranscriptProgramExam this reaches its shared PropertyDescriptors; if no such method
		''' exists, it falls back to TypeDescriptor.GetProperties on that type.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim obj As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExam))
			Dim method As System.Reflection.MethodInfo = obj.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static) 
			If method Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(obj)
			Else
				Return DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function 
	End Class
	
	''' <summary>
	''' Transcript Program Exam
	''' </summary>
	<Serializable(), Description("Transcript Program Exam")> _
	Public Class TranscriptProgramExam
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam
		
		Public Sub New()
		End Sub
		
		''' <summary>
		''' Creates an item in a container with no backing data row.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		
		''' <summary>
		''' Creates an item in a container, backed by the given data row.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.new(Container, Row)
		End Sub
		
		Public Sub New(Byval Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)
		End Sub
		
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.new(info, context)
		End Sub
		
		''' <summary>
		''' Links this item type to its collection class.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As System.Type
			Get
				Return GetType(TranscriptProgramExams)
			End Get
		End Property 
		
		''' <summary>
		''' Values live in the base store keyed by the property name; the string passed to Getter
		''' and Setter must match the schema Name.
		''' </summary>
		Public Overridable Property OrganizationId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
			Set(Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property 
		
		Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property 
		
		Public Overridable Property PassingGradeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.PassingGradeCode
			Get
				Return DirectCast(Getter("PassingGradeCode"), CALNENIX.API.Core.ICode)
			End Get
			Set(Value As CALNENIX.API.Core.ICode)
				Setter("PassingGradeCode", Value)
			End Set
		End Property 
		
		''' <summary>
		''' The getter asks Getter for the string form of the code through its second argument. The
		''' setter looks the value up in the current PassingGradeCode's List and converts the match
		''' to a code object, so it needs PassingGradeCode to already hold a code.
		''' </summary>
		Public Property PassingGradeCodeString As String 
			Get
				Return CType(Getter("PassingGradeCode", true), String)
			End Get
			Set(Value As String)
				PassingGradeCode = PassingGradeCode.List(Value).ToCodeObject
			End Set
		End Property 
		
		''' <summary>
		''' Read-only here; the value reaches the object only through the base store, even though
		''' the schema marks the field visible and editable.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property 
		
		''' <summary>
		''' CType of a Nothing value to Date yields the default date of 1/1/0001, so an unset
		''' AddedOn reads as that date rather than failing.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.AddedOn
			Get
				Return CType(Getter("AddedOn"), Date)
			End Get
		End Property 
		
		Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property 
		
		Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), Date)
			End Get
		End Property 
		
		''' <summary>
		''' An unset concurrency value converts to 0 through CType, the low end of the schema's
		''' range.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property 
		
		''' <summary>
		''' Although the schema declares a list property, the getter returns a single exam, matching
		''' the relationship's MaxOccurs of 1.
		''' </summary>
		Public Overridable ReadOnly Property ExamInfo As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ExamInfo
			Get
				Return DirectCast(Getter("ExamInfo"), CALNENIX.API.TranscriptInfo.ITranscriptExam)
			End Get
		End Property 
		
		''' <summary>
		''' Single related program found through the ProgramInfo relationship keys.
		''' </summary>
		Public Overridable ReadOnly Property ProgramInfo As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ProgramInfo
			Get
				Return DirectCast(Getter("ProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
			End Get
		End Property 
		
		''' <summary>
		''' ProgramId is part of the key; the schema marks it read-only on insert and update.
		''' </summary>
		Public Overridable Property ProgramId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ProgramId
			Get
				Return CType(Getter("ProgramId"), String)
			End Get
			Set(Value As String)
				Setter("ProgramId", Value)
			End Set
		End Property 
		
		Public Overridable Property ExamCode As String Implements CALNENIX.API.TranscriptInfo.ITranscriptProgramExam.ExamCode
			Get
				Return CType(Getter("ExamCode"), String)
			End Get
			Set(Value As String)
				Setter("ExamCode", Value)
			End Set
		End Property 
		
		''' <summary>
		''' The ten names set the leading order of the returned descriptors, from OrganizationId
		''' through ExamCode. The attribute array asks the type cache for properties matching
		''' Bindable(true). PropertyDescriptorCollection.Sort applies the given names first and then
		''' the default order, so properties not named, such as ExamInfo and ProgramInfo, come after
		''' the ten listed ones.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim _Properties(9) As String, Attributes(0) As Attribute
			_Properties(0) = "OrganizationId"
			_Properties(1) = "OrganizationUnitId"
			_Properties(2) = "PassingGradeCode"
			_Properties(3) = "AddedBy"
			_Properties(4) = "AddedOn"
			_Properties(5) = "ChangedBy"
			_Properties(6) = "ChangedOn"
			_Properties(7) = "ConcurrencyId"
			_Properties(8) = "ProgramId"
			_Properties(9) = "ExamCode"
			
			Attributes(0) = new System.ComponentModel.BindableAttribute(true)
			Dim propertyCollection As System.ComponentModel.PropertyDescriptorCollection
			propertyCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgramExam)), Attributes)
			Return propertyCollection.Sort(_Properties)
		End Function 
	End Class
	
End Namespace
